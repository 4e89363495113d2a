' Builds the in-memory report tables for the breakdown print of one construction area and adds
' them to the form's reportData DataSet, each named from SetTableName, Temp and the area number.
' SelectUchiwakeReportMain drives the work. Unless the report kind is 4, it first runs a common
' temporary cost pass with ChangeTableOfCommon set to 2, then always a direct cost pass with it
' set to 1, and each pass calls SelectDirectConstructionCostsReport for a title, detail and footer
' table. Each table builder first calls RemoveTable, so a rerun for the same name replaces the old
' table. The detail builder reads rows for one construction number, merges in breakdown data,
' recalculates, sorts and drops flagged rows, while smaller helpers format rates and amounts and
' fold expense codes into summary keys.
Imports System.Drawing
Imports System.Windows.Forms
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Operation
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Common.DataAccess.Definition
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Definition.DocumentPrintDefinition
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Operation

Namespace Forms
Partial Public Class C0260Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "Fields"

#End Region '       Fields

#Region "Methods"

    ''' <summary>
    ''' 件数が基準値に達しているか判定
    ''' </summary>
    ''' <param name="workCnt">件数<c>Integer</c>パラメータ</param>
    ''' <param name="edit">基準値<c>Integer</c>パラメータ</param>
    ''' <returns>基準値未満の場合False</returns>
    Private Function IsCountReached(workCnt As Integer, edit As Integer) As Boolean
        Try
            ' Returns False only when workCnt is below edit, and True when it is equal or greater.
            ' For example, 3 against 5 gives False and 5 against 5 gives True.
            If workCnt < edit Then
                Return False
            End If
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
        Return True
    End Function

    ''' <summary>
    ''' 作業に使用する値を設定
    ''' </summary>
    ''' <param name="data">帳票格納<c>DataSet</c>パラメータ</param>
    ''' <param name="reportCnt">処理中工事件数<c>Integer</c>パラメータ</param>
    ''' <remarks></remarks>
    Private Sub SetStandardValueDataFooter(ByRef data As DataSet, reportCnt As Integer)
        ' The work table is named from SetTableName(5), Temp and reportCnt. RemoveTable looks for
        ' that name in reportData, while the new table goes into data only when
        ' MakeReportDataFooterLeft returns True. If it returns False, a same-named table that
        ' reportData already held is still removed and nothing takes its place.
        Try
            '作業用に使用するTableを作成
            Dim workTable As New DataTable(SetTableName(5) & Temp & reportCnt)
            '同名のTableがある場合は削除
            RemoveTable(workTable.TableName)

            '作業用配列に文を設定
            If MakeReportDataFooterLeft(workTable) Then
                ' Adding a table whose name is already in the collection throws, which the earlier
                ' RemoveTable call avoids when data is reportData.
                data.Tables.Add(workTable)
            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' 率を帳票用に変換
    ''' </summary>
    ''' <param name="hosei">保正値<c>String</c>パラメータ</param>
    ''' <param name="expensesName">費目名<c>String</c>パラメータ</param>
    ''' <returns></returns>
    Private Function ChangeStandardValueRateForDisplay(ByVal hosei As String, ByVal expensesName As String) As String
        Dim resultString As String = String.Empty
        ' A hosei of Nothing also counts as empty, because VB string equality treats Nothing as
        ' equal to an empty string. Exit Try then jumps straight to the Return with an empty
        ' result.
        Try
            ' データが入っていない場合はそのまま返却
            If hosei = String.Empty OrElse hosei.Length = 0 Then
                Exit Try
            End If
            ' 整形処理を分岐

            Select Case expensesName
                ' Expense codes 15, 8, 1, 3, 5 and 16 are shown as percentages with two decimals.
                ' For example, hosei "12.5" becomes "12.50 %" and "0.5" becomes "0.50 %". Every
                ' other code returns hosei unchanged. A non-numeric hosei under one of these codes
                ' makes CDec throw, which is logged and rethrown.
                Case "15"
                    resultString = CDec(hosei).ToString("#0.00") + " %"
                Case "8"
                    resultString = CDec(hosei).ToString("#0.00") + " %"
                Case "1"
                    resultString = CDec(hosei).ToString("#0.00") + " %"
                Case "3"
                    resultString = CDec(hosei).ToString("#0.00") + " %"
                Case "5"
                    resultString = CDec(hosei).ToString("#0.00") + " %"
                Case "16"
                    resultString = CDec(hosei).ToString("#0.00") + " %"
                Case Else
                    resultString = hosei
            End Select
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
        ' 戻り値を返却
        Return resultString
    End Function

    ''' <summary>
    ''' データを帳票用に格納
    ''' </summary>
    ''' <param name="ent">見積引数</param>
    ''' <param name="data">帳票データ</param>
    ''' <param name="expensesName">費目</param>
    Private Sub SetStandardValueDetailData(ByVal ent As MergerEstimateEntity, ByRef data As DataTable, expensesName As Integer)
        ' The row comes from NewRow but joins data only at the final Rows.Add, so an exception
        ' part way through leaves the table without a half-filled row.
        Dim row As DataRow = data.NewRow()

        Try

            ' Indent is always 0 for these rows, and Himoku1 and Himoku2 are copied as they are.
            row("Indent") = 0
            row("Himoku1") = ent.Himoku1                                                    '項目１
            row("Himoku2") = ent.Himoku2                                                    '項目2
            ' expensesName is an Integer converted to a String for the formatter, so 15 arrives as
            ' "15" and selects the percentage format. The six Hiritsu and Kingaku pairs 00 to 05
            ' are filled the same way: rates go through ChangeStandardValueRateForDisplay and
            ' amounts through ChangeDbNull.
            row("Hiritsu00") = ChangeStandardValueRateForDisplay(ent.Hiritsu00, expensesName)
            row("Kingaku00") = ChangeDbNull(ent.Kingaku00)                                  '金額00

            row("Hiritsu01") = ChangeStandardValueRateForDisplay(ent.Hiritsu01, expensesName)
            row("Kingaku01") = ChangeDbNull(ent.Kingaku01)                                  '金額01

            row("Hiritsu02") = ChangeStandardValueRateForDisplay(ent.Hiritsu02, expensesName)
            row("Kingaku02") = ChangeDbNull(ent.Kingaku02)                                  '金額02

            row("Hiritsu03") = ChangeStandardValueRateForDisplay(ent.Hiritsu03, expensesName)
            row("Kingaku03") = ChangeDbNull(ent.Kingaku03)                                  '金額03

            row("Hiritsu04") = ChangeStandardValueRateForDisplay(ent.Hiritsu04, expensesName)
            row("Kingaku04") = ChangeDbNull(ent.Kingaku04)                                  '金額04

            row("Hiritsu05") = ChangeStandardValueRateForDisplay(ent.Hiritsu05, expensesName)
            row("Kingaku05") = ChangeDbNull(ent.Kingaku05)                                  '金額05

            data.Rows.Add(row)

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' DBNULLを空文字に変換
    ''' </summary>
    ''' <param name="inputStr"></param>
    ''' <returns></returns>
    Private Function ChangeDbNull(ByVal inputStr As String) As String
        Dim result As String = String.Empty
        Try
            ' nullの場合は空にする
            If inputStr Is Nothing Then
                result = ""
            Else
                result = inputStr
            End If
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

        Return result
    End Function

    ''' <summary>
    ''' 帳票データ(直接工事費)呼出し
    ''' </summary>
    ''' <param name="areaCnt">件数<c>Integer</c>パラメータ</param>
    Private Sub SelectUchiwakeReportMain(areaCnt As Integer)
        Try

            ' Report kind 4 skips the common temporary cost pass and builds only the direct cost
            ' tables. ChangeTableOfCommon is set before each call because MakeUchiwakeDataDetail
            ' branches on it, and it is left at 1 when this method returns.
            If _reportKbn <> 4 Then
                Console.WriteLine("共通仮設費 内訳書データ　費目データ作成　Start")
                _initData.ChangeTableOfCommon = 2
                SelectDirectConstructionCostsReport(areaCnt)
                Console.WriteLine("共通仮設費 内訳書データ　費目データ作成　End")

                Console.WriteLine("直接工事費 内訳書データ　費目データ作成　Start")
            End If

            _initData.ChangeTableOfCommon = 1
            SelectDirectConstructionCostsReport(areaCnt)
            Console.WriteLine("直接工事費 内訳書データ　費目データ作成　End")

        Catch ex As ArgumentException
            Logger.WriteError(ex)
            Throw ex

        End Try

    End Sub

    ''' <summary>
    ''' 帳票データ呼出し
    ''' </summary>
    ''' <param name="areaCnt">件数<c>Integer</c>パラメータ</param>
    Private Sub SelectDirectConstructionCostsReport(areaCnt As Integer)

        Try
            ' For the given area, the title table is added first and then the detail table.
            ' SetUchiwakeDataFooter then receives the same DataSet for the footer. Both builders
            ' remove any same-named table before building, so these Add calls do not meet a
            ' duplicate name.
            reportData.Tables.Add(MakeUchiwakeDataTitle(areaCnt))
            reportData.Tables.Add(MakeUchiwakeDataDetail(areaCnt))

            SetUchiwakeDataFooter(reportData, areaCnt)

        Catch ex As ArgumentException
            Logger.WriteError(ex)
            Throw ex

        End Try

    End Sub

#Region "Utility"

    ''' <summary>
    ''' Removes at most one table from reportData whose name equals tableName exactly; when none
    ''' matches, nothing changes. Exit For is needed because Remove shrinks the collection, while
    ''' the loop's upper bound was fixed at the old count, so continuing would index past the end.
    ''' </summary>
    Private Sub RemoveTable(ByVal tableName As String)
        Try
            ' DataSet内に存在しているTableを検索
            For revCount As Integer = 0 To reportData.Tables.Count - 1
                ' 既に同名のTableが存在している場合
                If reportData.Tables(revCount).TableName = tableName Then
                    ' Tableを削除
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
    ''' 帳票データタイトル作成
    ''' </summary>
    ''' <param name="areaCnt">件数<c>Integer</c>パラメータ</param>
    ''' <returns><c>DataTable</c> 作成された帳票データタイトル</returns>
    Private Function MakeUchiwakeDataTitle(areaCnt As Integer) As DataTable

        ' strArea is the area key used to read _workExpensesBasic, while the table name uses
        ' areaCnt as a plain number. This setup runs before the Try, so a failure here is not
        ' logged by this method.
        Dim strArea As String = CommonDocumentPrint.ChangeStrings(areaCnt, 2)

        Dim tableName1 As String = SetTableName(1) & Temp & areaCnt

        RemoveTable(tableName1)

        Dim uchiwakeTitleData As New DataTable(tableName1)

        Try
            '見出しデータの取得
            uchiwakeTitleData.Columns.Add("Atena", GetType(String))
            uchiwakeTitleData.Columns.Add("Atena1", GetType(String))
            uchiwakeTitleData.Columns.Add("Address", GetType(String))
            uchiwakeTitleData.Columns.Add("Address1", GetType(String))
            uchiwakeTitleData.Columns.Add("Name", GetType(String))
            uchiwakeTitleData.Columns.Add("Name1", GetType(String))
            uchiwakeTitleData.Columns.Add("KojiName", GetType(String))
            uchiwakeTitleData.Columns.Add("Tousyo", GetType(String))
            uchiwakeTitleData.Columns.Add("FirstOrChange", GetType(String))
            uchiwakeTitleData.Columns.Add("PrintDate", GetType(String))
            uchiwakeTitleData.Columns.Add("Keisyo", GetType(String))
            uchiwakeTitleData.Columns.Add("KojiPlace", GetType(String))
            uchiwakeTitleData.Columns.Add("Daihyo", GetType(String))
            uchiwakeTitleData.Columns.Add("Dairi", GetType(String))

            ' Every column is a String, and each one is first set to an empty string. That way,
            ' the columns the chosen branch below leaves alone print blank instead of DBNull.
            Dim titleRow As DataRow = uchiwakeTitleData.NewRow()

            ' KojiName always comes from entry "00" of _workExpensesBasic, whatever the area.
            titleRow("KojiName") = _workExpensesBasic("00").KojiName                        'KojiName

            titleRow("Tousyo") = ""                                                         'tousyo
            titleRow("FirstOrChange") = ""                                                  'FirstOrChange
            titleRow("PrintDate") = ""                                                      'PrintDate

            titleRow("Atena") = ""                                                          'Atena
            titleRow("Atena1") = ""                                                         'Atena1
            titleRow("Keisyo") = ""                                                         'Keisyo
            titleRow("Name") = ""                                                           'Name
            titleRow("Name1") = ""                                                          'Name1
            titleRow("KojiPlace") = ""                                                      'KojiPlace
            titleRow("Daihyo") = ""                                                         'Daihyo
            titleRow("Dairi") = ""                                                          '代理人 
            titleRow("Address") = ""                                                        'Address
            titleRow("Address1") = ""                                                       'Address1

            ' The addressee and honorific texts are trimmed before being split into two lines.
            Dim resultAtena0 As String = Trim(Atena0ComboBoxEx.Text)
            Dim resultAtena1 As String = Trim(Atena1ComboBoxEx.Text)
            Dim resultKeisyo As String = Trim(KeisyoComboBoxEx.Text)

            Dim leftText As String = String.Empty
            Dim rightText As String = String.Empty

            ' leftText and rightText start empty and are passed to ChangeLenStrings together with
            ' the trimmed texts. They are then read as the two addressee lines Atena and Atena1.
            CommonDocumentPrint.ChangeLenStrings(resultAtena0, resultAtena1, resultKeisyo, leftText, rightText)

            ' With OutputTraderNameCheckBoxEx unchecked, the addressee, owner and trader fields
            ' are filled; with it checked, those stay blank. In both cases, report kind 3 gets the
            ' Tousyo and FirstOrChange labels, and every other kind gets the bid date converted by
            ' ChangeWareki as PrintDate.
            If Not OutputTraderNameCheckBoxEx.Checked Then

                If _reportKbn = 3 Then
                    titleRow("Atena") = leftText                                            'Atena
                    titleRow("Atena1") = rightText                                          'Atena1

                    '工事番号については出力なし

                    '受注者(社名)
                    titleRow("Name") = DaihyoKatagakiComboBoxEx.Text                        'Name
                    titleRow("Name1") = OwnerNameTextBoxEx.Text                             'Name1

                    '代表者
                    titleRow("Daihyo") = DaihyoKatagakiComboBoxEx.Text
                    titleRow("Address") = TraderAdrsTextBoxEx.Text                          'Address
                    titleRow("Address1") = TraderNameTextBoxEx.Text                         'Address1

                    '当初、第○回変更
                    Dim faC As String = String.Empty

                    ' When the selection is not KoujiKbn.first, the revision count is made full
                    ' width, so a count of "2" gives "第２回変更".
                    If FirstOrChangeComboBoxEx.SelectedValue = KoujiKbn.first Then
                        faC = "(当 初)"
                    Else
                        Dim workkaisu As String = KaisuTextBoxEx.Text
                        faC = String.Format("第{0}回変更", StrConv(workkaisu, VbStrConv.Wide, 0))
                    End If
                    titleRow("Tousyo") = faC

                    ' CDbl throws on a non-numeric FirstOrChange of entry "00". A value of 1
                    ' leaves the legend blank, and any other value prints the legend marking the
                    ' upper line as original and the lower line as changed.
                    If CDbl(_workExpensesBasic("00").FirstOrChange) = 1 Then
                        titleRow("FirstOrChange") = ""
                    Else
                        titleRow("FirstOrChange") = "上段：当初　下段：変更"
                    End If
                Else
                    titleRow("PrintDate") = CommonDocumentPrint.ChangeWareki(NyusatuYMDDateTimePickerEx.Value)  'PrintDate

                    titleRow("Atena") = leftText                                            'Atena
                    titleRow("Atena1") = rightText                                          'Atena1

                    titleRow("Keisyo") = ""                                                 'Keisyo
                    ' Unlike KojiName, the construction place is taken from this area's entry
                    ' strArea.
                    titleRow("KojiPlace") = _workExpensesBasic(strArea).KojiPlace           'KojiPlace
                    titleRow("Daihyo") = DaihyoKatagakiComboBoxEx.Text                      'Daihyo
                    titleRow("Dairi") = ""
                    titleRow("Name") = OwnerNameTextBoxEx.Text                              'Name
                    titleRow("Name1") = ""                                                  'Name1
                    titleRow("Address") = TraderAdrsTextBoxEx.Text                          'Address
                    titleRow("Address1") = TraderNameTextBoxEx.Text                         'Address1
                End If
            Else
                If _reportKbn = 3 Then

                    '当初、第○回変更
                    Dim faC As String = String.Empty
                    If FirstOrChangeComboBoxEx.SelectedValue = KoujiKbn.first Then
                        faC = "(当 初)"
                    Else
                        Dim workkaisu As String = KaisuTextBoxEx.Text
                        faC = String.Format("第{0}回変更", StrConv(workkaisu, VbStrConv.Wide, 0))
                    End If
                    titleRow("Tousyo") = faC

                    If CDbl(_workExpensesBasic("00").FirstOrChange) = 1 Then
                        titleRow("FirstOrChange") = ""
                    Else
                        titleRow("FirstOrChange") = "上段：当初　下段：変更"
                    End If
                Else
                    titleRow("PrintDate") = CommonDocumentPrint.ChangeWareki(NyusatuYMDDateTimePickerEx.Value)  'PrintDate
                End If
            End If
            ' Whichever branch ran, the title table ends with exactly one row.
            uchiwakeTitleData.Rows.Add(titleRow)

        Catch ex As ArgumentException
            Logger.WriteError(ex)
            Throw ex

        End Try

        Return uchiwakeTitleData

    End Function

    ''' <summary>
    ''' 帳票データ明細作成
    ''' </summary>
    ''' <param name="areaCnt">件数<c>Integer</c>パラメータ</param>
    ''' <returns><c>DataTable</c> 作成された明細データ</returns>
    Private Function MakeUchiwakeDataDetail(areaCnt As Integer) As DataTable

        Dim strArea As String = CommonDocumentPrint.ChangeStrings(areaCnt, 2)

        Dim tableName2 As String = SetTableName(2) & Temp & areaCnt

        RemoveTable(tableName2)

        Dim uchiwakeDetailData As New DataTable(tableName2)

        Dim detailData As DataTable = Nothing
        Dim breakdwonTitleData As DataTable = Nothing
        Dim breakdwonDetailData As DataTable = Nothing
        Try

            ' SetUchiwakeDataColumn supplies the column layout, and later steps read columns such
            ' as Nbr and BreakdownDetailDataFlag from it.
            SetUchiwakeDataColumn(uchiwakeDetailData)

            ' KojiNbrLabelEx2 holds comma-separated construction numbers and areaCnt is one-based,
            ' so areaCnt 2 with text "A,B,C" selects "B". An areaCnt beyond the list throws
            ' IndexOutOfRangeException, which the catch below logs and rethrows.
            Dim workNbrArry() As String = KojiNbrLabelEx2.Text.Split(","c)
            _initData.ConstructionNumber = workNbrArry(areaCnt - 1)

            ' GetDetailData is called after ConstructionNumber is set. Both breakdown tables are
            ' then read through one local data operator, which the Using block disposes before the
            ' row loop starts.
            detailData = GetDetailData()

            'DB接続情報取得
            Using operator1 = New DocumentPrintDataOperator("local")

                'DB接続
                breakdwonTitleData = GetBreakdownTitleData(operator1, areaCnt)
                breakdwonDetailData = GetBreakdownDetailData(operator1, areaCnt)
            End Using

            ' Totals, sorting and prefecture extraction run only when detail rows exist and only
            ' in the direct cost pass. With no rows in the common temporary pass,
            ' _commonTemporaryConstructionEx is set to True. With no rows in the direct pass, the
            ' table keeps only its columns.
            If detailData IsNot Nothing AndAlso detailData.Rows.Count > 0 Then

                For Each detailRow As DataRow In detailData.Rows

                    ' Each detail row gets a fresh entity, which is edited from the row, given
                    ' round-code details from the breakdown tables, and then written to the output
                    ' table by SetUchiwakeDetailData.
                    Dim estcndtentity As New ConstructionDetailEntity

                    '見積明細データ編集処理(内訳書データ)
                    EditUchiwakeDetailData(detailRow, estcndtentity, areaCnt)

                    'EstCndEntity情報から丸め区分名に該当する丸め明細を検索して更新(施工内訳のみ)
                    SetRoundCodeDetailData(estcndtentity, breakdwonTitleData, breakdwonDetailData)

                    SetUchiwakeDetailData(estcndtentity, uchiwakeDetailData, areaCnt)

                    Dim syubetunbr As String = Parse.ToString(detailRow("syubetsu_nbr"), False).Trim

                    Dim taiwakumiawase As String = Parse.ToString(detailRow("taiwa_kumiawase"), False).Trim

                    '当初数量か変更数量を取得
                    Dim workSuryo As Double = 0
                    ' The key pads areaCnt to two digits, so 3 becomes "03". A FirstOrChange of 1
                    ' takes the original quantity suryo1, and any other value takes the changed
                    ' quantity suryo2.
                    If CDbl(_workExpensesBasic(areaCnt.ToString.PadLeft(2, "0"c)).FirstOrChange) = 1 Then
                        '当初
                        workSuryo = Parse.ToDouble(detailRow("suryo1"), False)
                    Else
                        '変更
                        workSuryo = Parse.ToDouble(detailRow("suryo2"), False)
                    End If

                    ' Only rows with a non-blank taiwa_kumiawase have their quantity added through
                    ' AdditionSekoUchiawakeData; the others are written by SetUchiwakeDetailData
                    ' alone.
                    If Not taiwakumiawase.Equals(String.Empty) Then

                        '直接工事費 内訳書データ明細データ加算処理
                        AdditionSekoUchiawakeData(uchiwakeDetailData, syubetunbr, taiwakumiawase, workSuryo, breakdwonTitleData, breakdwonDetailData, areaCnt)

                    End If

                Next

                ' The unit price rate text is parsed with CDbl, so a blank or non-numeric rate
                ' throws here, and a rate of exactly 1 skips the recalculation. Separately, report
                ' kind 3 with rounding adjustment on and a unit price ratio of 1 recalculates the
                ' rounded values before the totals are set.
                If CDbl(Me.TankaRateTextBoxEx.Text) <> 1 Then
                    '内訳書データ再計算処理
                    RecalculationUchiwakeDetailData(uchiwakeDetailData)
                End If

                '丸め調整有の場合かつ、単価率が1の時、見積もりデータの金額の再計算を行う
                If _reportKbn = 3 _
                     AndAlso _workExpensesBasic(strArea).HasuAdjustment = True _
                     AndAlso _workExpensesBasic(strArea).TankaHiritsu = 1 Then

                    '内訳書データ（丸め値）再計算処理
                    '除却工事は別処理
                    RecalculationUchiwakeDetailDataRound(uchiwakeDetailData, areaCnt)
                End If

                '直接工事費用の場合
                If _initData.ChangeTableOfCommon = 1 Then

                    '内訳書データ合計部分編集処理
                    SetUchiwakeTotalData(uchiwakeDetailData, areaCnt)

                    '除却工事 都道府県一覧の場合(値引編集等も追加の為、内部にて判断)
                    If _reportKbn = 4 Then

                        '直接工事、共通仮設データがあるとき中分類ごとの金額を設定
                        MakeUchiwakeDataNormalIndustrialSpeciesPrefectures(uchiwakeDetailData, areaCnt)

                    Else

                        ' For report kinds other than 4, rounding-adjusted data with a unit price
                        ' ratio of 1 is recalculated here, after SetUchiwakeTotalData. For kind 3
                        ' this is the second run of RecalculationUchiwakeDetailDataRound in the
                        ' same call.
                        If _workExpensesBasic(strArea).HasuAdjustment = True _
                                   AndAlso _workExpensesBasic(strArea).TankaHiritsu = 1 Then

                            '単価率1の場合丸め値集計工事金額の集計再計算を行う
                            RecalculationUchiwakeDetailDataRound(uchiwakeDetailData, areaCnt)
                        End If

                        '直接工事、共通仮設データがあるとき中分類ごとの金額を設定
                        MakeUchiwakeDataNormalIndustrialSpecies(uchiwakeDetailData, areaCnt)

                    End If

                    'ソート処理
                    SortUchiwakeData(uchiwakeDetailData)

                    '都道府県一覧のデータを抽出する場合
                    If _reportKbn = 4 Then
                        ' Kind 4 extracts the prefecture list only after SortUchiwakeData, so it
                        ' works on rows ordered by Nbr.
                        PickUpDataForPrefectures(uchiwakeDetailData)
                    End If

                End If

            ElseIf _initData.ChangeTableOfCommon = 2 Then
                '共通仮設費で帳票表示データがない場合フラグを立てる
                _commonTemporaryConstructionEx = True
            End If

            '最後に金額０円の工種行を削除する
            '削除するデータリスト
            Dim removeRow As New List(Of DataRow)
            '削除処理を実施するか判断する。
            For workCount As Integer = 0 To uchiwakeDetailData.Rows.Count - 1

                ' Rows are collected first and removed after the loop, because removing inside the
                ' index loop would shift later rows and run past the fixed upper bound. A row is
                ' removed only when BreakdownDetailDataFlag parses to a value above 0, such as 1;
                ' a value of 0 or less keeps it.
                Dim workCnt As Integer = Parse.ToInteger(uchiwakeDetailData.Rows(workCount)("BreakdownDetailDataFlag"), False)

                If workCnt > 0 Then
                    '内訳書明細データフラグが設定されている場合
                    removeRow.Add(uchiwakeDetailData.Rows(workCount))
                End If
            Next

            '工種ごとのデータを削除する
            For Each rowData As DataRow In removeRow
                uchiwakeDetailData.Rows.Remove(rowData)
            Next

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw

        End Try

        Return uchiwakeDetailData

    End Function

    ''' <summary>
    ''' Fills the two ByRef work tables for one area. Each CalcKeihi key is first zeroed, as "D"
    ''' plus the key in directConstructionCosts and under "E" and "F" in
    ''' commonTemporaryConstruction, together with key "99". Selected keys are then overwritten with
    ''' sums of direct and common expense codes for strArea, and keys not overwritten keep that 0.
    ''' </summary>
    Private Sub ReplaceToWork(ByVal areaCnt As Integer, ByRef directConstructionCosts As Hashtable, ByRef commonTemporaryConstruction As Dic3(Of String, String, Decimal),
                        ByVal workAllChoku As Hashtable,
                        ByVal workExpensesDirect As Dic3(Of String, String, Decimal), ByVal workExpensesCommon As Dic3(Of String, String, Decimal))

        Dim strArea As String = CommonDocumentPrint.ChangeStrings(areaCnt, 2)
        Try

            For Each formuleKey As String In _calckeihiList.CalcKeihi.Keys
                directConstructionCosts("D" & formuleKey) = 0
            Next

            directConstructionCosts("99") = 0

            Dim kyoutuuHimoku As New Himoku
            'con空の場合のデータ生成

            For Each keyCalcKeihi As String In _calckeihiList.CalcKeihi.Keys
                commonTemporaryConstruction("E", keyCalcKeihi) = 0
                commonTemporaryConstruction("F", keyCalcKeihi) = 0
            Next

            '直工
            directConstructionCosts("D11") = workExpensesDirect(strArea, "00")
            ' D11 and 99 both receive the amount of direct code "00".
            directConstructionCosts("99") = workExpensesDirect(strArea, "00")

            '共仮
            directConstructionCosts("D2") = workExpensesDirect(strArea, "02")
            ' D3 sums direct codes 03, 04, 05, 10, 11 and 15, so amounts 100, 200, 0, 50, 0 and 0
            ' give 350. D4 is given the same sum, and the keys below reuse overlapping codes, so
            ' one code can count toward several keys.
            directConstructionCosts("D3") = workExpensesDirect(strArea, "03") + workExpensesDirect(strArea, "04") + workExpensesDirect(strArea, "05") + workExpensesDirect(strArea, "10") + workExpensesDirect(strArea, "11") + workExpensesDirect(strArea, "15")
            directConstructionCosts("D4") = workExpensesDirect(strArea, "03") + workExpensesDirect(strArea, "04") + workExpensesDirect(strArea, "05") + workExpensesDirect(strArea, "10") + workExpensesDirect(strArea, "11") + workExpensesDirect(strArea, "15")
            directConstructionCosts("D5") = workExpensesDirect(strArea, "04") + workExpensesDirect(strArea, "07") + workExpensesDirect(strArea, "05") + workExpensesDirect(strArea, "15")
            directConstructionCosts("D6") = workExpensesDirect(strArea, "07") + workExpensesDirect(strArea, "05") + workExpensesDirect(strArea, "08") + workExpensesDirect(strArea, "09") + workExpensesDirect(strArea, "10") + workExpensesDirect(strArea, "11")
            directConstructionCosts("D7") = workExpensesDirect(strArea, "06")
            directConstructionCosts("D8") = workExpensesDirect(strArea, "08") + workExpensesDirect(strArea, "09") + workExpensesDirect(strArea, "10") + workExpensesDirect(strArea, "11") + workExpensesDirect(strArea, "15")

            '共仮票
            commonTemporaryConstruction("E", "11") = workExpensesCommon(strArea, "20")
            ' E 2, E 4 and E 7 are set to 0. E 3 is zeroed and then assigned the sum of common
            ' codes 23, 24 and 25, so that sum is what remains.
            commonTemporaryConstruction("E", "2") = 0
            commonTemporaryConstruction("E", "3") = 0
            commonTemporaryConstruction("E", "3") = workExpensesCommon(strArea, "23") + workExpensesCommon(strArea, "24") + workExpensesCommon(strArea, "25")
            commonTemporaryConstruction("E", "4") = 0
            commonTemporaryConstruction("E", "5") = workExpensesCommon(strArea, "24") + workExpensesCommon(strArea, "27") + workExpensesCommon(strArea, "25")
            commonTemporaryConstruction("E", "6") = workExpensesCommon(strArea, "27") + workExpensesCommon(strArea, "25") + workExpensesCommon(strArea, "28") + workExpensesCommon(strArea, "29")
            commonTemporaryConstruction("E", "7") = 0
            commonTemporaryConstruction("E", "8") = workExpensesCommon(strArea, "28") + workExpensesCommon(strArea, "29")

            ' F "11" takes the group F total, the common expense stored under "40".
            commonTemporaryConstruction("F", "11") = workExpensesCommon(strArea, AllFTotalCode)
            ' No F value is assigned for keys 3 and 4, so under F those keep the 0 from the
            ' zeroing loop when they are CalcKeihi keys.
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

    ''' <summary>
    ''' 内訳書データ並替処理
    ''' </summary>
    ''' <param name="data">内訳書データ</param>
    Private Sub SortUchiwakeData(ByRef data As DataTable)

        ' Select with a Nothing filter and sort "Nbr ASC" returns every row ordered by the Nbr
        ' column according to its type, so a text column orders as strings, with "10" before "2".
        Try

            '内訳書データ並替処理
            Dim sotedRows As DataRow() = CType(data.[Select](Nothing, "Nbr ASC").Clone(), DataRow())
            Dim sotedTable As DataTable = New DataTable()
            sotedTable = data.Clone
            For Each sotedRow As DataRow In sotedRows
                sotedTable.ImportRow(sotedRow)
            Next
            ' Clear removes every row from data, including the rows the sorted array points to, so
            ' their values are copied into the clone first. ImportRow then brings the copies back
            ' in Nbr order, keeping each row's values and state.
            data.Clear()
            For Each sotedRow As DataRow In sotedTable.Rows
                data.ImportRow(sotedRow)
            Next

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

#End Region

#End Region

End Class
End Namespace
