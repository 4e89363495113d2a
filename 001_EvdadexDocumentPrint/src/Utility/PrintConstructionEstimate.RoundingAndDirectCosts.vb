' Rounds the estimate's breakdown amounts and fills the direct construction cost tables for the
' construction estimate print. RecalculationUchiwakeDetailDataRound picks a KousyuNbr level from
' WorkKubun and ChangeTableOfCommon and rounds SumKingaku1 on that level's rows in reportData. It
' then walks the table backwards, rebuilding each row with a smaller KousyuNbr from the totals of
' its direct children. SetChokuKeihiData fills _reportDirectConstructionCosts1, and on a change
' run (FirstOrChange = 2) also _reportDirectConstructionCosts2, through
' SetChokuKeihiFirstOrChange, then overwrites key "00" with the total of the first populated
' KousyuNbr level. ClearCommonTemporaryConstruction zeroes the cost keys of the table style
' selected by ChangeTableOfCommon, and each method logs and rethrows any exception raised inside
' its Try block.
Imports Tortalix.Standard
Imports Tortalix.Standard.CommonFunctions
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Operation
Imports Evdadex.Common
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Common.DocumentPrint

Namespace Utility

    ''' <summary>
    '''　　見積書（工事）メイン処理クラス（CFP005)
    ''' </summary>
    ''' <remarks></remarks>
    Partial Public Class PrintConstructionEstimate
        Implements IDisposable


#Region "変数"

#End Region

#Region "内訳明細データ丸め(RH1018_内訳明細算出_詳細)"

        ''' <summary>
        ''' 内訳明細データ丸め
        ''' </summary>
        ''' <remarks>内訳明細データの丸め処理を行います</remarks>
        Private Sub RecalculationUchiwakeDetailDataRound()

            Dim DetailsTable As String = String.Empty
            Dim comType As String = String.Empty
            DetailsTable = "{0}_DETAILS"

            If _baseParameter.ChangeTableOfCommon = 1 Then
                comType = "KU"
            Else
                comType = "KK"
            End If
            ' The table is "KU_DETAILS" when ChangeTableOfCommon is 1 and "KK_DETAILS" for any
            ' other value, and every read and write below uses that one name.
            DetailsTable = String.Format(DetailsTable, comType)

            '明細データが存在する場合のみ処理を行う
            If Not reportData.Tables(DetailsTable).Rows.Count = 0 Then

                '丸め合計金額算出用（工事価格丸め）
                Dim dtCal As New DataTable("WK_DETAILS")

                ' dtCal is a snapshot of the amounts taken before anything here changes them; the
                ' zero-total branch further down reads original SumKingaku1 values from it by Nbr.
                dtCal = reportData.Tables(DetailsTable).Copy()
                dtCal.TableName = SetTableName(6)

                Dim workKbn As Integer = 0
                Dim kousyu_su As Integer = 0

                Try

                    '【直原価】及び【総合】
                    If _baseParameter.WorkKubun = "3" Then

                        ' workKbn 1 makes every rounding step below call RO, while WorkKubun "2"
                        ' sets 0, which calls TC instead; both are called with -2.
                        workKbn = 1

                        ' In the KU table, a first row whose Himoku1 starts with "直" makes the
                        ' search start at level 3, otherwise at 2; the KK table always starts at
                        ' 3. An empty Himoku1 makes Substring throw.
                        If _baseParameter.ChangeTableOfCommon = 1 Then
                            If reportData.Tables(DetailsTable).Rows(0).Item("Himoku1").ToString.Substring(0, 1) = "直" Then
                                kousyu_su = 3
                            Else
                                kousyu_su = 2
                            End If
                        Else
                            kousyu_su = 3
                        End If

                        '【機械損料】
                    ElseIf _baseParameter.WorkKubun = "2" Then

                        workKbn = 0

                        If _baseParameter.ChangeTableOfCommon = 1 Then
                            ' KU tables take the starting level from KosyuSu, while KK tables
                            ' always start at 1.
                            kousyu_su = _baseParameter.KosyuSu
                        Else
                            kousyu_su = 1
                        End If
                    Else
                        ' Any other WorkKubun leaves the table untouched; leaving from inside the
                        ' Try does not reach the Catch.
                        Exit Sub
                    End If

                    Dim dRows() As DataRow = Nothing
                    Dim kousyu_level As Integer = 0

                    If _baseParameter.ChangeTableOfCommon = 1 Then

                        kousyu_level = kousyu_su

                        ' For the KU table, any row at the Level0 KousyuNbr moves the starting
                        ' level down by one, so a start of 3 becomes 2.
                        dRows = reportData.Tables(DetailsTable).Select("KousyuNbr=" & DocumentPrintDefinition.KousyuLevelNumber.Level0.ToString("d"))
                        'Ａレベルが存在すれば１引いてからレベルチェック
                        If Not IsNull(dRows) AndAlso dRows.Count > 0 Then
                            kousyu_level = (kousyu_level - 1)
                            kousyu_su = (kousyu_su - 1)
                        End If

                    Else
                        kousyu_level = kousyu_su

                    End If

                    ' When the starting level has no rows, the loop below steps down one level at
                    ' a time until a level with rows is found. It stops with a warning once the
                    ' count goes below 0 (KU) or reaches 0 (KK), and dRows stays empty, so the
                    ' rounding block is skipped.
                    dRows = reportData.Tables(DetailsTable).Select("KousyuNbr=" & kousyu_level)


                    While dRows Is Nothing OrElse dRows.Count <= 0
                        kousyu_su = kousyu_su - 1

                        If _baseParameter.ChangeTableOfCommon = 1 Then
                            If kousyu_su < 0 Then
                                MsgBox("工種位置を確認してください。", MsgBoxStyle.Exclamation, "工種位置チェック")
                                Exit While
                            End If
                        Else
                            If kousyu_su = 0 Then
                                MsgBox("工種位置を確認してください。", MsgBoxStyle.Exclamation, "工種位置チェック")
                                Exit While
                            End If
                        End If

                        dRows = reportData.Tables(DetailsTable).Select("KousyuNbr=" & kousyu_su)

                    End While

                    ' These parameters are set before the zero-total loop, so a level lowered
                    ' inside that loop is not reflected in HasuAdjustmentLevel or KosyuSu.
                    kousyu_level = kousyu_su
                    _baseParameter.HasuAdjustmentLevel = kousyu_level
                    If _baseParameter.WorkKubun = 3 Then _baseParameter.KosyuSu = kousyu_level

                    Dim roundedTotal As Decimal = 0  '丸め後の値（Loop制御条件）

                    '１レベル以降
                    If Not dRows Is Nothing AndAlso dRows.Count > 0 Then

                        Dim calcEntity As New ConstructionDetailEntity
                        Dim kingaku1 As Decimal = 0

                        ' roundedTotal is the sum of the rounded amounts at the chosen level, and the
                        ' pass repeats while that sum is zero. A zero sum lowers kousyu_su and
                        ' selects that level's rows until it reaches 0 (ChangeTableOfCommon = 1)
                        ' or 1, and then the loop ends.
                        While roundedTotal = 0

                            For Each wkRow As DataRow In dRows
                                ' A row is rounded only when its amount leaves a positive
                                ' remainder modulo 1000. For example, 12000 stays 12000, while
                                ' 12345 (remainder 345) goes to TC or RO; negative amounts and
                                ' exact multiples of 1000 pass through unchanged.
                                kingaku1 = wkRow("SumKingaku1")

                                '丸め処理
                                If kingaku1 Mod 1000 > 0 Then
                                    If workKbn = 0 Then
                                        kingaku1 = TC(kingaku1, -2)
                                    Else
                                        kingaku1 = RO(kingaku1, -2)
                                    End If
                                End If
                                ' Convert.ToInt64 turns any fraction left in kingaku1 into the
                                ' nearest whole number, with halves going to even. Both Kingaku1
                                ' and SumKingaku1 receive that value, while roundedTotal adds the
                                ' unconverted decimal.
                                calcEntity.CulcKingaku1 = Convert.ToInt64(kingaku1)
                                calcEntity.KeihiKbn = wkRow.Item("KeihiKbn").ToString()
                                '丸め合計金額加算
                                roundedTotal = roundedTotal + kingaku1

                                'reportDataへセット
                                Dim targetrow = reportData.Tables(DetailsTable).Rows.Find(wkRow("Nbr").ToString)

                                ' Rows.Find looks the row up by Nbr through the table's primary
                                ' key, so the table must have one; a row that is not found is
                                ' skipped.
                                If Not targetrow Is Nothing Then
                                    targetrow("Kingaku1") = calcEntity.CulcKingaku1
                                    targetrow("SumKingaku1") = calcEntity.CulcKingaku1
                                End If


                            Next

                            If roundedTotal = 0 Then
                                If _baseParameter.ChangeTableOfCommon = 1 Then
                                    If kousyu_su = 0 Then
                                        Exit While
                                    End If
                                Else
                                    If kousyu_su = 1 Then
                                        Exit While
                                    End If
                                End If

                                ' Rows of the level just processed keep what was written to them,
                                ' and the next pass rounds and writes the next smaller level the
                                ' same way.
                                kousyu_su = (kousyu_su - 1)
                                kousyu_level = kousyu_su
                                dRows = reportData.Tables(DetailsTable).Select("KousyuNbr=" & kousyu_su)
                            End If

                        End While

                        '丸め合計金額が０円？
                        If roundedTotal = 0 Then
                            ' When every level tried summed to zero, the parent totals below are
                            ' not rebuilt.
                            Exit Sub
                        End If

                    End If

                    Console.WriteLine(" 指定した工種の丸め合計金額　= " & roundedTotal)

                    Dim Nbr As Integer = 0  '連番
                    ' EndNbr is the exclusive upper Nbr bound of a row's block, and Rows.Count is
                    ' the fallback when no later row shares the same KousyuNbr.
                    Dim EndNbr As Integer = reportData.Tables(DetailsTable).Rows.Count  '連番（終点）
                    Dim kousyu As Integer = 0  '工種
                    Dim sumKingaku1 As Object = Nothing

                    ' If the rows are stored in Nbr order, walking from last to first means a
                    ' row's children (larger Nbr) already hold their rebuilt totals before the row
                    ' itself is summed, so totals roll upward level by level.
                    For index As Integer = reportData.Tables(DetailsTable).Rows.Count - 1 To 0 Step -1

                        kousyu = reportData.Tables(DetailsTable).Rows(index).Item("KousyuNbr").ToString()
                        Nbr = Integer.Parse(reportData.Tables(DetailsTable).Rows(index).Item("Nbr").ToString())

                        ' Rows with KousyuNbr 6 or 9 are never recalculated.
                        Select Case kousyu
                            '小計の場合
                            Case 6, 9
                                Continue For
                            Case Else

                                '選択された工種より下位工種の場合
                                If kousyu < kousyu_level Then

                                    ' Only rows with a smaller KousyuNbr than the level used are
                                    ' rebuilt, and each block ends at the next row with the same
                                    ' KousyuNbr. For example, with level-1 rows at Nbr 1 and 4 and
                                    ' level-2 rows at Nbr 2 and 3, row 1 gets EndNbr 4 and sums
                                    ' rows 2 and 3.
                                    Dim dRow() As DataRow = reportData.Tables(DetailsTable).Select("KousyuNbr=" _
                                    & kousyu & " AND " & Nbr & " < Nbr", "Nbr")

                                    If dRow.Count > 0 Then
                                        EndNbr = Integer.Parse(dRow(0).Item("Nbr").ToString())
                                    Else
                                        EndNbr = reportData.Tables(DetailsTable).Rows.Count
                                    End If

                                    Dim kousyu_nbr As Integer = kousyu + 1
                                    Dim targetStr As String = "KousyuNbr = " & kousyu_nbr & " and " & Nbr & " < Nbr and Nbr < " & EndNbr
                                    ' Only direct children (KousyuNbr one greater) inside the
                                    ' block are summed; Compute returns DBNull when none match,
                                    ' and that becomes 0.
                                    sumKingaku1 = reportData.Tables(DetailsTable).Compute("Sum(SumKingaku1)", targetStr)

                                    If IsNull(sumKingaku1) Then
                                        sumKingaku1 = 0
                                    End If

                                    If kousyu = kousyu_level Then
                                        reportData.Tables(DetailsTable).Rows(index).Item("Kingaku1") = sumKingaku1
                                        reportData.Tables(DetailsTable).Rows(index).Item("SumKingaku1") = sumKingaku1
                                        '明細計が０円の場合、明細が存在する工事価計金額を参照し丸める
                                    ElseIf sumKingaku1 = 0 Then

                                        ' When the children total zero, the row's original
                                        ' SumKingaku1 is taken from dtCal and, if it is not zero,
                                        ' passed to TC or RO without the modulo-1000 test. Only
                                        ' SumKingaku1 is replaced and Kingaku1 keeps its value; a
                                        ' zero original leaves both as they are.
                                        Dim targetRow() As DataRow = dtCal.Select("Nbr = " & reportData.Tables(DetailsTable).Rows(index).Item("Nbr").ToString())

                                        Dim KingakuSum As Decimal = 0

                                        For Each row As DataRow In targetRow


                                            KingakuSum = row("SumKingaku1").ToString()

                                            If KingakuSum <> 0 Then
                                                If workKbn = 0 Then
                                                    reportData.Tables(DetailsTable).Rows(index).Item("SumKingaku1") = TC(KingakuSum, -2)
                                                Else
                                                    reportData.Tables(DetailsTable).Rows(index).Item("SumKingaku1") = RO(KingakuSum, -2)
                                                End If
                                            End If

                                        Next

                                    Else
                                        ' Otherwise both amounts are set to the children's total.
                                        reportData.Tables(DetailsTable).Rows(index).Item("Kingaku1") = sumKingaku1
                                        reportData.Tables(DetailsTable).Rows(index).Item("SumKingaku1") = sumKingaku1
                                    End If
                                End If

                        End Select

                    Next

                    '丸め後の１レベル合計金額
                    Dim sumOneLevelKingaku1 As Object = Nothing
                    ' This level total is only written to the console and is not stored.
                    sumOneLevelKingaku1 = reportData.Tables(DetailsTable).Compute("Sum(SumKingaku1)", "KousyuNbr = " & kousyu_level)

                    Console.WriteLine(" 丸め後の１レベル合計金額　= " & sumOneLevelKingaku1)

                Catch ex As Exception
                    Logger.WriteError(ex)
                    Throw
                End Try

            End If

        End Sub

#End Region


#Region "工種関連項目・金額クリア（流用にて全項目表示対応）"
        ''' <summary>
        ''' Zeroes the cost entries chosen by ChangeTableOfCommon: 1 clears the two hashtables, 2
        ''' clears the Dic3 tables for each _himokuList.n entry, and any other value changes
        ''' nothing. Hashtable assignment adds a missing key, so afterwards every listed key exists
        ''' with 0.
        ''' </summary>
        Private Sub ClearCommonTemporaryConstruction(ByRef directConstructionCosts As Hashtable _
                                                        , ByRef commonTemporaryConstruction As Dic3(Of String, String, Decimal) _
                                                        , ByRef reportDirectConstructionCosts As Hashtable _
                                                        , ByRef reportCommonTemporaryConstruction As Dic3(Of String, String, Decimal))
            Try
                If _baseParameter.ChangeTableOfCommon = 1 Then
                    '納品先情報に設定されている経費項目分クリアを行う
                    For Each strcd As String In _calckeihiList.CalcKeihi.Keys
                        ' Keys here carry a "D" prefix on each CalcKeihi code, whereas
                        ' reportDirectConstructionCosts uses the Keihi codes as they are.
                        directConstructionCosts("D" & strcd) = 0
                    Next
                    For Each strcd As String In _keihiList.Keihi.Keys
                        reportDirectConstructionCosts(strcd) = 0
                    Next
                    ' The 16 keys from ChangeStrings(0..15, 2) are also zeroed;
                    ' SetChokuKeihiFirstOrChange builds its keys the same way for indexes 1 to 15.
                    For index As Integer = 0 To 15
                        Dim wkKey As String = CommonDocumentPrint.ChangeStrings(index, 2)
                        reportDirectConstructionCosts(wkKey) = 0
                    Next

                End If
                If _baseParameter.ChangeTableOfCommon = 2 Then
                    ' For every _himokuList.n key, each CalcKeihi code plus "00" is zeroed here,
                    ' while the report table below gets the Keihi codes plus "00".
                    For Each himoku As KeyValuePair(Of String, String) In _himokuList.n
                        For Each strcd As String In _calckeihiList.CalcKeihi.Keys
                            commonTemporaryConstruction(himoku.Key, strcd) = 0
                        Next
                        commonTemporaryConstruction(himoku.Key, "00") = 0
                    Next
                    For Each himoku As KeyValuePair(Of String, String) In _himokuList.n
                        For Each strcd As String In _keihiList.Keihi.Keys
                            reportCommonTemporaryConstruction(himoku.Key, strcd) = 0
                        Next
                        reportCommonTemporaryConstruction(himoku.Key, "00") = 0
                    Next
                    ' The report table's "E" and "F" rows each get 16 keys zeroed, from
                    ' ChangeStrings of 20 to 35 and of 40 to 55.
                    For index As Integer = 20 To 35
                        Dim wkKey As String = CommonDocumentPrint.ChangeStrings(index, 2)
                        reportCommonTemporaryConstruction("E", wkKey) = 0
                    Next
                    For index As Integer = 40 To 55
                        Dim wkKey As String = CommonDocumentPrint.ChangeStrings(index, 2)
                        reportCommonTemporaryConstruction("F", wkKey) = 0
                    Next
                End If
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
        End Sub
#End Region

#Region "直費設定（流用にて全項目表示対応）"
        ''' <summary>
        ''' Fills the direct cost tables from GetDetailData rows, then sets key "00" from data's
        ''' SumKingaku1 and SumKingaku2 columns. Because "00" is assigned here rather than added to,
        ''' whatever SetChokuKeihiFirstOrChange added to "00" is replaced.
        ''' </summary>
        Private Sub SetChokuKeihiData(ByVal data As DataTable)
            Try
                SetChokuKeihiFirstOrChange(1)
                If _baseParameter.FirstOrChange = 2 Then
                    SetChokuKeihiFirstOrChange(2)
                End If

                '丸め合計金額（初回）を取得
                '工種計の工事価格を取得する
                Dim targetKousyuNbr As Integer = 0
                Dim wRows() As DataRow
                Dim wFilter As String

                ' Finds the smallest KousyuNbr from 0 to 5 that has rows. If none does, the loop
                ' variable ends at 6 and is reset to 0, and the Compute call for level 0 then
                ' returns DBNull.
                For targetKousyuNbr = 0 To 5
                    wFilter = String.Format("{0}={1}", "KousyuNbr", targetKousyuNbr.ToString)
                    wRows = data.Select(wFilter)
                    If Not IsNull(wRows) AndAlso wRows.Count > 0 Then
                        Exit For
                    End If
                Next
                If targetKousyuNbr > 5 Then targetKousyuNbr = 0

                Dim SumKingaku1 As Object = Nothing
                Dim SumKingaku2 As Object = Nothing
                Dim filter As String

                filter = "KousyuNbr = " & targetKousyuNbr.ToString

                SumKingaku1 = data.Compute("Sum(SumKingaku1)", filter)
                ' DBNull means no rows at that level. In that case costs1 "00" becomes 0, the
                ' progress screen is closed, a warning is shown, and the method returns without
                ' setting costs2 "00".
                If SumKingaku1 Is DBNull.Value Then
                    _reportDirectConstructionCosts1("00") = 0
                    ProgressScreen.Close()
                    Dim msg As String = "直接工事費に最低１つ以上の工種を作成してください。" & vbCrLf &
                                        "工種が１つもない場合、工事価格が０円で作成されます。"
                    MessageBox.Show(msg, "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                Else
                    _reportDirectConstructionCosts1("00") = SumKingaku1
                End If

                SumKingaku2 = data.Compute("Sum(SumKingaku2)", filter)
                ' A DBNull total here becomes 0 as well, but without a warning.
                If SumKingaku2 Is DBNull.Value Then
                    _reportDirectConstructionCosts2("00") = 0
                Else
                    _reportDirectConstructionCosts2("00") = SumKingaku2
                End If

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try

        End Sub


        ''' <summary>
        ''' Accumulates one set of direct costs: kbn 1 reads the kingaku column into
        ''' _reportDirectConstructionCosts1, and any other kbn reads kingaku2 into
        ''' _reportDirectConstructionCosts2. Key "00" grows with +=, so it builds on whatever it
        ''' already held.
        ''' </summary>
        Private Sub SetChokuKeihiFirstOrChange(ByVal kbn As Integer)
            Try
                Dim TitleData As DataTable = Nothing
                Dim DetailData As DataTable = Nothing
                ' The title and detail tables are loaded through the "local" operator and kept
                ' after it is disposed; they are only passed on to SumConstructionBreakdownDirect.
                Using dataOperator = New DocumentPrintDataOperator("local")
                    TitleData = GetBreakdownTitleData(dataOperator)
                    DetailData = GetBreakdownDetailData(dataOperator)
                End Using
                Dim kbn1 As Integer = 1 '機械損料・共通
                Dim kbn2 As String = CommonDocumentPrint.ChangeStrings(_baseParameter.WorkKubun, 2)

                ' By default, rows with kousyu_nbr 1 feed "00", and Function_TP gets the WorkKubun
                ' code from ChangeStrings. With HasuAdjustment on and TankaHiritsu exactly 1, Aspc
                ' switches to kousyu_nbr 3 with code "13", and Sanshutsu to kousyu_nbr 2 with code
                ' "12".
                If _baseParameter.HasuAdjustment = True AndAlso _baseParameter.TankaHiritsu = 1 Then
                    If _initData.WorkKubun = EstimateDivisions.Aspc.ToString("D") Then
                        kbn2 = "13"
                        kbn1 = 3
                    ElseIf _initData.WorkKubun = EstimateDivisions.Sanshutsu.ToString("D") Then
                        kbn2 = "12"
                        kbn1 = 2
                    End If
                End If

                ' Rows at the selected kousyu_nbr add their Function_TP result to "00", rows at
                ' kousyu_nbr 6 go to CalcReportDirectExpensesCosts by keihi_kbn, and all other
                ' rows are ignored. CInt throws on an empty or non-numeric kousyu_nbr.
                For Each row As DataRow In GetDetailData().Rows
                    '工事区分一致
                    If CInt(row.Item("kousyu_nbr").ToString) = kbn1 Then
                        '工事区分一致
                        If kbn = 1 Then
                            _reportDirectConstructionCosts1("00") += Function_TP(kbn2, (Parse.ToDouble(row.Item("kingaku"), False)))
                        Else
                            _reportDirectConstructionCosts2("00") += Function_TP(kbn2, (Parse.ToDouble(row.Item("kingaku2"), False)))
                        End If
                    ElseIf CInt(row.Item("kousyu_nbr").ToString) = 6 Then

                        Dim keihiKbn As String = row.Item("keihi_kbn").ToString
                        Dim syubetsuNbr As String = Parse.ToString(row.Item("syubetsu_nbr"), False).Trim
                        Dim suryo1 As Double = 0
                        Dim suryo2 As Double = 0
                        Dim kingaku As Double = Parse.ToDouble(row.Item("kingaku"), False)
                        Dim kingaku2 As Double = Parse.ToDouble(row.Item("kingaku2"), False)
                        '※日付分割
                        If kbn = 1 Then
                            CommonDocumentPrint.CalcReportDirectExpensesCosts(_reportDirectConstructionCosts1, keihiKbn, kingaku)
                        Else
                            CommonDocumentPrint.CalcReportDirectExpensesCosts(_reportDirectConstructionCosts2, keihiKbn, kingaku2)
                        End If

                        ' Substring needs a non-empty keihi_kbn and syubetsu_nbr, and an empty
                        ' value throws. Only keihi codes starting with "1" whose syubetsu code
                        ' MatchingValues matches against "U" and "T" reach
                        ' SumConstructionBreakdownDirect.
                        If keihiKbn.Substring(0, 1) = "1" Then
                            If MatchingValues(syubetsuNbr.Substring(0, 1), "U", "T") Then
                                Dim untin As String = syubetsuNbr
                                '   ※運賃台数の場合、台数は無視
                                Dim taiwa_kumiawase As String = Parse.ToString(row.Item("taiwa_kumiawase"), False).Trim
                                ' With tani_code "C1" both quantities are divided by 100, so 100
                                ' becomes 1 and 50 becomes 0.5; other units pass through as
                                ' stored.
                                If row.Item("tani_code").ToString = "C1" Then     ''100%の場合は１に変換
                                    suryo1 = Parse.ToDouble(row.Item("suryo1") / 100, False)
                                    suryo2 = Parse.ToDouble(row.Item("suryo2") / 100, False)
                                Else
                                    suryo1 = Parse.ToDouble(row.Item("suryo1"), False)
                                    suryo2 = Parse.ToDouble(row.Item("suryo2"), False)
                                End If
                                '※日付分割
                                If kbn = 1 Then
                                    ' kbn is passed on too, together with the title and detail
                                    ' tables loaded at the start.
                                    CommonDocumentPrint.SumConstructionBreakdownDirect(kbn, _reportDirectConstructionCosts1, untin, taiwa_kumiawase, suryo1, suryo2, TitleData, DetailData)
                                Else
                                    CommonDocumentPrint.SumConstructionBreakdownDirect(kbn, _reportDirectConstructionCosts2, untin, taiwa_kumiawase, suryo1, suryo2, TitleData, DetailData)
                                End If
                            End If
                        End If
                    End If
                Next
                ' Keys from ChangeStrings(1..15, 2) are finished once all rows have been added,
                ' and "00" is not part of this step. For land improvement with HasuAdjustment on
                ' and TankaHiritsu 1, each key goes through LandMarume with WorkKubun.
                If _baseParameter.WorkKubun = DocumentPrintDefinition.WorkKbn.LandImprovement.ToString("D") AndAlso _baseParameter.HasuAdjustment = True AndAlso _baseParameter.TankaHiritsu = 1 Then
                    Dim wkKey As String = String.Empty
                    For i As Integer = 1 To 15
                        wkKey = CommonDocumentPrint.ChangeStrings(i, 2)
                        If kbn = 1 Then
                            '※日付分割
                            _reportDirectConstructionCosts1(wkKey) = CommonDocumentPrint.LandMarume(_baseParameter.WorkKubun, _reportDirectConstructionCosts1(wkKey))
                        Else
                            '※日付分割
                            _reportDirectConstructionCosts2(wkKey) = CommonDocumentPrint.LandMarume(_baseParameter.WorkKubun, _reportDirectConstructionCosts2(wkKey))
                        End If
                    Next
                Else
                    ' Otherwise each amount is multiplied by TankaHiritsu, and Int drops the
                    ' fraction toward negative infinity. For example, 12345 at 0.95 gives
                    ' 11727.75, stored as 11727; with a ratio of 1, only existing fractions are
                    ' cut.
                    Dim wkKey As String = String.Empty
                    For i As Integer = 1 To 15
                        wkKey = CommonDocumentPrint.ChangeStrings(i, 2)
                        If kbn = 1 Then
                            '※日付分割
                            _reportDirectConstructionCosts1(wkKey) = Int(_reportDirectConstructionCosts1(wkKey) * _baseParameter.TankaHiritsu)
                        Else
                            '※日付分割
                            _reportDirectConstructionCosts2(wkKey) = Int(_reportDirectConstructionCosts2(wkKey) * _baseParameter.TankaHiritsu)
                        End If
                    Next
                End If
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
        End Sub
#End Region

    End Class

End Namespace
