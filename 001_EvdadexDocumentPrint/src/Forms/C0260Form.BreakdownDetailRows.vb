' Builds and fills the breakdown detail table used by this form. SetUchiwakeDataColumn defines the
' table with Nbr as primary key. EditUchiwakeDetailData copies a source row into a
' ConstructionDetailEntity, SetRoundCodeDetailData picks its rounding code from the title data,
' and SetUchiwakeDetailData appends an entity as a table row. Level 6 rows pass through
' EditSikyuHinKingaku, which can rewrite their amounts in parentheses.
' RecalculationUchiwakeDetailWorkData then recomputes level 6 prices and amounts and rolls totals
' up to the heading rows above them. The first/change combo box and _initData.FirstOrChange decide
' whether the second, previous-period columns are filled.
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Operation
Imports Evdadex.Operation
Imports DocumentPrintDef = Evdadex.DocumentPrint.Definition.DocumentPrintDefinition
Imports Tortalix.Standard
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Transfer.DataBag
Imports Evdadex.Common
Imports Evdadex.Operation.Commons

Namespace Forms
Partial Public Class C0260Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "コントロール宣言"

#End Region


    ''' <summary>
    ''' Quantity, price and amount columns are strings and hold blanks or parenthesised text
    ''' elsewhere in this class, while SumKingaku1 and SumKingaku2 are Decimal and carry the numbers
    ''' the roll-up sums. Nbr is the primary key, so each row number may occur once and Rows.Find
    ''' can look rows up by it.
    ''' </summary>
    Private Sub SetUchiwakeDataColumn(ByRef data As DataTable)
        Try
            Dim pk As DataColumn

            ' 内訳明細データ用テーブル定義
            data.Columns.Add("WorkArea", GetType(String))      ' 内訳工事ワークエリア レベルごとに多次元作成する
            data.Columns.Add("Indent", GetType(String))        ' 内訳工事約物階層(シート中の表示を考慮)
            pk = data.Columns.Add("Nbr", GetType(Integer))            ' 明細行NO
            data.Columns.Add("KousyuNbr", GetType(Integer))        ' 工種階層（工種レベル）
            data.Columns.Add("Himoku1", GetType(String))            ' 項目名
            data.Columns.Add("Himoku2", GetType(String))            ' 規格
            data.Columns.Add("Himoku3", GetType(String))            ' 摘要
            data.Columns.Add("Volume1", GetType(String))           ' 数量1
            data.Columns.Add("Tani", GetType(String))                   ' 単位
            data.Columns.Add("Tanka1", GetType(String))             ' 単価1
            data.Columns.Add("Kingaku1", GetType(String))          ' 金額1
            data.Columns.Add("SumKingaku1", GetType(Decimal))     ' 合計金額１
            data.Columns.Add("Volume2", GetType(String))           ' 数量2
            data.Columns.Add("Tanka2", GetType(String))             ' 単価2
            data.Columns.Add("Kingaku2", GetType(String))          ' 金額2
            data.Columns.Add("SumKingaku2", GetType(Decimal))     ' 合計金額２
            data.Columns.Add("KeihiKbn", GetType(String))         ' 経費区分
            data.Columns.Add("SyubetsuNbr", GetType(String))      ' 種別NO
            data.Columns.Add("TaiwaKumiawase", GetType(String))    ' 対話組み合わせ

            data.Columns.Add("BreakdownDetailDataFlag", GetType(Integer))   ' 内訳明細データフラグ
            ' Rows added without a flag hold 0.
            data.Columns("BreakdownDetailDataFlag").DefaultValue = 0

            data.Columns.Add("RoundCode", GetType(Integer))        ' 丸め区分
            ' Rows hold RoundDown until a round code is assigned.
            data.Columns("RoundCode").DefaultValue = RoundCodeDivisions.RoundDown
            data.PrimaryKey = New DataColumn() {pk}
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' 内訳明細データの編集
    ''' </summary>
    ''' <param name="row"></param>
    ''' <param name="ent"></param>
    ''' <remarks></remarks>
    Private Sub EditUchiwakeDetailData(ByVal row As DataRow, ByRef ent As ConstructionDetailEntity, ByVal areaCnt As Integer)
        Try
            ' The branch is chosen by level: level 6 rows are detail lines and keep unit prices
            ' and expense fields, and any other level is a heading whose unit prices are blanked.
            ' CDbl throws if kousyu_nbr is empty or not numeric.
            If CDbl(row("kousyu_nbr").ToString) = CDbl(DocumentPrintDef.KousyuLevelNumber.Level6) Then
                ' 工種階層(工種レベル)が内訳明細と同じならば
                ent.Indent = row("kousyu_nbr").ToString
                ent.Nbr = CInt(row("nbr").ToString)
                ent.KousyuNbr = CInt(row("kousyu_nbr").ToString)
                ent.Himoku1 = row("meisyo").ToString
                ent.Himoku2 = row("kikaku").ToString
                ent.Himoku3 = row("tekiyo1").ToString
                ent.Tani = row("tani_name").ToString
                ent.KeihiKbn = row.Item("keihi_kbn").ToString
                ent.SyubetsuNbr = row.Item("syubetsu_nbr").ToString
                ent.TaiwaKumiawase = row.Item("taiwa_kumiawase").ToString
                ent.Volume1 = row("suryo1").ToString
                ent.Tanka1 = row("tanka").ToString
                ' CLng throws on an empty or non-numeric kingaku and rounds fractional text to a
                ' whole number.
                ent.Kingaku1 = CLng(row("kingaku").ToString)
                ' In first-time mode the second quantity, price and amount stay empty; otherwise
                ' suryo2, tanka2 and kingaku2 are read, with kingaku2 going through CLng like
                ' kingaku.
                If FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.first Then
                    ent.Volume2 = ""
                    ent.Tanka2 = ""
                    ent.Kingaku2 = ""
                Else
                    ent.Volume2 = row.Item("suryo2").ToString
                    ent.Tanka2 = row.Item("tanka2").ToString
                    ent.Kingaku2 = CLng(row.Item("kingaku2").ToString)
                End If
            Else
                ' 工種階層(工種レベル)が内訳明細と異なった場合
                ent.Indent = row("kousyu_nbr").ToString
                ent.Nbr = CInt(row("nbr").ToString)
                ent.KousyuNbr = CInt(row("kousyu_nbr").ToString)
                ent.Himoku1 = row("meisyo").ToString
                ' ChangeStrings turns the area count into the key of this area's basic expenses;
                ' when its OrderOrgan is "01" the heading text 一括計上価格 is replaced by 業務委託料.
                If _workExpensesBasic.Item(CommonDocumentPrint.ChangeStrings(areaCnt, 2)).OrderOrgan.ToString = "01" Then
                    ent.Himoku1 = Replace(ent.Himoku1, "一括計上価格", "業務委託料")
                End If
                ent.Himoku2 = row("kikaku").ToString
                ent.Himoku3 = row("tekiyo1").ToString
                ent.Volume1 = row("suryo1").ToString
                ent.Tani = row("tani_name").ToString
                ent.Tanka1 = ""
                ent.Kingaku1 = CLng(row("kingaku").ToString)
                ' Heading rows keep both quantities but never carry unit prices.
                ent.Volume2 = row.Item("suryo2").ToString
                ent.Tanka2 = ""
                If FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDef.KoujiKbn.first Then
                    ent.Kingaku2 = ""
                Else
                    ent.Kingaku2 = CLng(row.Item("kingaku2").ToString)
                End If
                ent.KeihiKbn = ""   ' 経費工事などはnullのため考慮
                ent.SyubetsuNbr = ""
                ent.TaiwaKumiawase = ""
            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 丸め端数処理を設定する
    ''' </summary>
    ''' <param name="ent"></param>
    ''' <param name="breakdownTitleData"></param>
    ''' <remarks></remarks>
    Private Sub SetRoundCodeDetailData(ByRef ent As ConstructionDetailEntity, breakdownTitleData As DataTable,
                                       breakdownDetailData As DataTable)

        Try
            ' Selects title rows whose common_code and taiwa_kumiawase equal this entity's
            ' SyubetsuNbr and TaiwaKumiawase, with both values placed inside single quotes in the
            ' filter text.
            Dim where_clause As String = String.Format("{0} = '{1}' And {2} = '{3}'",
                                                       "common_code", ent.SyubetsuNbr, "taiwa_kumiawase",
                                                       ent.TaiwaKumiawase)
            Dim sources As DataRow() = breakdownTitleData.Select(where_clause)

            ' With no match, RoundCode keeps its earlier value apart from the 0-to-1 step below.
            ' With matches only the first is used: type U gives 1, except that UB codes take its
            ' marume_code and UC codes take it only when the detail data has a row with its
            ' uchiwake_id; type P gives 1; any other type takes marume_code.
            If Not CommonFunctions.IsNull(sources) AndAlso sources.Count > 0 Then
                ' マスタタイプ={"U","P"} 丸めコード=1
                Dim masterType As String = Evdadex.Common.Utilities.GetMasterTypeOfCommonCode(ent.SyubetsuNbr.Trim(), True)
                Select Case masterType
                    Case "U"
                        ent.RoundCode = 1
                        If ent.SyubetsuNbr.Trim().StartsWith("UC") Then
                            'common_code = 'UCK1' And taiwa_kumiawase = '1'
                            Dim uchiWakeWhere As String = String.Format("{0} = {1}", "uchiwake_id",
                                                                        Tortalix.Standard.Utilities.Parse.ToInteger(sources(0)("uchiwake_id"), False))
                            Dim uchiWakeSources As DataRow() = breakdownDetailData.Select(uchiWakeWhere)
                            If Not CommonFunctions.IsNull(uchiWakeSources) AndAlso uchiWakeSources.Count > 0 Then
                                ent.RoundCode =
                                    Tortalix.Standard.Utilities.Parse.ToInteger(sources(0)("marume_code"), False)
                            End If
                        ElseIf ent.SyubetsuNbr.Trim().StartsWith("UB") Then
                            ent.RoundCode =
                                    Tortalix.Standard.Utilities.Parse.ToInteger(sources(0)("marume_code"), False)
                        End If
                    Case "P"
                        ent.RoundCode = 1
                    Case Else
                        ent.RoundCode =
                            Tortalix.Standard.Utilities.Parse.ToInteger(sources(0)("marume_code"), False)
                End Select
            End If


            '丸め区分=1以下の場合、1をセット
            If ent.RoundCode = 0 Then
                ' A code of 0, whether read from marume_code or left unset, becomes 1; other
                ' values, negative ones included, are kept.
                ent.RoundCode = 1
            End If
        Catch ex As Exception

            ' Rethrows without logging, keeping the original stack trace.
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' 内訳明細データを設定する
    ''' </summary>
    ''' <param name="ent"></param>
    ''' <param name="data"></param>
    ''' <remarks></remarks>
    Private Sub SetUchiwakeDetailData(ByVal ent As ConstructionDetailEntity, ByRef data As DataTable, ByVal workArea As Integer)
        ' Level 6 rows go through EditSikyuHinKingaku before the expense fields are copied, which
        ' may replace their amount text with parenthesised figures while the sum columns keep
        ' plain numbers. Adding the row throws if another row already has the same Nbr.
        Dim uchiwake As DataRow = data.NewRow
        Try
            uchiwake("WorkArea") = workArea.ToString
            uchiwake("Indent") = ent.Indent
            uchiwake("Nbr") = ent.Nbr
            uchiwake("KousyuNbr") = ent.KousyuNbr
            uchiwake("Himoku1") = ent.Himoku1
            uchiwake("Himoku2") = ent.Himoku2
            uchiwake("Himoku3") = ent.Himoku3
            uchiwake("Tani") = ent.Tani
            ' In first-time mode the entity's first set moves into the second set of columns, the
            ' first set is blanked, and both sums take Kingaku1; for example Kingaku1 "5000" gives
            ' Kingaku2 "5000", SumKingaku1 5000 and SumKingaku2 5000. Empty amounts become "0" as
            ' text and 0 in the sums.
            If FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDef.KoujiKbn.first Then
                uchiwake("Volume1") = ""
                uchiwake("Tanka1") = ""
                uchiwake("Kingaku1") = ""
                uchiwake("Volume2") = ent.Volume1
                uchiwake("Tanka2") = ent.Tanka1
                uchiwake("Kingaku2") = If(ent.Kingaku1 = "", "0", ent.Kingaku1)
                uchiwake("SumKingaku1") = CDec(If(ent.Kingaku1 = "", 0, ent.Kingaku1))
                uchiwake("SumKingaku2") = CDec(If(ent.Kingaku1 = "", 0, ent.Kingaku1))
            Else
                ' In change mode each set goes to its own columns, with the same empty-to-zero
                ' rule.
                uchiwake("Volume1") = ent.Volume1
                uchiwake("Tanka1") = ent.Tanka1
                uchiwake("Kingaku1") = If(ent.Kingaku1 = "", "0", ent.Kingaku1)
                uchiwake("Volume2") = ent.Volume2
                uchiwake("Tanka2") = ent.Tanka2
                uchiwake("Kingaku2") = If(ent.Kingaku2 = "", "0", ent.Kingaku2)
                uchiwake("SumKingaku1") = CDec(If(ent.Kingaku1 = "", 0, ent.Kingaku1))
                uchiwake("SumKingaku2") = CDec(If(ent.Kingaku2 = "", 0, ent.Kingaku2))
            End If
            '▼▼ 2011/04/06 仕切金額(仮払金・複合単価用)追加

            ' DataGrid1に表示するデータで且つ工種レベルが6の場合
            If uchiwake("KousyuNbr") = DocumentPrintDef.KousyuLevelNumber.Level6 Then
                ' 工種名称,明細名称が仮払金・複合単価用ならば仕切金額(仮払金・複合単価用)を編集する
                EditSikyuHinKingaku(ent, uchiwake)
            End If

            uchiwake("KeihiKbn") = ent.KeihiKbn
            uchiwake("SyubetsuNbr") = ent.SyubetsuNbr
            uchiwake("TaiwaKumiawase") = ent.TaiwaKumiawase

            uchiwake("BreakdownDetailDataFlag") = ent.BreakdownDetailDataFlag

            uchiwake("RoundCode") = ent.RoundCode

            data.Rows.Add(uchiwake)
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' 仕切金額(仮払金・複合単価用)を編集します。
    ''' </summary>
    ''' <param name="ent">束ね情報であるエンティティ</param>
    ''' <param name="editRow">編集対象データセットの行</param>
    ''' <remarks></remarks>
    Private Sub EditSikyuHinKingaku(ByVal ent As ConstructionDetailEntity, ByRef editRow As DataRow)
        Try
            ' The expense class is mapped to a code string, which must parse as an integer for the
            ' tests below.
            Dim resultCode As String = CommonDocumentPrint.JudgeExpensesCode(ent.KeihiKbn)
            ' Codes 8 to 11, 28 to 31, 48 to 51, and 15, 35 and 55 qualify; AndAlso binds tighter
            ' than OrElse, so the first range groups correctly. When _initData.FirstOrChange is 1
            ' only Kingaku2 is set, to Kingaku1 with thousands separators in parentheses, e.g.
            ' 1234567 becomes "( 1,234,567 )"; otherwise Kingaku1 and Kingaku2 are each wrapped
            ' from their own entity amounts.
            If (CInt(resultCode) > 7) AndAlso (CInt(resultCode) < 12) OrElse _
             ((CInt(resultCode) > 27) AndAlso (CInt(resultCode) < 32)) OrElse _
             ((CInt(resultCode) > 47) AndAlso (CInt(resultCode) < 52)) OrElse _
             (CInt(resultCode) = 15) OrElse (CInt(resultCode) = 35) OrElse _
             (CInt(resultCode) = 55) Then
                ' 経費区分が材料買掛なし、2次製品買掛なし、機械経費、手持材、展開品、事務用品費の場合'H20/06/12追加
                If CDbl(_initData.FirstOrChange) = 1 Then
                    ' 今回分の場合
                    editRow.Item("Kingaku2") = String.Format("( {0} )", CLng(ent.Kingaku1).ToString("#,##0")) '2011/02/21 追加
                Else
                    ' 前回以前分の場合
                    editRow.Item("Kingaku1") = String.Format("( {0} )", CLng(ent.Kingaku1).ToString("#,##0")) '2011/02/21 追加
                    If ent.KousyuNbr = 9 And FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDef.KoujiKbn.change Then
                        ' 次月へ繰越の場合
                        editRow.Item("Kingaku2") = ""
                    End If
                    ' ent.Kingaku2 must hold a numeric string here, or CLng throws.
                    editRow.Item("Kingaku2") = String.Format("( {0} )", CLng(ent.Kingaku2).ToString("#,##0")) '2011/02/21 追加

                End If
            End If
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 内訳明細のデータを再計算する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RecalculationUchiwakeDetailWorkData(ByRef data As DataTable)
        Try
            Dim rows() As DataRow = Nothing
            ' First pass: each level 6 row gets its unit price from Tanka1 and the rate text
            ' through CommonDocumentPrint.TrancateNumber, then its amount from that price and
            ' Volume1; the second pair is done only when _initData.FirstOrChange is 2.
            rows = data.Select("KousyuNbr=" & CInt(DocumentPrintDef.KousyuLevelNumber.Level6))
            If Not rows Is Nothing AndAlso rows.Count > 0 Then
                ' One entity is reused for all rows, so any field not assigned in an iteration
                ' keeps the previous row's value.
                Dim ent As New ConstructionDetailEntity

                For Each row As DataRow In rows
                    ent.CulcTanka1 = CommonDocumentPrint.TrancateNumber(row.Item("Tanka1"), TankaRateTextBoxEx.Text)
                    ent.CulcKingaku1 = CommonDocumentPrint.TrancateNumber(ent.CulcTanka1.ToString, row.Item("Volume1").ToString)
                    If _initData.FirstOrChange = 2 Then
                        ' 前回分も取得する場合
                        ent.CulcTanka2 = CommonDocumentPrint.TrancateNumber(row.Item("Tanka2"), TankaRateTextBoxEx.Text)
                        ent.CulcKingaku2 = CommonDocumentPrint.TrancateNumber(ent.CulcTanka2.ToString, row.Item("Volume2").ToString)
                    End If
                    ent.KeihiKbn = row.Item("KeihiKbn").ToString
                    ' 同じNO同士の内訳明細の金額を再計算後の値に変更する
                    Dim resulrow As DataRow = data.Rows.Find(New Object() {row("Nbr").ToString})
                    If resulrow IsNot Nothing Then
                        resulrow("Tanka1") = ent.CulcTanka1
                        resulrow("Kingaku1") = ent.CulcKingaku1
                        ' SumKingaku1 receives the recalculated figure so the roll-up below sums
                        ' the new amounts.
                        resulrow("SumKingaku1") = ent.CulcKingaku1
                        If _initData.FirstOrChange = 2 Then
                            ' 前回分も取得する場合
                            resulrow("Tanka2") = ent.CulcTanka2
                            resulrow("Kingaku2") = ent.CulcKingaku2
                            resulrow("SumKingaku2") = ent.CulcKingaku2
                        End If
                        ' Copying the new amounts into the entity makes EditSikyuHinKingaku wrap
                        ' the recalculated figures rather than the originals.
                        ent.Kingaku1 = ent.CulcKingaku1.ToString
                        ent.Kingaku2 = ent.CulcKingaku2.ToString
                        '▼▼ 2011/06/09 段階的標準単価で「工事費対象フラグ」が“1”の場合

                        If _initData.ChangeTableOfCommon = 1 Then
                            ' Only when _initData.ChangeTableOfCommon is 1 are the recalculated
                            ' amounts rewritten in parentheses for qualifying expense classes.
                            EditSikyuHinKingaku(ent, resulrow)
                        End If
                        '▲▲ 2011/06/09 段階的標準単価で「工事費対象フラグ」が“1”の場合
                    End If
                Next
            End If

            '-------------各階層集計・全工事集計
            Dim levelMin As Integer = 0 ' 階層比較・上位
            ' levelMin holds the current row's Nbr and levelMax the Nbr bound of its children;
            ' levelUpper holds the level of the row handled just before, which is the next row
            ' down in the table.
            Dim levelMax As Integer = data.Rows.Count ' 階層比較・下位
            Dim levelUpper As Integer = 0   '内訳明細と比較する上部工種階層
            Dim levelDown As Integer = 0    '内訳明細とする下部工種階層
            ' totalKinK1 and totalKinZ1 accumulate the first and second amounts of a run of
            ' consecutive level 6 rows.
            Dim totalKinK1 As Long = 0     '集計金額（今回分）
            Dim sumKingakuResult As Object = Nothing   '集計金額の結果
            Dim totalKinZ1 As Long = 0     '集計金額（前回分）
            Dim sumKingakuResult2 As Object = Nothing   '集計金額の結果
            ' Rows are walked from last to first, so a detail run is totalled before its heading
            ' is reached, and lower headings are filled before higher headings sum them.
            For i As Integer = data.Rows.Count - 1 To 0 Step -1

                levelDown = CInt(data.Rows(i).Item("KousyuNbr").ToString) '下階層行の工事階層
                levelMin = Integer.Parse(data.Rows(i).Item("Nbr").ToString)

                Select Case levelDown
                    '内訳単価の行の場合、その内訳明細の経費区分が「07」以降ではない場合、そのNoを階層内訳明細行Noに設定
                    Case CInt(DocumentPrintDef.KousyuLevelNumber.Level6)
                        ' The first level 6 row met below a non-detail row starts a new run with
                        ' its own sums, and each further level 6 row above it is added. Expense
                        ' classes compare as text, so "08" and higher are left out while an empty
                        ' class is counted. Int floors the text value, e.g. "1234.50" gives 1234.
                        If levelUpper <> CInt(DocumentPrintDef.KousyuLevelNumber.Level6) Then
                            ' 工事が内訳明細時の場合
                            If data.Rows(i).Item("KeihiKbn").ToString > "07" Then
                                ' 経費区分が07以降の場合
                                totalKinK1 = 0
                                totalKinZ1 = 0
                            Else
                                totalKinK1 = Int(data.Rows(i).Item("SumKingaku1").ToString)
                                totalKinZ1 = Int(data.Rows(i).Item("SumKingaku2").ToString)
                            End If
                        Else
                            ' 内訳明細単価の場合
                            If data.Rows(i).Item("KeihiKbn").ToString <= "07" Then
                                ' 経費区分が07より前の場合　（個別の内訳明細の場合）
                                totalKinK1 += Int(data.Rows(i).Item("SumKingaku1").ToString)
                                totalKinZ1 += Int(data.Rows(i).Item("SumKingaku2").ToString)
                            End If
                        End If

                    ' Level 9 rows are left untouched, but still become levelUpper, so a heading
                    ' directly above one does not take the run total.
                    Case CInt(DocumentPrintDef.KousyuLevelNumber.Level9)

                    ' A heading directly above a detail run takes that run's totals; the second
                    ' amount is written only when _initData.FirstOrChange is 2.
                    Case Else
                        '工種行の場合
                        If levelUpper = CInt(DocumentPrintDef.KousyuLevelNumber.Level6) Then
                            '内訳明細の金額をセット
                            data.Rows(i).Item("Kingaku1") = totalKinK1
                            data.Rows(i).Item("SumKingaku1") = totalKinK1
                            If CDbl(_initData.FirstOrChange) = 2 Then
                                data.Rows(i).Item("Kingaku2") = totalKinZ1
                                data.Rows(i).Item("SumKingaku2") = totalKinZ1
                            End If
                        Else
                            ''次の階層行が同じKousyuNbr、かつ同じNo内の内訳明細が対象
                            Dim rowfilter As String = "KousyuNbr=" & CStr(levelDown) & " AND " & CStr(levelMin) & " < Nbr"
                            ' Otherwise the heading sums its direct children: rows one level
                            ' deeper whose Nbr lies after its own and before the next row at its
                            ' own level. For example a level 2 row with Nbr 3 and the next level 2
                            ' row at Nbr 10 sums SumKingaku1 of level 3 rows with Nbr 4 to 9.
                            Dim drs_sort2() As DataRow = _
                            data.Select(rowfilter, "Nbr")

                            If drs_sort2.Count > 0 Then
                                levelMax = CInt(drs_sort2(0).Item("Nbr").ToString)
                            Else
                                ' When no later row has the same level, the bound is one past
                                ' the row count. This covers the rest of the table only while Nbr
                                ' values do not exceed the count.
                                levelMax = data.Rows.Count + 1
                            End If
                            Dim middleKingaku As String = "KousyuNbr = " & CStr(levelDown + 1) _
                                & " and " & CStr(levelMin) & " < Nbr" _
                            & " and Nbr < " & CStr(levelMax)

                            ' Compute returns DBNull when no row matches the filter, and that
                            ' value is stored in both columns.
                            sumKingakuResult = data.Compute("Sum(SumKingaku1)", middleKingaku)
                            data.Rows(i).Item("Kingaku1") = sumKingakuResult
                            data.Rows(i).Item("SumKingaku1") = sumKingakuResult
                            If CDbl(_initData.FirstOrChange) = 2 Then
                                sumKingakuResult2 = data.Compute("Sum(SumKingaku2)", middleKingaku)
                                data.Rows(i).Item("Kingaku2") = sumKingakuResult2
                                data.Rows(i).Item("SumKingaku2") = sumKingakuResult2
                            End If
                        End If
                End Select

                ' This row's level is remembered for the next, higher row.
                levelUpper = levelDown
                ' Console trace only; the table is not changed here.
                System.Console.WriteLine(data.Rows(i).Item("Nbr").ToString & " : min=" & CStr(levelMin) & "middle=" & CStr(levelMax) & "max=" & CStr(levelMax))
                System.Console.WriteLine(" 金額 　=　" & CStr(totalKinZ1))

            Next

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

End Class
End Namespace
