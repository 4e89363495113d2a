' Builds the unit-price breakdown report for the form: it checks the input, fills a header table,
' builds the detail rows, writes an Excel report from a template and opens the output file.
' PrintEstimateData drives the work, calling InputPrintInformation, then WritePrintData, which
' runs SetReportPath, MakeUchiwakeDataTitle, MakePrintDetal and MakeUchiwakeDataDetailMain in that
' order on one shared DataSet. _Header, _initData and _TankaRitu are form state shared by these
' methods, and RelationCheck and WritePrintData write values into _Header. RoundDetailData and
' RecalculationUchiwakeDetailData roll child amounts up into parent rows, working from the deepest
' level or the last row upward so children are settled before parents are summed.
Imports Tortalix.Standard
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Common.DataOperators
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Operation

Namespace Forms
Partial Public Class C0210Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm


#Region "publicメソッド"

#End Region


#Region "privateメソッド"

    ''' <summary>
    ''' 内訳明細書　明細部書き込み
    ''' </summary>
    ''' <param name="detailData"></param>
    ''' <remarks>CommonDocumentPrint.Roundから呼ばれる</remarks>
    Private Sub RoundDetailData(ByRef detailData As DataTable)

        ' Only a rethrow follows in the Catch, so any failure here reaches the caller unlogged.
        Try
            'CommonDocumentPrint.Roundからの呼び出し時はdetailDataはConstructionDetailEntityDataTable型ではない。（ConstructionDetailEntity）
            'そのため、tanka1などの列はない
            Dim kouji As Integer = 0
            ' flag picks which of OriginalFunctions.RO and TC is applied to the deepest level. It
            ' starts True, so any WorkKubun other than 2 or 3 also leads to RO.
            Dim flag As Boolean = True
            ' With WorkKubun 2, flag stays True only when the combo value is 3. WorkKubun 3 always
            ' sets it True.
            Select Case Parse.ToInteger(_Header.WorkKubun, False)
                Case 2
                    kouji = ParseComboExValue.ToInteger(KosyuSuComboBoxEx, False)
                    If kouji = 3 Then
                        '本体の時
                        flag = True
                    Else
                        flag = False
                    End If
                Case 3
                    kouji = 3
                    flag = True
            End Select

            '最初の工種別で小計を作成 Start
            Dim max As Integer = -1
            ' The `Where 1 = 1` keeps every row, so this only gives a queryable view for taking
            ' the maximum kousyu_nbr.
            Dim number = From row In detailData
                Where 1 = 1
                Select row

            ' On an empty table max stays -1, so the loop below never runs and no amount changes.
            If CommonFunctions.IsNull(number) = False AndAlso number.Count > 0 Then
                max = CInt(number.Max(Function(row) row.Item("kousyu_nbr")))
            End If

            ' Levels are handled from the deepest kousyu_nbr up to 0. Each level i is summed from
            ' level i + 1, so those amounts must already be final when level i is reached.
            For i As Integer = max To 0 Step -1
                '若いナンバー（工種）から読込み
                Dim sdr = detailData.Select(String.Format("kousyu_nbr='{0}'", i.ToString))

                If CommonFunctions.IsNull(sdr) = False AndAlso sdr.Count > 0 Then
                    ' Rows at the deepest level have no children. Their own kingaku is passed
                    ' through RO or TC with -2, depending on flag.
                    If i = max Then
                        For Each row In sdr
                            Dim king = Parse.ToDecimal(row.Item("kingaku"), False)
                            'マックスの工種は最後に計算する
                            If flag = True Then
                                king = OriginalFunctions.RO(king, -2)
                            Else
                                '他工事（-9）、雑工事（-7-8）は行っぱなし
                                king = OriginalFunctions.TC(king, -2)
                            End If
                            row.Item("kingaku") = king
#If DEBUG Then
                            Console.WriteLine(row.Item("kingaku").ToString)
#End If

                        Next
                    Else
                        ' cnt is not read afterwards; the bounds below come from each row's own
                        ' nbr.
                        Dim cnt As Integer = sdr.Count
                        Dim minnbr As Integer = 0
                        Dim maxnbr As Integer = 0
                        ' Each parent row j gets the span of nbr values between itself and the
                        ' next row at the same level, and later becomes the sum of the child rows
                        ' in that span.
                        For j As Integer = 0 To sdr.Count - 1
                            ' The span starts one past the parent's own nbr. For a parent at nbr
                            ' 2, children start at nbr 3.
                            minnbr = Parse.ToInteger(sdr(j).Item("nbr"), False) + 1
                            ' The last parent at a level has no following sibling, so its span
                            ' runs up to the largest nbr in the whole table.
                            If j + 1 = sdr.Count Then
                                '一番最後の工種
                                maxnbr = detailData.Select().Max(Function(row As DataRow)
                                                                     Return row.Item("nbr")
                                                                 End Function)
                            Else
                                ' For any other parent, the span ends just before the next
                                ' sibling. With siblings at nbr 2 and 9, the row at 2 covers nbr 3
                                ' to 8.
                                maxnbr = Parse.ToInteger(sdr(j + 1).Item("nbr"), False) - 1
                            End If

                            '合計したい工事の部分
                            Dim kw = String.Format("kousyu_nbr='{0}' ", (i + 1).ToString)
                            ' nbr is compared as a number here, while kousyu_nbr is matched as a
                            ' quoted string, so both columns must hold values that the filter
                            ' expression can convert.
                            kw += String.Format(" And nbr >= {0} ", minnbr.ToString)
                            kw += String.Format(" And nbr <= {0} ", maxnbr.ToString)
                            ' Only direct children (level i + 1) are matched. Deeper rows are
                            ' already folded into those children by earlier passes of the outer
                            ' loop.
                            Dim wsdr = detailData.Select(kw)
                            ' A parent with no child rows in its span keeps its own kingaku
                            ' unchanged.
                            If CommonFunctions.IsNull(wsdr) = False AndAlso wsdr.Count > 0 Then

                                Dim tc As Decimal = 0D
                                For Each wrow In wsdr
                                    tc += Parse.ToDecimal(wrow.Item("kingaku"), False)
                                Next
                                ' The total overwrites the parent's kingaku. A later pass for
                                ' level i - 1 then reads this value as a child amount.
                                sdr(j).Item("kingaku") = tc
                            End If

                        Next

                    End If

                End If
            Next
            '最初の工種別で小計を作成 End

        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' 内訳明細書（単価込み）の計算し直し
    ''' </summary>
    ''' <param name="data">内訳データ</param>
    Private Sub RecalculationUchiwakeDetailData(ByRef data As DataTable)

        ' Middle is declared outside the Try so the console trace at the end of each iteration can
        ' read its last value.
        Dim Middle As Integer = 0

        Try

            '雑工事単価・金額の初期化項目の追加
            Dim kousyu6Rows() As DataRow = Nothing

            ' Rows with KousyuNbr 6 first get their Tanka, Kingaku and SumKingaku recalculated
            ' from the stored unit price, the ratio text box and the quantity. The roll-up loop
            ' below relies on these recalculated amounts.
            kousyu6Rows = data.Select("KousyuNbr=" & 6)
            If Not kousyu6Rows Is Nothing AndAlso kousyu6Rows.Count > 0 Then

                Dim constructionDetail As New ConstructionDetailEntity
                For Each DrD As DataRow In kousyu6Rows

                    ' FirstOrChange 1 uses the first unit price and quantity (tanka, suryo1). Any
                    ' other value uses the change pair (tanka2, suryo2).
                    If _initData.FirstOrChange = 1 Then
                        ' Kingaku is derived from the already converted unit price, not from the
                        ' raw tanka, so both values go through TrancateNumber.
                        constructionDetail.CulcTanka1 = CommonDocumentPrint.TrancateNumber(CStr(DrD("tanka")), HirituTextBoxEx.Text)
                        constructionDetail.CulcKingaku1 = CommonDocumentPrint.TrancateNumber(constructionDetail.CulcTanka1.ToString, DrD("suryo1").ToString)
                    Else
                        constructionDetail.CulcTanka2 = CommonDocumentPrint.TrancateNumber(CStr(DrD("tanka2")), HirituTextBoxEx.Text)
                        constructionDetail.CulcKingaku2 = CommonDocumentPrint.TrancateNumber(constructionDetail.CulcTanka2.ToString, DrD("suryo2").ToString)
                    End If
                    constructionDetail.KeihiKbn = DrD("KeihiKbn").ToString
                    ' Rows.Find needs a primary key on the table. The matching row by Nbr receives
                    ' the new values, and a missing key match leaves the row untouched.
                    Dim drowsel As DataRow = data.Rows.Find(DrD("Nbr").ToString)

                    If Not drowsel Is Nothing Then
                        If _initData.FirstOrChange = 1 Then
                            drowsel.Item("Tanka") = constructionDetail.CulcTanka1
                            drowsel.Item("Kingaku") = constructionDetail.CulcKingaku1
                            drowsel.Item("SumKingaku") = constructionDetail.CulcKingaku1
                        Else
                            drowsel.Item("Tanka") = constructionDetail.CulcTanka2
                            drowsel.Item("Kingaku") = constructionDetail.CulcKingaku2
                            drowsel.Item("SumKingaku") = constructionDetail.CulcKingaku2
                        End If
                    End If
                Next
            End If

            Dim Min As Integer = 0
            ' Middle starts at the row count and is replaced inside the loop whenever a non-6,
            ' non-9 row is processed.
            Middle = data.Rows.Count

            ' kousyucode holds the KousyuNbr of the row handled in the previous iteration, which
            ' is the row just below the current one. It starts at 0, so the last row is treated as
            ' the start of a block.
            Dim kousyucode As Integer = 0       '直前の工事コード
            Dim TmpKousyuNum As Integer = 0
            Dim runningTotal As Integer = 0             '合計値
            Dim SumKingaku As Object = Nothing
            Dim ExpensesTanka As String = String.Empty '経費単価
            ' Rows are walked from last to first. This settles child rows, which have larger Nbr
            ' values, before their parent sums them, as long as the rows sit in Nbr order.
            For index As Integer = data.Rows.Count - 1 To 0 Step -1
                TmpKousyuNum = data.Rows(index).Item("KousyuNbr").ToString
                Min = Integer.Parse(data.Rows(index).Item("Nbr").ToString)
                Select Case TmpKousyuNum
                    Case 6
                        ExpensesTanka = CommonDocumentPrint.JudgeExpensesCode(data.Rows(index).Item("KeihiKbn").ToString)
                        ' An unknown KeihiKbn is written to the console and adds nothing; at the
                        ' start of a block the running total restarts at zero.
                        If String.IsNullOrEmpty(ExpensesTanka) = True Then
                            '見つからない場合nothingかstring.emptyになる
                            System.Console.WriteLine("経費区分変換エラー :" & data.Rows(index).Item("KeihiKbn").ToString())
                            ' A KousyuNbr 6 row whose lower neighbour is below 6 opens a new block
                            ' of 6 rows read from the bottom, and the running total restarts
                            ' there.
                            If kousyucode < 6 Then
                                runningTotal = 0
                            End If
                        Else
                            ' At the start of a block, codes from "07" up contribute nothing, and
                            ' a lower code seeds the total with that row's SumKingaku.
                            If kousyucode < 6 Then
                                ' The codes are compared as strings, so "07" splits them by
                                ' ordinal order; "06" seeds the total while "07" and "08" do not.
                                If ExpensesTanka >= "07" Then
                                    '雑の前の行
                                    runningTotal = 0
                                Else
                                    runningTotal = Int(data.Rows(index).Item("SumKingaku").ToString)
                                End If
                            Else
                                '雑以外の単価過程
                                If ExpensesTanka < "07" Then
                                    ' Inside a block, that is below a 6 or 9 row, each code under
                                    ' "07" adds its SumKingaku to the total carried upward.
                                    runningTotal += Int(data.Rows(index).Item("SumKingaku").ToString)
                                Else
                                    '雑の単価過程は計算なし
                                End If
                            End If
                        End If
                        Exit Select
                    ' KousyuNbr 9 rows are left as they are, but kousyucode still becomes 9. A 6
                    ' row directly above a 9 row therefore continues the running total instead of
                    ' restarting it.
                    Case 9
                        Exit Select
                    Case Else
                        ' A parent row sitting directly above a block of 6 rows takes the
                        ' accumulated running total in place of a summed child range. For example,
                        ' 6 rows below it holding 100 and 250 with codes under "07" give it 350.
                        If kousyucode = 6 Then
                            '雑の工種の場合は金額は変更なし単価の合計値を格納
                            data.Rows(index).Item("Kingaku") = runningTotal
                            data.Rows(index).Item("SumKingaku") = runningTotal
                        Else
                            ' This finds the next row at the same KousyuNbr after this one, sorted
                            ' by Nbr, to close the child range.
                            Dim rcrows() As DataRow = data.Select("KousyuNbr=" & TmpKousyuNum & " AND " & Min & " < Nbr", "Nbr")
                            If rcrows.Count > 0 Then
                                Middle = CInt(rcrows(0).Item("Nbr").ToString)
                            Else
                                Middle = data.Rows.Count + 1
                            End If
                            ' Sums the SumKingaku of the next level's rows between this row and
                            ' the next row of the same KousyuNbr. With rows of this level at Nbr 3
                            ' and 8, the row at 3 sums the level + 1 rows at Nbr 4 to 7. One past
                            ' the row count is the upper bound when no later row of the same
                            ' KousyuNbr exists.
                            Dim filter As String = "KousyuNbr = " & TmpKousyuNum + 1 & " and " & Min & " < Nbr and " & "Nbr < " & Middle
                            ' DataTable.Compute returns DBNull when no row matches, and the row
                            ' then keeps its own amounts.
                            SumKingaku = data.Compute("Sum(SumKingaku)", filter)
                            If Not IsDBNull(SumKingaku) Then
                                data.Rows(index).Item("Kingaku") = SumKingaku
                                data.Rows(index).Item("SumKingaku") = SumKingaku
                            End If

                        End If
                        Exit Select
                End Select
                ' This row's KousyuNbr becomes the "row below" for the next, higher row.
                kousyucode = TmpKousyuNum
                ' The min/middle/max trace prints Middle twice and shows the value it had at this
                ' point.
                System.Console.WriteLine(data.Rows(index).Item("Nbr").ToString & " : min=" & Min & "middle=" & Middle & "max=" & Middle)
                System.Console.WriteLine(" 金額 　=　" & SumKingaku)
            Next index

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try


    End Sub

    '**************************************************************************************
    ' 処理概要: 工種データ作成処理
    ' 引数    : 
    ' 戻り値  : 
    ' 備考    : 
    '**************************************************************************************
    Private Sub GetKousyuData(ByVal workKbn As String, ByVal typeNbr As String)

        '工種マスタデータテーブル
        Dim kousyu As DataTable = Nothing
        '工種マスタの検索キーをセット
        Dim entMaster As DocumentPrintEntity = New DocumentPrintEntity()
        '工種マスタデータテーブル
        Using dataOperator As DocumentPrintDataOperator = New DocumentPrintDataOperator(DatabaseConnectionName)
            ' The master is looked up by work type and type number. The grid is rebound only when
            ' rows come back; otherwise it keeps its previous data source.
            Try
                '工種マスタの検索キーをセット
                entMaster.WorkKubun = workKbn
                entMaster.TypeNbr = typeNbr
                '工種マスタデータテーブルを取得
                kousyu = dataOperator.GetKousyuMasterData(entMaster)
            Catch ex As Exception
                Throw ex
            End Try
        End Using


        '工種マスタデータテーブルの設定
        If kousyu IsNot Nothing _
           AndAlso kousyu.Rows.Count > 0 Then
            '工種テーブル設定
            KosyuDataGridViewEx.DataSource = kousyu

        End If

    End Sub

    '**************************************************************************************
    ' 処理概要: 印刷データ作成処理（内訳書（単価込み））
    ' 引数    : 
    ' 戻り値  : 
    ' 備考    : 
    '**************************************************************************************
    Private Sub PrintEstimateData()

        ' Only ArgumentException is logged and rethrown here; other exceptions pass to the caller
        ' without this log entry.
        Try
            '入力チェック
            If InputPrintInformation() = True Then
                ' InputPrintInformation returns True when errors were found, so True stops
                ' printing.
                Exit Sub
            End If

            '細目　種別コードチェック
            If CheckSyubetsuCode() = False Then Exit Sub

            '印刷データ作成処理開始
            WritePrintData()

            '宛名1又は宛名2が選択されていない場合　宛名テーブルの作成
            If Atena0ComboBoxEx.SelectedIndex = -1 And Atena0ComboBoxEx.Text.Equals(String.Empty) = False Then
                '宛名１部ーブルの作成
                MakeAtenaDate("0")
            End If

            ' Each addressee combo whose text was typed rather than picked from the list
            ' (SelectedIndex -1 with text) gets its own addressee table entry, built after the
            ' report is written. `And` evaluates both operands.
            If Atena1ComboBoxEx.SelectedIndex = -1 And Atena1ComboBoxEx.Text.Equals(String.Empty) = False Then
                '宛名１部ーブルの作成
                MakeAtenaDate("1")
            End If

        Catch ex As ArgumentException
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    '**************************************************************************************
    ' 処理概要: 入力チェック関数：内訳書（単価込み）
    ' 引数    : なし
    ' 戻り値  : 
    ' 備考    :
    '**************************************************************************************
    Private Function InputPrintInformation() As Boolean

        ' The default False means no input errors. An ArgumentException caught below also leaves
        ' the result False.
        InputPrintInformation = False

        Try
            'クリア
            ClearInputError(Me)

            '未入力チェック
            Dim checkInput As InputErrors
            ' Missing required fields are collected first. RelationCheck receives the same
            ' collection, so its checks add to one error count.
            checkInput = CheckRequired(Me)

            '入力チェック２（ペア入力等）
            RelationCheck(checkInput)

            ' Any error shows the error screen and returns True. Otherwise a previously shown
            ' error screen is closed.
            If checkInput.Count > 0 Then
                InputPrintInformation = True
                '入力チェックエラー画面表示
                InputErrorScreen.Display(checkInput, Me, False)
            Else
                '入力チェックエラー画面を閉じる
                InputErrorScreen.Close()
            End If

        Catch ex As ArgumentException
            ' The exception is logged and not rethrown, so the caller proceeds with whatever
            ' result was set before the failure.
            Logger.WriteError(ex)
        End Try

    End Function

    '**************************************************************************************
    ' 処理概要: 入力チェック関数（ペア項目）：
    ' 引数    : なし
    ' 戻り値  : 
    ' 備考    :
    '**************************************************************************************
    Private Sub RelationCheck(ByRef inputerror As InputErrors)

        '消費税
        If IsNumeric(SyohiZeiTextBoxEx.Text) = True Then
        End If

        '公共工事対象
        If IsNumeric(HirituTextBoxEx.Text) = True Then
        End If

        '間接率
        If IsNumeric(MaeKinRituTextBoxEx.Text) = True Then
        End If

        '時期補正
        If IsNumeric(JikiHoseiTextBoxEx.Text) = True Then
        End If

        '提朝率
        If IsNumeric(TeityoTextBoxEx.Text) = True Then
        End If

        '経費率
        If IsNumeric(KeihiRituTextBoxEx.Text) = True Then
        End If

        '共通仮設費（当初）
        If KyotuKasetuTouTextBoxEx.Text.Equals(String.Empty) = False Then
            ' Each cost field is copied into _Header only when its box is non-empty. An empty box
            ' leaves the value _Header already held, and nothing is added to inputerror.
            _Header.CommonTemporaryCostsFirst = KyotuKasetuTouTextBoxEx.Text
        End If
        '共通仮設費（変更）
        If KyotuKasetuHenTextBoxEx.Text.Equals(String.Empty) = False Then
            _Header.CommonTemporaryCostsChange = KyotuKasetuHenTextBoxEx.Text
        End If

        '現場管理費（当初）
        If GenbaKanriTouTextBoxEx.Text.Equals(String.Empty) = False Then
            _Header.SiteManagementCosts = GenbaKanriTouTextBoxEx.Text
        End If
        '現場管理費（変更）
        If GenbaKanriHenTextBoxEx.Text.Equals(String.Empty) = False Then
            _Header.SiteManagementCostsChange = GenbaKanriHenTextBoxEx.Text
        End If

        '工事価格（当初）
        If KojiKakakuTouTextBoxEx.Text.Equals(String.Empty) = False Then
            _Header.ConstractionCostsFirst = KojiKakakuTouTextBoxEx.Text
        End If
        '工事価格（変更）
        If KoujiKakakuHenTextBoxEx.Text.Equals(String.Empty) = False Then
            _Header.ConstractionCostsChange = KoujiKakakuHenTextBoxEx.Text
        End If

        'イメージアップ経費（当初）
        If ImageUpKeiTouTextBoxEx.Text.Equals(String.Empty) = False Then
            _Header.ImageCorrectionFirst = ImageUpKeiTouTextBoxEx.Text
        End If
        'イメージアップ経費（変更）
        If ImageUpKeiHenTextBoxEx.Text.Equals(String.Empty) = False Then
            _Header.ImageCorrectionChange = ImageUpKeiHenTextBoxEx.Text
        End If

        '一般管理費等（当初）
        If IppanKanriTouTextBoxEx.Text.Equals(String.Empty) = False Then
            _Header.GeneralManagementCosts = IppanKanriTouTextBoxEx.Text
        End If
        '一般管理費等（変更）
        If IppanKanriHenTextBoxEx.Text.Equals(String.Empty) = False Then
            _Header.GeneralManagementCostsChange = IppanKanriHenTextBoxEx.Text
        End If

    End Sub

    ''' <summary>
    ''' 印刷データ作成処理（内訳書（単価込み））
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub WritePrintData()

        'データセット
        Dim ds As New DataSet
        '工事名
        Dim dt As New DataTable
        ' The catch below handles only ArgumentException. On any other exception ds is not
        ' disposed here.
        Try
            Dim mysuryo As ArrayList = New ArrayList
            Dim ReportFile As String = String.Empty ' テンプレートファイル名称格納
            Dim OutputFile As String = String.Empty '帳票出力文字出力格納
            '単価率のチェック
            If HirituTextBoxEx.Text.Equals(String.Empty) OrElse
               IsNumeric(HirituTextBoxEx.Text) = False Then
                ' A blank or non-numeric ratio falls back to 1. The same value is stored in
                ' _TankaRitu and in _Header.TankaHiritsu.
                _TankaRitu = 1
                _Header.TankaHiritsu = 1

            Else

                _TankaRitu = HirituTextBoxEx.Text
                _Header.TankaHiritsu = _TankaRitu

            End If

            ' Both paths come back through ByRef. If the code master returns no rows they stay
            ' empty.
            SetReportPath(ReportFile, OutputFile)

            '内訳明細書　タイトル部作成処理
            MakeUchiwakeDataTitle(ds)

            '明細部の作成となる数量の開始と終了の設定（直接工事費がなければ出力しない）

            If Not MakePrintDetal(dt) Then Exit Sub

            '内訳明細書　明細部作成処理()
            MakeUchiwakeDataDetailMain(ds, dt)

            'Excelレポート作成処理(内訳明細書)
            MakeExcelReport(ds, ReportFile, OutputFile, False, mysuryo)
#If DEBUG Then
#Else
            ' The finished report is opened only in non-DEBUG builds.
            OutputReport.FileOpen(OutputFile)
#End If
            ' ds is disposed only when every step succeeded; the early Exit Sub after
            ' MakePrintDetal also skips this.
            ds.Dispose()

        Catch ex As ArgumentException
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' レポートテンプレート、出力ファイルのパスを作成
    ''' </summary>
    ''' <param name="inputfile">テンプレートファイルパス</param>
    ''' <param name="outputfile">出力ファイルパス</param>
    ''' <remarks></remarks>
    Private Sub SetReportPath(ByRef inputfile As String, ByRef outputfile As String)

        Try

            'レポートテンプレート及び出力ファイルの設定取得
            Dim dtreport As DataTable = GetReportPath()
            ' The code master rows only decide whether paths are set. The template name and output
            ' name are fixed, and the rows' values are not read.
            If Not dtreport Is Nothing AndAlso dtreport.Rows.Count > 0 Then
                ' The output name combines the construction number with a fixed suffix, and the
                ' output directory is also chosen by that number.
                Dim outFileName As String = _initData.ConstructionNumber & "_工事費内訳書"
                inputfile = Evdadex.Common.Utilities.MakeReportTemplatePath("D0001_ReportTemplate.xlsx")
                outputfile = Evdadex.Common.Utilities.MakeOutputReportDirectory(_initData.ConstructionNumber, outFileName)
            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' レポートテンプレート、出力ファイルのパスを取得するロジック
    ''' </summary>
    ''' <returns>レポートテンプレート、出力ファイルのパスリスト</returns>
    ''' <remarks></remarks>
    Private Function GetReportPath() As DataTable

        Dim dt As DataTable = Nothing

        Try

            'コードマスタデータ取得部品クラス
            Using dataOperator As New CodeDataMasterDataOperator(DatabaseConnectionName)
                ' This fetches code master entries by fixed category and code keys through a data
                ' operator disposed by the Using block.
                dt = GetCodeMasterDataList(dataOperator, "ZZA03002", "02")

            End Using

        Catch ex As Exception

            Logger.WriteError(ex)
            Throw ex

        End Try

        Return dt

    End Function

    '**************************************************************************************
    ' 処理概要: 内訳書作成処理：タイトル部
    ' 引数    : 
    ' 戻り値  : 
    ' 備考    : 
    '**************************************************************************************
    Private Sub MakeUchiwakeDataTitle(ByRef data As DataSet)

        '内訳書
        Dim dt As New DataTable("KU_HEADER")

        Try

            ' The column names form the contract with the template's KU_HEADER sheet bindings, and
            ' renaming any of them breaks the report fields.
            dt.Columns.Add("PrintDate", GetType(String))    '印刷日付
            dt.Columns.Add("Atena", GetType(String))        '宛名
            dt.Columns.Add("Atena1", GetType(String))       '宛名１
            dt.Columns.Add("Keisyo", GetType(String))       '敬称
            dt.Columns.Add("Address", GetType(String))      '住所
            dt.Columns.Add("Address1", GetType(String))     '会社名
            dt.Columns.Add("Daihyo", GetType(String))       '代表者
            dt.Columns.Add("Name", GetType(String))         '代表者名
            dt.Columns.Add("Dairi", GetType(String))        '代理者
            dt.Columns.Add("Name1", GetType(String))        '代理者名
            dt.Columns.Add("KojiName", GetType(String))     '工事名
            dt.Columns.Add("KojiPlace", GetType(String))    '工事場所

            '行の追加
            Dim dRow As DataRow
            dRow = dt.NewRow

            '***********************************
            '印刷日付
            '***********************************
            Dim targetDate As Date = Date.Now

            ' The print date comes from the date picker, converted through ChangeWareki, not from
            ' the current time.
            dRow.Item("PrintDate") = ChangeWareki(DateTimePickerEx1.Value)

            ' When the checkbox is ticked, every addressee, address, representative and agent
            ' field is blanked, and only the print date and construction fields are filled.
            If OutputTraderNameCheckBoxEx.Checked = False Then
                '***********************************
                '宛先(業者）
                '********
                Dim Atena = Trim(Atena0ComboBoxEx.Text)
                Dim Atena1 = Trim(Atena1ComboBoxEx.Text)
                Dim Keisyo = Trim(KeisyoComboBoxEx.Text)
                Dim Data1 As String = String.Empty
                Dim Data2 As String = String.Empty
                ' ChangeLenStrings combines the two addressee texts and the honorific into Data1
                ' and Data2 for the two addressee lines, which is why Keisyo itself is written as
                ' empty below.
                CommonDocumentPrint.ChangeLenStrings(Atena, Atena1, Keisyo, Data1, Data2)

                '宛名 -> 宛名1　わたり
                dRow.Item("Atena") = Data1
                '宛名1 -> 宛名11わたり
                dRow.Item("Atena1") = Data2
                '敬称
                dRow.Item("Keisyo") = ""

                '***********************************
                '住所
                dRow.Item("Address") = GyoAddressTextBoxEx.Text

                '***********************************
                '会社名
                dRow.Item("Address1") = GyoNameTextBoxEx.Text
                '代表者の肩書
                dRow.Item("Daihyo") = DaihyoKatagakiComboBoxEx.Text
                '代表者
                dRow.Item("Name") = DaihyoNameTextBoxEx.Text

                ' The agent title is printed only when an agent name is entered, so an empty name
                ' blanks both agent fields.
                If DairiNameTextBoxEx.Text.Equals(String.Empty) = True Then
                    dRow.Item("Dairi") = String.Empty
                Else
                    dRow.Item("Dairi") = Dairi
                End If

                '代理者
                dRow.Item("Name1") = DairiNameTextBoxEx.Text
            Else
                '***********************************
                '宛先(業者）
                dRow.Item("Atena") = String.Empty
                '宛名1
                dRow.Item("Atena1") = String.Empty
                '敬称
                dRow.Item("Keisyo") = String.Empty
                '住所
                dRow.Item("Address") = String.Empty
                '会社名
                dRow.Item("Address1") = String.Empty
                '代表者の肩書
                dRow.Item("Daihyo") = String.Empty
                '代表者
                dRow.Item("Name") = String.Empty
                '代理者の肩書
                dRow.Item("Dairi") = String.Empty
                '代理者
                dRow.Item("Name1") = String.Empty

            End If
            '***********************************
            '工事名
            dRow.Item("KojiName") = KojiNameTextBoxEx.Text
            '工事場所
            dRow.Item("KojiPlace") = KojiGenbaTextBoxEx.Text

            '行の追加
            dt.Rows.Add(dRow)
            ' DataSet table names must be unique, so a second call on the same DataSet with
            ' KU_HEADER already present throws.
            data.Tables.Add(dt)

        Catch ex As ArgumentException
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    '**************************************************************************************
    ' 処理概要: 内訳書作成処理：明細部メイン
    ' 引数    : 
    ' 戻り値  : 
    ' 備考    : 
    '**************************************************************************************
    Private Sub MakeUchiwakeDataDetailMain(ByRef data As DataSet, DetailData As DataTable)

        Try

            'データテーブル
            '工事名
            Dim dt As DataTable

            ' The detail table comes from MakevUchiwakeDataDetail and is added next to KU_HEADER
            ' in the same DataSet passed to MakeExcelReport.
            dt = MakevUchiwakeDataDetail(DetailData)
            data.Tables.Add(dt)

        Catch ex As Exception

            Logger.WriteError(ex)
            Throw ex

        End Try

    End Sub

#End Region

End Class
End Namespace
