' Recalculates the rounded amounts in a work area's detail breakdown table and copies computed
' expense figures into two-key display tables for printing. RecalculationUchiwakeDetailDataRound2
' picks the KU or KK details table in reportData and rounds the rows at one nesting level. It then
' rebuilds the parent rows from the bottom of the table upward and stores the level totals in
' _reportDirectConstructionCosts1 and 2 under key "00". The other three methods take no part in
' that rounding: each copies values, keyed by cost code, from a source collection into a display
' table under a work-area key. SetDispExpensesTableCommon also adds the area's columns 15 to 24
' into the "00" row, and every method logs any exception and rethrows it.
Imports Tortalix.Standard
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Controls.Forms
Imports Tortalix.Standard.Data.Access
Imports Tortalix.Standard.Enums
Imports Evdadex.Common
Imports Evdadex.Common.DatabaseOperation
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.Business
Imports Evdadex.DocumentPrint.Constants
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Helpers
Imports Evdadex.DocumentPrint.Reports
Imports Evdadex.DocumentPrint.View
Imports Evdadex.DocumentPrint.Utils
Imports Evdadex.Operation
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities

Namespace Forms

    Partial Public Class C0260Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

        ' 印刷用データセット（帳票に渡すデータ）

        Private Sub RecalculationUchiwakeDetailDataRound2(ByVal areaCnt As Integer)

            ' Rounds the rows at the chosen work-type level (KousyuNbr), then rebuilds each row
            ' whose KousyuNbr is below that level as the sum of its direct children, so the
            ' printed breakdown agrees with the rounded amounts. The level found is written back
            ' to _workExpensesBasic and _initData, and the level total goes to
            ' _reportDirectConstructionCosts1 and 2, so callers read these after this call. Only
            ' WorkKubun "2" and "3" are processed; any other value returns with nothing changed.
            Dim sDataTableName As String = String.Empty
            Dim sChangeTableOfCommon As String = String.Empty
            Dim workAreaCnt As String = CommonDocumentPrint.ChangeStrings(areaCnt, 2)

            sDataTableName = "{0}_DETAILS"

            ' ChangeTableOfCommon = 1 selects KU_DETAILS; any other value selects KK_DETAILS, and
            ' later steps treat that case as 2.
            If _workExpensesBasic(workAreaCnt).ChangeTableOfCommon = 1 Then
                sChangeTableOfCommon = "KU"
            Else
                sChangeTableOfCommon = "KK"
            End If

            sDataTableName = String.Format(sDataTableName, sChangeTableOfCommon)

            ' An empty table returns before any state is touched, so HasuAdjustmentLevel keeps its
            ' previous value.
            If reportData.Tables(sDataTableName).Rows.Count = 0 Then
                Return
            End If

            Dim tmpDataTable As New DataTable("WK_DETAILS")

            ' The copy is a snapshot of the amounts before rounding; the zero-total branch of the
            ' roll-up reads the original SumKingaku1 values from it after reportData's table has
            ' been overwritten.
            tmpDataTable = reportData.Tables(sDataTableName).Copy
            tmpDataTable.TableName = SetTableName(6)

            Dim workKubun As Integer = 0
            Dim KousyuSu As Integer = 0

            Try

                ' WorkKubun sets both the rounding function and the starting level. "3" uses RO
                ' (workKubun 1) from level 3 in either table, and "2" uses TC (workKubun 0) from
                ' level 2 in KU or level 1 in KK. For example, WorkKubun "2" on KK starts at
                ' KousyuNbr 1.
                Select Case _workExpensesBasic(workAreaCnt).WorkKubun

                    Case "3"
                        ' 半端処理区分()
                        workKubun = 1
                        If _workExpensesBasic(workAreaCnt).ChangeTableOfCommon = 1 Then
                            KousyuSu = 3
                        Else
                            KousyuSu = 3
                        End If


                    Case "2"
                        workKubun = 0
                        If _workExpensesBasic(workAreaCnt).ChangeTableOfCommon = 1 Then
                            KousyuSu = 2
                        Else
                            KousyuSu = 1
                        End If

                    Case Else
                        Return
                End Select

                Dim rowsForConsumption As DataRow() = Nothing
                Dim haveWorkLevel As Integer = 0


                If _workExpensesBasic(workAreaCnt).ChangeTableOfCommon = 1 Then

                    haveWorkLevel = KousyuSu
                Else

                    ' Any value other than 1 is normalized to 2, so the floor checks below only
                    ' need to tell 1 from the rest.
                    _workExpensesBasic(workAreaCnt).ChangeTableOfCommon = 2

                    haveWorkLevel = KousyuSu

                End If

                rowsForConsumption = reportData.Tables(sDataTableName).Select("KousyuNbr=" & haveWorkLevel)

                ' Floors differ by table: KU allows level 0 and warns only once KousyuSu drops
                ' below 0, while KK stops at level 1 and warns when KousyuSu reaches 0. After a
                ' warning the loop ends with rowsForConsumption still empty, so rounding is
                ' skipped and haveWorkLevel becomes -1 (KU) or 0 (KK). Example: KK starting at 3
                ' with no level-3 or level-2 rows but some level-1 rows ends at KousyuSu 1.
                Do While rowsForConsumption Is Nothing OrElse rowsForConsumption.Count() <= 0

                    KousyuSu -= 1

                    If _workExpensesBasic(workAreaCnt).ChangeTableOfCommon = 1 Then

                        If KousyuSu < 0 Then

                            MsgBox("工種位置を確認してください。", MsgBoxStyle.Exclamation, "工種位置チェック")
                            Exit Do

                        End If

                    Else

                        If KousyuSu = 0 Then

                            MsgBox("工種位置を確認してください。", MsgBoxStyle.Exclamation, "工種位置チェック")
                            Exit Do

                        End If

                    End If

                    rowsForConsumption = reportData.Tables(sDataTableName).Select("KousyuNbr=" & KousyuSu)

                Loop

                haveWorkLevel = KousyuSu

                ' The level actually found is recorded in both the work-area settings and
                ' _initData; KosyuSu is updated as well only for WorkKubun 3.
                _workExpensesBasic(workAreaCnt).HasuAdjustmentLevel = haveWorkLevel

                _initData.HasuAdjustmentLevel = haveWorkLevel

                If _workExpensesBasic(workAreaCnt).WorkKubun = 3 Then

                    _workExpensesBasic(workAreaCnt).KosyuSu = haveWorkLevel
                    _initData.KosyuSu = haveWorkLevel

                End If

                Dim sumKin As Decimal = 0

                ' When the level search ended on a warning, this block is skipped; sumKin then
                ' stays 0, but unlike the zero-total case below, the method goes on to the roll-up
                ' and the final totals.
                If rowsForConsumption IsNot Nothing AndAlso rowsForConsumption.Count() > 0 Then

                    Dim cpEn As New ConstructionDetailEntity

                    Dim workSumKingaku1 As Decimal = 0

                    ' Exits once the rounded total is nonzero, or when the total is zero and
                    ' KousyuSu is already at the floor for the table.
                    Do While sumKin = 0

                        ' Each row at the level is rounded and written back into its own amount
                        ' columns. sumKin accumulates the rounded values as Decimals, before the
                        ' Int64 conversion.
                        For Each row As DataRow In rowsForConsumption

                            workSumKingaku1 = CDec(row("SumKingaku1"))
                            ' Only amounts with a positive remainder modulo 1000 go to TC or RO
                            ' with digit argument -2. Exact multiples of 1000 pass through, and
                            ' because VB's Mod keeps the dividend's sign, negative amounts pass
                            ' through too. Example: 12000 is kept and 12345 is rounded.
                            If workSumKingaku1 Mod 1000 > 0 Then
                                If workKubun = 0 Then
                                    '「単位整正」

                                    ' 単価（費用Ａ）
                                    workSumKingaku1 = OriginalFunctions.TC(workSumKingaku1, -2)

                                Else
                                    '「端数処理」
                                    workSumKingaku1 = OriginalFunctions.RO(workSumKingaku1, -2)

                                End If

                            End If

                            ' Convert.ToInt64 rounds any fraction to the nearest even integer.
                            cpEn.CulcKingaku1 = Convert.ToInt64(workSumKingaku1)
                            cpEn.KeihiKbn = row("KeihiKbn").ToString

                            sumKin += workSumKingaku1

                            ' Rows.Find needs the details table to have a single-column primary
                            ' key, matched here against Nbr, or it throws; a row that is not found
                            ' is skipped without writing.
                            Dim chkRow As DataRow = reportData.Tables(sDataTableName).Rows.Find(New Object() {row("Nbr").ToString()})

                            If chkRow IsNot Nothing Then
                                chkRow("Kingaku1") = cpEn.CulcKingaku1
                                chkRow("SumKingaku1") = cpEn.CulcKingaku1
                            End If

                        Next

                        ' When the rounded total at this level is 0, KousyuSu counts down one step
                        ' per pass until the table's floor (0 for KU, 1 for KK) ends the loop. The
                        ' same row set is processed on each pass, and haveWorkLevel is not changed
                        ' here.
                        If sumKin = 0 Then

                            If _workExpensesBasic(workAreaCnt).ChangeTableOfCommon = 1 Then
                                If KousyuSu = 0 Then
                                    Exit Do
                                End If
                            Else
                                If KousyuSu = 1 Then
                                    Exit Do
                                End If
                            End If

                            KousyuSu -= 1

                        End If


                    Loop

                    ' A zero total ends the method before the parent roll-up and before the totals
                    ' are stored in _reportDirectConstructionCosts1 and 2.
                    If sumKin = 0 Then
                        Return
                    End If

                End If

                Console.WriteLine(" 指定した工種の丸め合計金額　= " & sumKin)

                ' 丸め後合計金額表示

                Dim minNbr As Integer = 0
                Dim maxNbr As Integer = reportData.Tables(sDataTableName).Rows.Count
                Dim kousyuNum As Integer = 0

                Dim KingakuObj As Object = Nothing

                ' The table is walked from the last row to the first, so deeper rows are already
                ' rebuilt when their parent is summed. For each row above the chosen level, its
                ' children are the rows one level deeper whose Nbr lies strictly between this
                ' row's Nbr and the Nbr of the next row at the same level.
                For iRows As Integer = reportData.Tables(sDataTableName).Rows.Count - 1 To 0 Step -1

                    kousyuNum = CInt(reportData.Tables(sDataTableName).Rows(iRows)("KousyuNbr").ToString())
                    minNbr = Integer.Parse(reportData.Tables(sDataTableName).Rows(iRows)("Nbr").ToString())

                    Select Case kousyuNum

                        Case 6, 9
                            Continue For

                        Case Is < haveWorkLevel

                            ' The first row by Nbr at the same level after this one bounds the
                            ' child range; when there is no such row, the table's row count is the
                            ' upper bound. Example: a level-1 row at Nbr 10 followed by the next
                            ' level-1 row at Nbr 25 sums the level-2 rows with Nbr 11 to 24.
                            Dim tmpRows As DataRow() = reportData.Tables(sDataTableName).Select("KousyuNbr=" & kousyuNum & " AND " & minNbr & " < Nbr", "Nbr")

                            If tmpRows.Count > 0 Then
                                maxNbr = CInt(tmpRows(0)("Nbr").ToString())
                            Else
                                maxNbr = reportData.Tables(sDataTableName).Rows.Count
                            End If

                            Dim searchString As String = "KousyuNbr = " & (kousyuNum + 1) & " and " & minNbr & " < Nbr and Nbr < " & maxNbr

                            ' Compute yields DBNull when no row matches the filter; a result that
                            ' IsNull reports as null is replaced by 0.
                            KingakuObj = reportData.Tables(sDataTableName).Compute("Sum(SumKingaku1)", searchString)

                            If Tortalix.Standard.CommonFunctions.IsNull(KingakuObj) Then
                                KingakuObj = 0
                            End If

                            If kousyuNum = haveWorkLevel Then
                                reportData.Tables(sDataTableName).Rows(iRows)("Kingaku1") = KingakuObj
                                reportData.Tables(sDataTableName).Rows(iRows)("SumKingaku1") = KingakuObj

                            Else

                                ' A zero child total makes the parent fall back to its own
                                ' pre-rounding amount from the snapshot. That amount is rounded
                                ' with the same TC or RO rule but without the modulo-1000 check,
                                ' and it is written to SumKingaku1 only, so Kingaku1 keeps its
                                ' current value. A parent whose original amount was also 0 is left
                                ' as it is.
                                If KingakuObj = 0 Then

                                    ' 丸め時のゼロ発生
                                    Dim tmpEnumerable As DataRow() = tmpDataTable.Select("Nbr = " & reportData.Tables(sDataTableName).Rows(iRows)("Nbr").ToString())

                                    Dim parentKingaku As Decimal = 0
                                    For Each row As DataRow In tmpEnumerable

                                        parentKingaku = CDec(row("SumKingaku1").ToString())

                                        If parentKingaku <> 0 Then

                                            If workKubun = 0 Then
                                                ' 単位整正 
                                                reportData.Tables(sDataTableName).Rows(iRows)("SumKingaku1") = OriginalFunctions.TC(parentKingaku, -2)
                                            Else
                                                ' 端数処理
                                                reportData.Tables(sDataTableName).Rows(iRows)("SumKingaku1") = OriginalFunctions.RO(parentKingaku, -2)
                                            End If

                                        End If
                                    Next

                                Else
                                    ' Otherwise both amount columns take the child total,
                                    ' replacing the parent's own figure.
                                    reportData.Tables(sDataTableName).Rows(iRows)("Kingaku1") = KingakuObj
                                    reportData.Tables(sDataTableName).Rows(iRows)("SumKingaku1") = KingakuObj
                                End If

                            End If

                    End Select

                Next

                ' After the roll-up, only the rows at the chosen level are summed, both under key
                ' "00": SumKingaku1 goes into _reportDirectConstructionCosts1, and SumKingaku2,
                ' which this method never rounds, goes into _reportDirectConstructionCosts2.
                ' ketsuKingakuObj is only logged.
                Dim ketsuKingakuObj = reportData.Tables(sDataTableName).Compute("Sum(SumKingaku1)", "KousyuNbr = " & haveWorkLevel)

                _reportDirectConstructionCosts1("00") = reportData.Tables(sDataTableName).Compute("Sum(SumKingaku1)", "KousyuNbr = " & haveWorkLevel)
                _reportDirectConstructionCosts2("00") = reportData.Tables(sDataTableName).Compute("Sum(SumKingaku2)", "KousyuNbr = " & haveWorkLevel)

                Console.WriteLine(" 丸め後の１レベル合計金額　= " & ketsuKingakuObj)

            Catch ex As Exception
                ' Throw on its own rethrows the exception with its original stack trace after
                ' logging.
                Logger.WriteError(ex)
                Throw
            End Try

        End Sub

        ''' <summary>
        ''' Copies twelve cost codes of the direct construction costs from the Hashtable into the
        ''' display table under the work area's key; codes outside this list, such as "01", are not
        ''' copied. CDec turns a missing Hashtable entry (Nothing) into 0 rather than failing.
        ''' </summary>
        Private Sub SetDispExpensesTableDirect(workAreaCnt As String, directConstructionCosts As Hashtable, ByRef dispExpensesDirect As Dic3(Of String, String, Decimal))

            ' 対象工区を2ケタへ
            workAreaCnt = workAreaCnt.PadLeft(2, "0"c)

            Try

                ' The area key was padded first, so "3" is stored as "03" and a two-digit area is
                ' used unchanged.
                dispExpensesDirect(workAreaCnt, "00") = CDec(directConstructionCosts("00"))
                dispExpensesDirect(workAreaCnt, "02") = CDec(directConstructionCosts("02"))
                dispExpensesDirect(workAreaCnt, "03") = CDec(directConstructionCosts("03"))
                dispExpensesDirect(workAreaCnt, "04") = CDec(directConstructionCosts("04"))
                dispExpensesDirect(workAreaCnt, "07") = CDec(directConstructionCosts("07"))
                dispExpensesDirect(workAreaCnt, "05") = CDec(directConstructionCosts("05"))
                dispExpensesDirect(workAreaCnt, "06") = CDec(directConstructionCosts("06"))
                dispExpensesDirect(workAreaCnt, "08") = CDec(directConstructionCosts("08"))
                dispExpensesDirect(workAreaCnt, "09") = CDec(directConstructionCosts("09"))
                dispExpensesDirect(workAreaCnt, "10") = CDec(directConstructionCosts("10"))
                dispExpensesDirect(workAreaCnt, "11") = CDec(directConstructionCosts("11"))
                dispExpensesDirect(workAreaCnt, "15") = CDec(directConstructionCosts("15"))

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

        End Sub

        ''' <summary>
        ''' Copies the group "E" and group "F" figures of the common temporary construction table
        ''' into the workArea row of the display table, so codes from both groups share one key
        ''' space there. Unlike SetDispExpensesTableDirect, workArea is used as given and is not
        ''' padded, so the caller must pass it in the same form used as the key elsewhere.
        ''' </summary>
        Private Sub SetReportDispExpensesTableCommon(workArea As String, ReportCommonTemporaryConstruction As Dic3(Of String, String, Decimal), ByRef dispExpensesCommon As Dic3(Of String, String, Decimal))

            Try

                dispExpensesCommon(workArea, "20") = ReportCommonTemporaryConstruction("E", "20")
                dispExpensesCommon(workArea, "23") = ReportCommonTemporaryConstruction("E", "23")
                dispExpensesCommon(workArea, "24") = ReportCommonTemporaryConstruction("E", "24")
                dispExpensesCommon(workArea, "27") = ReportCommonTemporaryConstruction("E", "27")
                dispExpensesCommon(workArea, "25") = ReportCommonTemporaryConstruction("E", "25")
                dispExpensesCommon(workArea, "28") = ReportCommonTemporaryConstruction("E", "28")
                dispExpensesCommon(workArea, "29") = ReportCommonTemporaryConstruction("E", "29")
                ' Code "40" of group "F" is that group's total.
                dispExpensesCommon(workArea, AllFTotalCode) = ReportCommonTemporaryConstruction("F", AllFTotalCode)
                dispExpensesCommon(workArea, "42") = ReportCommonTemporaryConstruction("F", "42")
                dispExpensesCommon(workArea, "53") = ReportCommonTemporaryConstruction("F", "53")
                dispExpensesCommon(workArea, "45") = ReportCommonTemporaryConstruction("F", "45")
                dispExpensesCommon(workArea, "48") = ReportCommonTemporaryConstruction("F", "48")
                dispExpensesCommon(workArea, "49") = ReportCommonTemporaryConstruction("F", "49")
                dispExpensesCommon(workArea, "54") = ReportCommonTemporaryConstruction("F", "54")

                ' Each of the seven groups counted 0 to 6 contributes its "00" entry, stored in
                ' the display row under the group's own key as produced by ChangeStrings(count,
                ' 1).
                For count As Integer = 0 To 6

                    Dim nbr = CommonDocumentPrint.ChangeStrings(count, 1)
                    dispExpensesCommon(workArea, nbr) = ReportCommonTemporaryConstruction(nbr, "00")

                Next

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

        End Sub

        ''' <summary>
        ''' Fills columns 15 to 24 of the workArea row from the common temporary construction table,
        ''' then adds those ten columns into the "00" row. Each call adds to the "00" totals again,
        ''' so calling it twice for one area, or with workArea "00", counts the figures a second
        ''' time.
        ''' </summary>
        Private Sub SetDispExpensesTableCommon(workArea As String, CommonTemporaryConstruction As Dic3(Of String, String, Decimal), ByRef dispExpensesCommon As Dic3(Of String, String, Decimal))

            Try

                ''第1欄＝Ｋ欄
                ''第2欄＝Ｐ欄
                ''第3欄＝(W+X+Y)欄
                ''第4欄＝（W+X）欄
                ''第5欄＝（Y)欄
                ''第1欄は、ベース工事分「小計」 + 代価明細書分「小計」
                ''第2欄は、ベース工事分「Ａ計」 + 代価明細書分「Ａ計」
                ''第3欄は、ベース工事分「Ｂ計」 + 代価明細書分「Ｂ計」
                ''第4欄は、ベース工事分「Ｂ計」
                ''第5欄は、ベース工事分「Ｃ計」

                dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(15, 2)) = CommonTemporaryConstruction("6", "01")
                dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(16, 2)) = CommonTemporaryConstruction("6", "07")
                dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(17, 2)) = CommonTemporaryConstruction("6", "05")
                dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(18, 2)) = CommonTemporaryConstruction("6", "09")

                ' Columns 19 to 23 are each the sum, over groups "0" to "7", of one code (01, 02,
                ' 04, 05, 09). Columns 15 to 18 take group "6" alone, and column 24 takes group
                ' "8" alone.
                dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(19, 2)) = CommonTemporaryConstruction("0", "01") + CommonTemporaryConstruction("1", "01") +
                    CommonTemporaryConstruction("2", "01") + CommonTemporaryConstruction("3", "01") + CommonTemporaryConstruction("4", "01") + CommonTemporaryConstruction("5", "01") +
                    CommonTemporaryConstruction("6", "01") + CommonTemporaryConstruction("7", "01")

                dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(20, 2)) = CommonTemporaryConstruction("0", "02") + CommonTemporaryConstruction("1", "02") +
                    CommonTemporaryConstruction("2", "02") + CommonTemporaryConstruction("3", "02") + CommonTemporaryConstruction("4", "02") + CommonTemporaryConstruction("5", "02") +
                    CommonTemporaryConstruction("6", "02") + CommonTemporaryConstruction("7", "02")

                dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(21, 2)) = CommonTemporaryConstruction("0", "04") + CommonTemporaryConstruction("1", "04") +
                    CommonTemporaryConstruction("2", "04") + CommonTemporaryConstruction("3", "04") + CommonTemporaryConstruction("4", "04") + CommonTemporaryConstruction("5", "04") +
                    CommonTemporaryConstruction("6", "04") + CommonTemporaryConstruction("7", "04")

                dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(22, 2)) = CommonTemporaryConstruction("0", "05") + CommonTemporaryConstruction("1", "05") +
                    CommonTemporaryConstruction("2", "05") + CommonTemporaryConstruction("3", "05") + CommonTemporaryConstruction("4", "05") + CommonTemporaryConstruction("5", "05") +
                    CommonTemporaryConstruction("6", "05") + CommonTemporaryConstruction("7", "05")

                dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(23, 2)) = CommonTemporaryConstruction("0", "09") + CommonTemporaryConstruction("1", "09") +
                    CommonTemporaryConstruction("2", "09") + CommonTemporaryConstruction("3", "09") + CommonTemporaryConstruction("4", "09") + CommonTemporaryConstruction("5", "09") +
                    CommonTemporaryConstruction("6", "09") + CommonTemporaryConstruction("7", "09")

                dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(24, 2)) = CommonTemporaryConstruction("8", "01")

                ' 共通仮設分を本体へ加算

                dispExpensesCommon("00", CommonDocumentPrint.ChangeStrings(15, 2)) = dispExpensesCommon("00", CommonDocumentPrint.ChangeStrings(15, 2)) + _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(15, 2))
                ' The addend is read from the form field _dispExpensesCommon, not from the
                ' parameter, so the values written above reach the "00" row only when the caller
                ' passes that same field.
                dispExpensesCommon("00", CommonDocumentPrint.ChangeStrings(16, 2)) = dispExpensesCommon("00", CommonDocumentPrint.ChangeStrings(16, 2)) + _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(16, 2))
                dispExpensesCommon("00", CommonDocumentPrint.ChangeStrings(17, 2)) = dispExpensesCommon("00", CommonDocumentPrint.ChangeStrings(17, 2)) + _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(17, 2))
                dispExpensesCommon("00", CommonDocumentPrint.ChangeStrings(18, 2)) = dispExpensesCommon("00", CommonDocumentPrint.ChangeStrings(18, 2)) + _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(18, 2))
                dispExpensesCommon("00", CommonDocumentPrint.ChangeStrings(19, 2)) = dispExpensesCommon("00", CommonDocumentPrint.ChangeStrings(19, 2)) + _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(19, 2))
                dispExpensesCommon("00", CommonDocumentPrint.ChangeStrings(20, 2)) = dispExpensesCommon("00", CommonDocumentPrint.ChangeStrings(20, 2)) + _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(20, 2))
                dispExpensesCommon("00", CommonDocumentPrint.ChangeStrings(21, 2)) = dispExpensesCommon("00", CommonDocumentPrint.ChangeStrings(21, 2)) + _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(21, 2))
                dispExpensesCommon("00", CommonDocumentPrint.ChangeStrings(22, 2)) = dispExpensesCommon("00", CommonDocumentPrint.ChangeStrings(22, 2)) + _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(22, 2))
                dispExpensesCommon("00", CommonDocumentPrint.ChangeStrings(23, 2)) = dispExpensesCommon("00", CommonDocumentPrint.ChangeStrings(23, 2)) + _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(23, 2))
                dispExpensesCommon("00", CommonDocumentPrint.ChangeStrings(24, 2)) = dispExpensesCommon("00", CommonDocumentPrint.ChangeStrings(24, 2)) + _dispExpensesCommon(workArea, CommonDocumentPrint.ChangeStrings(24, 2))

                ' Console output only: prints codes 00 to 24 of the area row, then of the "00"
                ' row, and changes no data.
                For instCount As Integer = 0 To 24

                    Console.WriteLine("工区 = " + workArea + " : " + instCount.ToString.PadLeft(2, "0"c) + " " & dispExpensesCommon(workArea, instCount.ToString.PadLeft(2, "0"c)))

                Next

                For countRow As Integer = 0 To 24

                    Console.WriteLine("工区 = 00" + " : " + countRow.ToString.PadLeft(2, "0"c) + " " & dispExpensesCommon("00", countRow.ToString.PadLeft(2, "0"c)))

                Next

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

        End Sub
    End Class
End Namespace
