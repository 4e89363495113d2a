' Builds the breakdown-details table for this form's printout: a fixed column schema, one row per
' source line, heading amounts rolled up from the detail rows beneath them, a closing total row, a
' footer table and per-expense-class totals. Rows with KousyuNbr 6 are detail lines carrying
' quantities, unit prices and an expense class. KousyuNbr 9 is the total row. Other numbers are
' heading levels, with KousyuNbr + 1 one level below. SetUchiwakeDataColumn must define the
' columns before any row is added, and the rollup walks rows by position, so they must be in Nbr
' order. Every method logs an exception and rethrows it.
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Data
Imports Tortalix.Standard
Imports Tortalix.Standard.Controls.Printing
Imports Tortalix.Standard.Utilities
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.Definition.DocumentPrintDefinition

Namespace Forms
Partial Public Class C0270Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "内訳内容"

    ''' <summary>
    ''' Rebuilds data from uchiwakeData, then fills heading amounts from the bottom up. Detail rows
    ''' get their unit prices and amounts from CalcHoseiKingaku_Direct, using a rounding flag taken
    ''' from the breakdown title rows. The rollup loop reads rows by index from last to first, so
    ''' rows must have been added in ascending Nbr order.
    ''' </summary>
    Private Sub RecalculationUchiwakeDetailData(ByRef data As DataTable,
                                                      uchiwakeData As DataTable)
        ' nextKousyuNbr starts at 0, so the first row visited (the last row) is handled as if a
        ' heading followed it.
        Dim nextKousyuNbr As Integer, rowKousyuNbr As Integer = 0
        Dim nbr As Integer = 0

        Dim sumKingaku2 As Object
        Dim sumKingaku1 As Object

        Try
            Dim dresult As DataTable = Nothing
            ' dresult supplies the title rows searched below by common_code and taiwa_kumiawase
            ' for their marume_code.
            Using operators As New DocumentPrintDataOperator("local")
                '内訳変換データを取得する
                dresult = GetBreakdownTitleData(operators)
                '直接工事費の内訳明細データを取得して
                GetBreakdownDetailData(operators)

            End Using

            For Each dr As DataRow In uchiwakeData.Rows
                Dim uchiwakeEntity As New Evdadex.DocumentPrint.Entities.ConstructionDetailEntity
                ' EditUchiwakeDetailData fills every field first. For detail rows, the unit prices
                ' and amounts it sets are then replaced by the recalculated values below.
                EditUchiwakeDetailData(dr, uchiwakeEntity)

                If CInt(dr("kousyu_nbr").ToString()) = 6 Then
                    Dim rytujyogiFlag As Boolean = False
                    Dim keijyoritsu As New List(Of Decimal)
                    Dim keijyoritsuEntity As String = dr("keijyo_ritsu").ToString()
                    '金額
                    Dim kingaku As New List(Of Decimal)
                    Dim tanka As New List(Of String)
                    Dim lsSyubetsuNbr As String = Parse.ToString(dr("syubetsu_nbr"), False).Trim()
                    '計算単価区分を取得する
                    Dim sUnitCodeCal As Common.UserCommonCodeDataTypes = Nothing

                    ' Only type codes starting with U or T can turn on the three-place rounding.
                    ' syubetsu_nbr needs at least one character here or Substring throws. Both
                    ' standard material unit price types, sorted or unsorted, leave the flag
                    ' False.
                    If (CommonFunctions.MatchingValues(lsSyubetsuNbr.Substring(0, 1), {"U", "T"})) Then
                        sUnitCodeCal = Common.Utilities.GetUserUnitPriceType(Parse.ToString(_initData.WorkKubun, False), Parse.ToString(_initData.ConstructionNumber, False), lsSyubetsuNbr)
                        If sUnitCodeCal <> Common.UserCommonCodeDataTypes.StandartUnitPriceMaterialPriceSort AndAlso
                           sUnitCodeCal <> Common.UserCommonCodeDataTypes.StandartUnitPriceMaterialPriceUnSort Then
                            Dim taiwa_kumiawase As String = Parse.ToString(dr("taiwa_kumiawase"), False).Trim()
                            Dim strExpression As String
                            strExpression = String.Format("{0} = '{1}' And {2} = '{3}'",
                                                          "common_code", lsSyubetsuNbr, "taiwa_kumiawase", taiwa_kumiawase)
                            Dim foundRows() As DataRow
                            ' Only the first matching title row decides. With no match the flag
                            ' stays False.
                            foundRows = dresult.Select(strExpression)
                            '１５：マニラ艤装の場合は、単価を３位で四捨五入を行う
                            If Not CommonFunctions.IsNull(foundRows) AndAlso foundRows.Count > 0 AndAlso foundRows(0)("marume_code").ToString() = "3" Then
                                rytujyogiFlag = True
                            End If
                        End If
                    End If

                    ' CalcHoseiKingaku_Direct fills both lists, index 0 for the first amount and
                    ' index 1 for the second, so each must hold at least two entries when it
                    ' returns.
                    CalcHoseiKingaku_Direct(dr, kingaku, tanka, rytujyogiFlag)
                    'Ｎ単価を設定する
                    uchiwakeEntity.Tanka1 = tanka(0)
                    uchiwakeEntity.Tanka2 = tanka(1)
                    uchiwakeEntity.Kingaku1 = CType(kingaku(0), String)
                    uchiwakeEntity.Kingaku2 = CType(kingaku(1), String)
                    uchiwakeEntity.KeihiKbn = dr("keihi_kbn").ToString
                End If
                SetUchiwakeDetailData(uchiwakeEntity, data)
            Next

            '直接工事費の集計を行う
            Dim iItemDetailCnt As Integer = data.Rows.Count

            Dim sukin1 As Long = 0
            Dim sukin2 As Long = 0
            ' Walking upward lets each heading see totals already gathered from the rows below it.
            ' Trace: Nbr 1 is a heading, Nbr 2 is detail class "01" with 100, Nbr 3 is detail "08"
            ' with 50, and Nbr 4 is detail "02" with 30. Nbr 4 starts sukin1 at 30. Nbr 3 is
            ' skipped because "08" > "07". Nbr 2 adds 100. Nbr 1 sees a detail row next, so it
            ' receives 130.
            For iLoop As Integer = data.Rows.Count - 1 To 0 Step -1
                ' The text is converted implicitly to Integer when stored in rowKousyuNbr.
                rowKousyuNbr = data.Rows(iLoop)("KousyuNbr").ToString
                nbr = Integer.Parse(data.Rows(iLoop)("Nbr").ToString)
                Dim strExpressions As String = String.Empty

                Select Case rowKousyuNbr
                    Case 6
                        strExpressions = CommonDocumentPrint.JudgeExpensesCode(data.Rows(iLoop)("KeihiKbn").ToString)
                        If String.IsNullOrEmpty(strExpressions) Then
                            Console.WriteLine("経費区分変換エラー :" & data.Rows(iLoop)("KeihiKbn").ToString)
                            ' The row adds nothing; at the start of a block it restarts both
                            ' totals at 0. nextKousyuNbr is still set to 6 below.
                            If nextKousyuNbr < 6 Then
                                sukin1 = 0
                                sukin2 = 0
                            End If
                            Exit Select
                        End If

                        ' nextKousyuNbr holds the KousyuNbr of the row visited just before, which is
                        ' the next row in Nbr order. A value below 6 means this is the last detail
                        ' row of its block, so the totals restart. Otherwise the totals keep
                        ' adding.
                        If nextKousyuNbr < 6 Then
                            ' This is a text comparison of two-digit class codes, so codes from
                            ' "08" up stay out of the totals. A block whose last row has such a
                            ' code starts at 0.
                            If strExpressions > "07" Then
                                sukin1 = 0
                                sukin2 = 0
                            Else
                                ' Int floors the amount before it enters the Long total. For
                                ' example, 12.7 becomes 12.
                                sukin1 = CType(Int(data.Rows(iLoop)("SumKingaku1").ToString), Long)
                                sukin2 = CType(Int(data.Rows(iLoop)("SumKingaku2").ToString), Long)
                            End If
                        Else
                            If strExpressions > "07" Then
                            Else
                                sukin1 = sukin1 + Int(data.Rows(iLoop)("SumKingaku1").ToString)
                                sukin2 = sukin2 + Int(data.Rows(iLoop)("SumKingaku2").ToString)
                            End If
                        End If

                    ' The total row is left unchanged, but nextKousyuNbr becomes 9. A detail row
                    ' directly above it therefore adds to the running totals instead of restarting
                    ' them.
                    Case 9
                        '直接工事費の場合は無視
                    Case Else
                        ' A heading followed directly by a detail row takes the running totals,
                        ' which cover the detail rows from here down to the next heading.
                        If nextKousyuNbr = 6 Then
                            data.Rows(iLoop)("Kingaku1") = sukin1
                            data.Rows(iLoop)("SumKingaku1") = sukin1
                            data.Rows(iLoop)("Kingaku2") = sukin2
                            data.Rows(iLoop)("SumKingaku2") = sukin2
                        Else
                            Dim frows As DataRow()
                            ' Finds the next heading of the same level after this one. Its Nbr is
                            ' the exclusive end of this heading's range.
                            frows = data.Select("KousyuNbr=" & rowKousyuNbr & " AND " & nbr & " < Nbr", "Nbr")
                            If frows.Count > 0 Then
                                iItemDetailCnt = frows(0)("Nbr").ToString
                            Else
                                ' When no later row shares this level, one past the row count is
                                ' used as the upper bound.
                                iItemDetailCnt = data.Rows.Count + 1
                            End If

                            Dim DottedRange As String = ""
                            ' Sums only rows exactly one level below, inside the range. For
                            ' example, a level-2 heading at Nbr 3 whose next level-2 heading is at
                            ' Nbr 10 takes the level-3 rows with Nbr 4 to 9. Those child headings
                            ' were already filled because the walk runs upward. If no row matches,
                            ' Compute returns DBNull, and that value is stored.
                            DottedRange = "KousyuNbr = " & (rowKousyuNbr + 1).ToString() & " and " & nbr.ToString() & " < Nbr and Nbr < " & iItemDetailCnt.ToString()

                            ' Both amount columns are recomputed, whatever the value of
                            ' FirstOrChange.
                            Select Case CDbl(_workExpensesBasic.FirstOrChange)
                                Case 1
                                    sumKingaku1 = data.Compute("Sum(SumKingaku1)", DottedRange)
                                    data.Rows(iLoop)("Kingaku1") = sumKingaku1
                                    data.Rows(iLoop)("SumKingaku1") = sumKingaku1

                                    sumKingaku2 = data.Compute("Sum(SumKingaku2)", DottedRange)
                                    data.Rows(iLoop)("Kingaku2") = sumKingaku2
                                    data.Rows(iLoop)("SumKingaku2") = sumKingaku2

                                Case Else
                                    sumKingaku1 = data.Compute("Sum(SumKingaku1)", DottedRange)
                                    data.Rows(iLoop)("Kingaku1") = sumKingaku1
                                    data.Rows(iLoop)("SumKingaku1") = sumKingaku1

                                    sumKingaku2 = data.Compute("Sum(SumKingaku2)", DottedRange)
                                    data.Rows(iLoop)("Kingaku2") = sumKingaku2
                                    data.Rows(iLoop)("SumKingaku2") = sumKingaku2
                            End Select
                        End If

                End Select
                ' This assignment runs after every case, including the conversion-error exit, so
                ' the row above always learns which level follows it.
                nextKousyuNbr = rowKousyuNbr
            Next

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Defines the print table schema. Nbr is the primary key, so adding two rows with the same Nbr
    ''' throws. The Kingaku columns are text for printing. SumKingaku1 and SumKingaku2 are Decimal
    ''' because DataTable.Compute cannot Sum a String column.
    ''' </summary>
    Private Sub SetUchiwakeDataColumn(ByRef data As DataTable)
        Try
            data.Columns.Add("Indent", GetType(String))   '2012/10/03 追加
            Dim colNbr As DataColumn = data.Columns.Add("Nbr", GetType(Integer))
            data.Columns.Add("KousyuNbr", GetType(Integer))
            data.Columns.Add("Himoku1", GetType(String))
            data.Columns.Add("Himoku2", GetType(String))
            data.Columns.Add("Himoku3", GetType(String))
            data.Columns.Add("Tani", GetType(String))
            data.Columns.Add("Volume1", GetType(String))
            data.Columns.Add("Tanka1", GetType(String))
            data.Columns.Add("Kingaku1", GetType(String))
            data.Columns.Add("Volume2", GetType(String))
            data.Columns.Add("Tanka2", GetType(String))
            data.Columns.Add("Kingaku2", GetType(String))
            data.Columns.Add("SumKingaku1", GetType(Decimal)) '2012/05/30 追加
            data.Columns.Add("SumKingaku2", GetType(Decimal)) '2012/05/30 追加
            data.Columns.Add("KeihiKbn", GetType(String))
            data.Columns.Add("Tekiyo1", GetType(String))
            data.Columns.Add("Tekiyo2", GetType(String))
            data.Columns.Add("Tekiyo3", GetType(String))
            data.Columns.Add("KeijyoRitsu", GetType(String))
            data.Columns.Add("SyubetsuNbr", GetType(String))
            data.PrimaryKey = {colNbr}

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Loads the direct construction cost detail rows for _initData. The Using block disposes the
    ''' operator, also when an exception is rethrown.
    ''' </summary>
    Private Function GetDetailData() As DataTable
        Dim result As DataTable = Nothing
        Using operators As New DocumentPrintDataOperator(DatabaseConnectionName)
            Try
                '直接工事費の内訳明細データを取得して
                result = operators.GetDetailData(_initData)
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Using
        Return result
    End Function

    ''' <summary>
    ''' 内訳書－機器表取得
    ''' </summary>
    Private Function GetUserPriceData() As DataTable
        ' Loads this document's equipment table for _initData through the same kind of short-lived
        ' operator.
        Dim result As DataTable = Nothing
        Using operators As New DocumentPrintDataOperator(DatabaseConnectionName)
            Try
                result = operators.GetUserPriceData(_initData)
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Using
        Return result
    End Function

    ''' <summary>
    ''' Loads the rows for comm_code and _initData and returns them as received.
    ''' </summary>
    Private Function GetUserPriceKeihiKbn(ByVal comm_code As String) As DataTable
        Dim result As DataTable = Nothing
        Dim keihi_kbn As String = String.Empty
        Using operators As New DocumentPrintDataOperator(DatabaseConnectionName)
            Try
                result = operators.GetUserPriceKeihiKbn(_initData, comm_code)
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Using
        Return result
    End Function

    '内訳書の単価、数量、金額の処理
    Private Sub EditUchiwakeDetailData(ByVal row As DataRow, ByRef ent As Evdadex.DocumentPrint.Entities.ConstructionDetailEntity)
        ' Copies one source row into ent. Detail rows (kousyu_nbr 6) carry the name, spec, unit,
        ' both quantities, one unit price for both periods, and the expense class. Heading rows
        ' keep only their names and the two amounts, with the other fields blank. For detail rows,
        ' keijyo_ritsu must parse as Decimal.
        Try
            ' The text is compared with 6 numerically through implicit conversion.
            If row("kousyu_nbr").ToString() = 6 Then
                ent.Indent = row("kousyu_nbr").ToString()
                ent.Nbr = CType(row("nbr").ToString(), Integer)               '行番号
                ent.KousyuNbr = CType(row("kousyu_nbr").ToString(), Integer)  '工種番号 1~6
                ent.Himoku1 = row("meisyo").ToString()                        '名称
                ent.Himoku2 = row("kikaku").ToString()                        '規格
                ent.Himoku3 = row("tekiyo1").ToString()                    '摘要 
                ent.Tani = row("tani_name").ToString()
                ent.KeihiKbn = row("keihi_kbn").ToString()

                Dim tanka As Decimal = 0.0
                ' The four branches reduce to one rule: use tanka unless it is 0 and tanka2 is
                ' not. For example, tanka 0 with tanka2 1500 gives 1500, and tanka 1200 with
                ' tanka2 1500 gives 1200. When both are 0 the price is 0.
                If row("tanka") = 0 And row("tanka2") = 0 Then
                    tanka = CType(row("tanka"), Decimal)
                ElseIf row("tanka") = 0 And row("tanka2") <> 0 Then
                    tanka = CType(row("tanka2"), Decimal)
                ElseIf row("tanka") <> 0 And row("tanka2") = 0 Then
                    tanka = CType(row("tanka"), Decimal)
                ElseIf row("tanka") <> 0 And row("tanka2") <> 0 Then
                    tanka = CType(row("tanka"), Decimal)
                End If

                ent.Volume1 = row("suryo1").ToString()                        '数量
                ent.Tanka1 = CStr(tanka)              '単価
                ent.Kingaku1 = row("kingaku").ToString()              '金額
                ent.Volume2 = row("suryo2").ToString()                        '数量
                ent.Tanka2 = CStr(tanka)              '単価
                ent.Kingaku2 = row("kingaku2").ToString()              '金額
                ent.Tekiyo1 = ""  '摘要 
                ent.Tekiyo2 = row("shinki_kosyu_flg").ToString()   '摘要 
                ent.Tekiyo3 = ""   '摘要 
                ent.KeijyoRitsu = CDec(row("keijyo_ritsu").ToString())
                ent.SyubetsuNbr = row("syubetsu_nbr").ToString()

            Else
                ent.Indent = row("kousyu_nbr").ToString()
                ent.Nbr = CType(row("nbr").ToString(), Integer)               '行番号
                ent.KousyuNbr = CType(row("kousyu_nbr").ToString(), Integer)  '工種番号 1~6
                ent.Himoku1 = row("meisyo").ToString()    '名称
                ' Only order organ "01" gets the replaced label on heading rows. Other organs keep
                ' the name as stored.
                If _workExpensesBasic.OrderOrgan = "01" Then
                    ent.Himoku1 = Replace(ent.Himoku1, "一括計上価格", "業務委託料")
                End If
                ent.Himoku2 = row("kikaku").ToString()    '規格
                ent.Himoku3 = row("tekiyo1").ToString()                    '摘要 
                ent.Volume1 = ""                        '数量
                ent.Tani = ""
                ent.Tanka1 = ""
                ent.Kingaku1 = row("kingaku").ToString()              '金額
                ent.Volume2 = ""                        '数量
                ent.Tanka2 = ""                  '単価
                ent.Kingaku2 = row("kingaku2").ToString()              '金額

                ent.KeihiKbn = ""
                ent.Tekiyo1 = ""  '摘要 
                ent.Tekiyo2 = ""   '摘要 
                ent.Tekiyo3 = ""   '摘要 
                ent.KeijyoRitsu = 0
                ent.SyubetsuNbr = ""  '種別番号
            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub
    Private Sub SetUchiwakeDetailData(ent As Evdadex.DocumentPrint.Entities.ConstructionDetailEntity,
                                          ByRef data As DataTable)
        ' Adds ent as a new row of data. An empty Kingaku prints as "0" and sums as 0. Any other
        ' text must parse as Decimal or the conversion throws. Because Nbr is the primary key, a
        ' repeated Nbr makes Rows.Add throw.
        Dim dr As DataRow = data.NewRow()
        Try
            dr("Indent") = ent.Indent

            dr("Nbr") = ent.Nbr
            dr("KousyuNbr") = ent.KousyuNbr
            dr("Himoku1") = ent.Himoku1
            dr("Himoku2") = ent.Himoku2
            dr("Himoku3") = ent.Himoku3
            dr("Volume1") = ent.Volume1
            dr("Tani") = ent.Tani

            dr("Tanka1") = ent.Tanka1 '単価
            dr("Volume2") = ent.Volume2 '数量
            dr("Tanka2") = ent.Tanka2 '単価
            dr("Kingaku1") = If(ent.Kingaku1 = "", "0", ent.Kingaku1) '金額
            dr("Kingaku2") = If(ent.Kingaku2 = "", "0", ent.Kingaku2) '金額

            dr("SumKingaku1") = CType(If(ent.Kingaku1 = "", 0, ent.Kingaku1), Decimal) '金額
            dr("SumKingaku2") = CType(If(ent.Kingaku2 = "", 0, ent.Kingaku2), Decimal) '金額

            ' Under ChangeTableOfCommon 1, each detail row goes through EditSikyuHinKingaku after
            ' both amount pairs are written and before the row joins the table.
            If (ent.KousyuNbr = 6) AndAlso (_initData.ChangeTableOfCommon = 1) Then
                EditSikyuHinKingaku(ent, dr)
            End If
            dr("KeihiKbn") = ent.KeihiKbn
            dr("Tekiyo1") = ent.Tekiyo1 '摘要 
            dr("Tekiyo2") = ent.Tekiyo2 '摘要 
            dr("Tekiyo3") = ent.Tekiyo3 '摘要 
            dr("KeijyoRitsu") = ent.KeijyoRitsu
            dr("SyubetsuNbr") = ent.SyubetsuNbr '種別番号
            data.Rows.Add(dr)
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Zeroes the totals kept per expense class. Mode 1 zeroes every class key plus "99", the
    ''' bucket that level-0 heading amounts are added into, in the flat hashtable. Mode 2 zeroes
    ''' every class plus "99" under each Himoku key of n. Any other mode leaves both untouched.
    ''' Contents are changed in place.
    ''' </summary>
    Private Sub ClearCommonTemporaryConstruction(ByRef directConstructionCosts As Hashtable, ByRef commonTemporaryConstruction As Dic3(Of String, String, Decimal))
        Try
            '1:機具損料対象：内部経費項目別
            If (_initData.ChangeTableOfCommon = 1) Then
                For Each rowid As String In _keihiList.Keihi.Keys
                    directConstructionCosts(rowid) = 0
                Next
                directConstructionCosts("99") = 0
            End If

            '2:機具損料対象内訳別
            If (_initData.ChangeTableOfCommon = 2) Then
                Dim Tranhimoku As New Definition.DocumentPrintDefinition.Himoku
                For Each Himoku1 As KeyValuePair(Of String, String) In Tranhimoku.n
                    For Each kbn As String In _keihiList.Keihi.Keys
                        commonTemporaryConstruction(Himoku1.Key, kbn) = CDec(0)
                    Next
                    commonTemporaryConstruction(Himoku1.Key, "99") = CDec(0)
                Next

            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub
    '直接工事費合計データを設定する
    Private Sub SetUchiwakeTotalData(ByRef data As DataTable)

        ' Appends the closing total row. Its Nbr is one past the largest Nbr, which is also saved
        ' in _directConstructionDataCnt, so the row sorts last and does not clash with the primary
        ' key. KousyuNbr 9 keeps the rollup from overwriting it. An empty table makes dr(0) throw.
        Try
            Dim dr As DataRow()
            dr = data.Select("Nbr= Max(Nbr)")
            _directConstructionDataCnt = CInt(dr(0)("Nbr"))
            '直接費の計算
            Dim chokuSetuhi As New ConstructionDetailEntity With {
                    .Indent = "1",
                    .Nbr = _directConstructionDataCnt + 1,
                    .KousyuNbr = 9,
                    .Himoku1 = "直接工事費",   '名称
                    .Himoku2 = "", '規格
                    .Himoku3 = "", '摘要
                    .Volume1 = "1.000",
                    .Tani = "式",
                    .Tanka1 = "",
                    .Volume2 = "1.000",
                    .Tanka2 = "",
                    .Kingaku2 = "",
                    .KeihiKbn = ""
                }

            chokuSetuhi.Kingaku1 = SetTotalKingaku(data, "Kingaku1")

            ' A second total is computed only when FirstOrChange is 2. Otherwise Kingaku2 stays
            ' empty and is stored as 0.
            If _workExpensesBasic.FirstOrChange = 2 Then
                chokuSetuhi.Kingaku2 = SetTotalKingaku(data, "Kingaku2") '金額
            End If
            SetUchiwakeDetailData(chokuSetuhi, data)

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub
    'フッター部の設定を行う（区切り線・ページ番号）
    Private Sub SetUchiwakeDataFooter()
        ' Adds a one-row footer table, named for PrintType.Footer, to reportData. The row carries
        ' the font name, font size and a page flag.
        Dim tbl As String
        Try
            tbl = SetTableName(PrintType.Footer)
            Dim dt1 As New DataTable(tbl)
            If MakeReportDataFooterCenter(dt1) Then
                reportData.Tables.Add(dt1)
            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns True whenever it completes, so the caller adds the table unless an exception is
    ''' rethrown.
    ''' </summary>
    Private Function MakeReportDataFooterCenter(ByRef tblf As DataTable) As Boolean
        Try
            tblf.Columns.Add("font", GetType(String))
            tblf.Columns.Add("fontSize", GetType(String))
            tblf.Columns.Add("page", GetType(Boolean))

            Dim row As DataRow = tblf.NewRow()

            row("font") = FontName
            row("fontSize") = FontSize
            row("page") = True
            tblf.Rows.Add(row)
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
        tblf.Dispose()
        Return True
    End Function
    '直接経費項目の設定
    Private Sub SetChokuKeihiData(data As DataTable)
        ' Totals amounts by expense class. First-period amounts come from SumKingaku1 into
        ' _directConstructionCostsS1. Second-period amounts come from SumKingaku2 into
        ' _directConstructionCostsS2, but only when FirstOrChange is 2.
        Try
            Dim itemName As String = String.Empty
            itemName = "SumKingaku1"
            '第一回変更前
            SetChokuKeihiFirstOrChange(_directConstructionCostsS1, itemName, data)

            '第二回変更後
            If _workExpensesBasic.FirstOrChange = 2 Then
                itemName = "SumKingaku2"
                SetChokuKeihiFirstOrChange(_directConstructionCostsS2, itemName, data)
            End If

            Dim strExpression As String
            strExpression = String.Format("{0} = {1}",
                                         "KousyuNbr", 0)
            Dim row As Object = data.Compute("Sum(SumKingaku1)", strExpression)
            row = data.Compute("Sum(SumKingaku2)", strExpression)
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub
    '直接経費項目の集計（項目毎の計算）
    Private Sub SetChokuKeihiFirstOrChange(ByRef _directConstructionCosts As Hashtable,
                                               itemName As String,
                                               data As DataTable)
        ' Adds each detail row's amount to the entry for its KeihiKbn, and each level-0 heading's
        ' amount to "99". It only adds, so entries must be zeroed first, as
        ' ClearCommonTemporaryConstruction does in mode 1; otherwise totals from earlier calls
        ' carry over. Example: two class "01" rows of 100 and 250 raise that entry by 350.
        Try
            For Each dr As DataRow In data.Select("KousyuNbr=" & 6)
                Dim key As String = dr("KeihiKbn").ToString()
                _directConstructionCosts(key) += CDec(dr(itemName).ToString())
            Next
            For Each dr As DataRow In data.Select("KousyuNbr=" & 0)
                _directConstructionCosts("99") += CDec(dr(itemName).ToString())
            Next
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    Private Sub SortUchiwakeData(ByRef data As DataTable)

        Try
            ' Reorders data by ascending Nbr, which the upward rollup depends on. Rows are copied
            ' into temp first because rows removed by Clear can no longer be read. ImportRow keeps
            ' each row's values and state.
            Dim rows() As DataRow = CType(data.Select(Nothing, "Nbr ASC").Clone, DataRow())

            Dim temp As New DataTable()
            temp = data.Clone()
            For Each rw As DataRow In rows
                temp.ImportRow(rw)
            Next
            data.Clear()
            For Each dr As DataRow In temp.Rows
                data.ImportRow(dr)
            Next
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    Private Function SetTotalKingaku(data As DataTable, columnName As String) As String
        ' Sums columnName over the topmost heading level present. It checks levels 0 to 5 in order
        ' and stops at the first level that has rows, since deeper levels are already inside those
        ' amounts. Example: with no level-0 rows and level-1 amounts of 100, 200 and 300, the
        ' result is "600". With no rows at those levels it returns an empty string.
        Dim Result As String = String.Empty
        Dim Kingaku As Long = 0
        Try
            Dim drArr As DataRow()
            For col As Integer = 0 To 5
                drArr = data.Select("KousyuNbr=" & col.ToString())
                If Not drArr Is Nothing AndAlso drArr.Count > 0 Then
                    For Each dr As DataRow In drArr
                        ' Each text amount is converted as it is added, and the running sum is
                        ' held as a Long.
                        Kingaku = Kingaku + dr(columnName)
                    Next
                    Result = Parse.ToString(Kingaku, False)
                    Exit For
                End If
            Next

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

        Return Result
    End Function

#End Region

End Class
End Namespace
