' Resets the per-area cost tables that this form fills while printing documents, and builds
' summary rows from breakdown data. The Clear routines zero fixed key sets for the areas numbered
' 0 to 10 in three parallel table families: S1, T1 and T2. In each family, the work tables are
' emptied outright and the display tables are zeroed key by key. ClearWorkTableT ends by calling
' ClearWorkTableT2, so it resets both T families. SetUchiwakeTotalData reads the area's amounts
' from the T1 and T2 display tables, so a clear run between filling those tables and building the
' row zeroes what it reads. Errors are logged and rethrown, except in ClearWorkTableBasic, which
' shows them on screen instead.
Imports System.Data.SqlClient
Imports Tortalix.Standard
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Operation
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.Definition.DocumentPrintDefinition
Imports Evdadex.DocumentPrint.Entities

Namespace Forms

    Partial Public Class C0290Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "定数"


        ''' <summary>
        ''' 内訳内の直接工事費行の作成
        ''' </summary>
        ''' <param name="data">出力情報をセットしたDataTable</param>
        ''' <param name="areaCnt">対象棟の番号</param>
        ''' <remarks></remarks>
        Private Sub SetUchiwakeTotalData(ByRef data As DataTable, ByVal areaCnt As Integer)

            ' id is the area key for the T1 and T2 display lookups below. It is built by the same
            ' ChangeStrings(i, 2) call the Clear routines use for their area keys, so it addresses
            ' the entries they set.
            Dim id As String = CommonDocumentPrint.ChangeStrings(areaCnt, 2)

            ' The query takes the highest Nbr among rows whose BreakdownDetailDataFlag is 0, and
            ' the new row is numbered one past it. Example: flag-0 rows numbered 3, 5 and 7 give a
            ' maximum of 7, so the new row gets Nbr 8. If no row has flag 0, Max on the empty
            ' sequence throws InvalidOperationException, which the Catch logs and rethrows.
            Try

                '細目情報が存在しない内訳を持っている場合
                '再度、直接工事費の行の追加

                Dim query = (From row As DataRow In data.Rows
                            Where row("BreakdownDetailDataFlag") = 0
                            Select Parse.ToInteger(row("Nbr"), False)).Max()


                Dim dr() As DataRow

                ' Re-selects the row that holds that Nbr; dr(0) is the first match if several
                ' share it. Its value is stored in _directConstructionDataCnt, form state shared
                ' with other methods, and equals the maximum found above.
                dr = data.Select(String.Format("Nbr={0}", query))

                '変数の移し変え
                _directConstructionDataCnt = CInt(dr(0)("Nbr"))

                ' Builds the direct construction cost line as a lump sum. Both quantities are
                ' "1.000", the unit is 式 and the unit prices are blank. The two amounts come from
                ' code "00" of this area in _dispExpensesDirectT1 and _dispExpensesDirectT2, one
                ' per amount column.
                Dim directData = New ConstructionDetailEntity
                directData.Indent = 1
                directData.Nbr = _directConstructionDataCnt + 1
                directData.KousyuNbr = 9

                directData.Himoku1 = "直接工事費"
                directData.Himoku2 = ""
                directData.Himoku3 = ""
                directData.Volume1 = "1.000"
                directData.Tani = "式"
                directData.Tanka1 = ""
                directData.Kingaku1 = _dispExpensesDirectT1.Item(id, "00")
                directData.Volume2 = "1.000"
                directData.Tanka2 = ""
                directData.Kingaku2 = _dispExpensesDirectT2.Item(id, "00")

                ' Hands the new entity to SetUchiwakeDetailData together with the target table and
                ' the area number.
                SetUchiwakeDetailData(directData, data, areaCnt)

            Catch ex As Exception

                ' The error is logged here and then rethrown, so the caller still sees the
                ' failure.
                Logger.WriteError(ex)
                Throw (ex)

            End Try

        End Sub

        ''' <summary>
        ''' テーブルから計算された値を取得する
        ''' </summary>
        ''' <param name="data">テーブル</param>
        ''' <param name="columnName">列名</param>
        ''' <returns>計算された値</returns>
        ''' <remarks></remarks>
        Private Function SetTotalKingaku(ByVal data As DataTable, ByVal columnName As String) As String

            ' Stays the empty string when no row matches the lowest KousyuNbr.
            Dim resStr = String.Empty

            Try

                ' Stays 0 when Compute yields no value, as explained below.
                Dim minKousyuNbr As Integer = 0
                Dim val As Object

                ' This takes the lowest KousyuNbr. When the table is empty or the column holds
                ' only nulls, Compute returns DBNull, the value stays 0, and only rows with
                ' KousyuNbr 0 are read.
                val = data.Compute(String.Format("Min({0})", "KousyuNbr"), String.Empty)

                If CommonFunctions.IsNull(val) = False Then
                    minKousyuNbr = CInt(val)
                End If

                Dim dr() As DataRow

                ' The filter expression is built from the integer, so a minimum of 1 gives
                ' "KousyuNbr = 1".
                dr = data.Select("KousyuNbr = " & minKousyuNbr.ToString())

                If dr IsNot Nothing AndAlso dr.Count > 0 Then

                    ' Each pass overwrites resStr, so when several rows match, the value from the
                    ' last row returned by Select wins. Example: KousyuNbr values 3, 1 and 1 give
                    ' a minimum of 1. Two rows match, and the second row's columnName value is
                    ' returned.
                    For Each row As DataRow In dr
                        resStr = row(columnName).ToString()
                    Next

                End If

            Catch ex As Exception

                Logger.WriteError(ex)
                ' The bare Throw rethrows after logging and keeps the original stack trace.
                Throw

            End Try

            Return resStr

        End Function

        ''' <summary>
        ''' ビジネスオブジェクトの初期化(基本情報)
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub ClearWorkTableBasic()

            ' Empties _workExpensesBasic first, so the Add calls below start from no keys.
            Try

                ' 各棟のBLImpl情報をクリア
                _workExpensesBasic.Clear()

                '各棟のデータをビジネスに追加
                For i As Integer = 0 To 10

                    Dim areaId As String
                    areaId = CommonDocumentPrint.ChangeStrings(i, 2)

                    ' Each area number from 0 to 10 gets its own new DocumentPrintEntity, eleven
                    ' in all, keyed by ChangeStrings(i, 2).
                    Dim documentPrintEntity As New DocumentPrintEntity

                    _workExpensesBasic.Add(areaId, documentPrintEntity)

                Next

            Catch ex As Exception

                ' Unlike the other Clear routines, this one does not rethrow. The error is logged
                ' and shown to the user, and the caller carries on with whatever entries were
                ' added before the failure.
                Logger.WriteError(ex)
                ExceptionScreen.Display(ex)

            End Try

        End Sub

        ''' <summary>
        ''' 対象棟のビジネスオブジェクト(本体細目からのデータ)の初期化(単体出力用)
        ''' </summary>
        ''' <param name="areaCnt">棟数</param>
        ''' <remarks></remarks>
        Private Sub ClearReportDirectConstructionCosts(ByVal areaCnt As Integer)

            ' Pads the area number to two characters, so 3 becomes "03" and 10 stays "10". This
            ' key selects the area's entry in the three _workAllChoku tables.
            Dim index As String = areaCnt.ToString().PadLeft(2, "0"c)

            Try

                ' The _report tables are keyed by cost code only, not by area, so they hold one
                ' area's figures at a time. The same twelve codes (00, 02 to 11 and 15) are zeroed
                ' in S1, T1 and T2; any other code keeps its previous value.
                _workAllChokuS1(index) = 0

                _reportDirectConstructionCostsS1.Item("00") = 0
                _reportDirectConstructionCostsS1.Item("02") = 0
                _reportDirectConstructionCostsS1.Item("03") = 0
                _reportDirectConstructionCostsS1.Item("04") = 0
                _reportDirectConstructionCostsS1.Item("07") = 0
                _reportDirectConstructionCostsS1.Item("05") = 0
                _reportDirectConstructionCostsS1.Item("06") = 0
                _reportDirectConstructionCostsS1.Item("08") = 0
                _reportDirectConstructionCostsS1.Item("09") = 0
                _reportDirectConstructionCostsS1.Item("10") = 0
                _reportDirectConstructionCostsS1.Item("11") = 0
                _reportDirectConstructionCostsS1.Item("15") = 0

                _workAllChokuT1(index) = 0

                _reportDirectConstructionCostsT1.Item("00") = 0
                _reportDirectConstructionCostsT1.Item("02") = 0
                _reportDirectConstructionCostsT1.Item("03") = 0
                _reportDirectConstructionCostsT1.Item("04") = 0
                _reportDirectConstructionCostsT1.Item("07") = 0
                _reportDirectConstructionCostsT1.Item("05") = 0
                _reportDirectConstructionCostsT1.Item("06") = 0
                _reportDirectConstructionCostsT1.Item("08") = 0
                _reportDirectConstructionCostsT1.Item("09") = 0
                _reportDirectConstructionCostsT1.Item("10") = 0
                _reportDirectConstructionCostsT1.Item("11") = 0
                _reportDirectConstructionCostsT1.Item("15") = 0

                _workAllChokuT2(index) = 0

                _reportDirectConstructionCostsT2.Item("00") = 0
                _reportDirectConstructionCostsT2.Item("02") = 0
                _reportDirectConstructionCostsT2.Item("03") = 0
                _reportDirectConstructionCostsT2.Item("04") = 0
                _reportDirectConstructionCostsT2.Item("07") = 0
                _reportDirectConstructionCostsT2.Item("05") = 0
                _reportDirectConstructionCostsT2.Item("06") = 0
                _reportDirectConstructionCostsT2.Item("08") = 0
                _reportDirectConstructionCostsT2.Item("09") = 0
                _reportDirectConstructionCostsT2.Item("10") = 0
                _reportDirectConstructionCostsT2.Item("11") = 0
                _reportDirectConstructionCostsT2.Item("15") = 0


            Catch ex As Exception

                Logger.WriteError(ex)
                Throw (ex)

            End Try

        End Sub

        ''' <summary>
        ''' 対象棟のビジネスオブジェクト(共通仮設費)の初期化(単体出力用)
        ''' </summary>
        ''' <param name="areaCnt">棟数</param>
        ''' <remarks></remarks>
        Private Sub ClearReportCommonTemporaryConstruction(ByVal areaCnt As Integer)

            Dim index As String = areaCnt.ToString().PadLeft(2, "0"c)

            Try

                ' Entries are addressed by a group key ("E", "F" or "8") plus a code. The three
                ' families do not reset identical sets. Only S1 clears ("E", "22"). T1 clears
                ' ("8", "00"), while S1 and T2 clear ("8", "14"). Entries outside these lists keep
                ' their values.
                _reportCommonTemporaryConstructionS1.Item("E", "20") = 0
                _reportCommonTemporaryConstructionS1.Item("E", "27") = 0
                _reportCommonTemporaryConstructionS1.Item("E", "25") = 0
                _reportCommonTemporaryConstructionS1.Item("E", "22") = 0
                _reportCommonTemporaryConstructionS1.Item("E", "29") = 0
                _reportCommonTemporaryConstructionS1.Item("F", AllFTotalCode) = 0
                _reportCommonTemporaryConstructionS1.Item("F", "42") = 0
                _reportCommonTemporaryConstructionS1.Item("F", "47") = 0
                _reportCommonTemporaryConstructionS1.Item("F", "45") = 0
                _reportCommonTemporaryConstructionS1.Item("F", "49") = 0
                _reportCommonTemporaryConstructionS1.Item("8", "14") = 0

                _reportCommonTemporaryConstructionT1.Item("E", "20") = 0
                _reportCommonTemporaryConstructionT1.Item("E", "27") = 0
                _reportCommonTemporaryConstructionT1.Item("E", "25") = 0
                _reportCommonTemporaryConstructionT1.Item("E", "29") = 0
                _reportCommonTemporaryConstructionT1.Item("F", AllFTotalCode) = 0
                _reportCommonTemporaryConstructionT1.Item("F", "42") = 0
                _reportCommonTemporaryConstructionT1.Item("F", "47") = 0
                _reportCommonTemporaryConstructionT1.Item("F", "45") = 0
                _reportCommonTemporaryConstructionT1.Item("F", "49") = 0
                _reportCommonTemporaryConstructionT1.Item("8", "00") = 0

                _reportCommonTemporaryConstructionT2.Item("E", "20") = 0
                _reportCommonTemporaryConstructionT2.Item("E", "27") = 0
                _reportCommonTemporaryConstructionT2.Item("E", "25") = 0
                _reportCommonTemporaryConstructionT2.Item("E", "29") = 0
                _reportCommonTemporaryConstructionT2.Item("F", AllFTotalCode) = 0
                _reportCommonTemporaryConstructionT2.Item("F", "42") = 0
                _reportCommonTemporaryConstructionT2.Item("F", "47") = 0
                _reportCommonTemporaryConstructionT2.Item("F", "45") = 0
                _reportCommonTemporaryConstructionT2.Item("F", "49") = 0
                _reportCommonTemporaryConstructionT2.Item("8", "14") = 0


            Catch ex As Exception

                Logger.WriteError(ex)
                Throw (ex)

            End Try

        End Sub
        ''' <summary>
        ''' ビジネスオブジェクトの初期化(建物書込/外構書込)
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub ClearWorkTableT()

            Try

                ' The T1 work tables are emptied outright, while the display tables below are
                ' zeroed key by key for every area.
                _workExpensesDirectT1.Clear()
                _workExpensesCommonT1.Clear()
                _workAllChokuT1.Clear()

                ' For each area from 0 to 10, zeroes twelve direct-cost codes and ten common-cost
                ' codes in the T1 display tables. The common set uses code "53" where the S1 set
                ' in ClearWorkTableS uses "47".
                For i As Integer = 0 To 10


                    Dim areaId As String
                    areaId = CommonDocumentPrint.ChangeStrings(i, 2)

                    _dispExpensesDirectT1(areaId, "00") = 0
                    _dispExpensesDirectT1(areaId, "02") = 0
                    _dispExpensesDirectT1(areaId, "03") = 0
                    _dispExpensesDirectT1(areaId, "04") = 0
                    _dispExpensesDirectT1(areaId, "07") = 0
                    _dispExpensesDirectT1(areaId, "05") = 0
                    _dispExpensesDirectT1(areaId, "06") = 0
                    _dispExpensesDirectT1(areaId, "08") = 0
                    _dispExpensesDirectT1(areaId, "09") = 0
                    _dispExpensesDirectT1(areaId, "10") = 0
                    _dispExpensesDirectT1(areaId, "11") = 0
                    _dispExpensesDirectT1(areaId, "15") = 0

                    _dispExpensesCommonT1(areaId, "20") = 0
                    _dispExpensesCommonT1(areaId, "27") = 0
                    _dispExpensesCommonT1(areaId, "25") = 0
                    _dispExpensesCommonT1(areaId, "29") = 0
                    _dispExpensesCommonT1(areaId, AllFTotalCode) = 0
                    _dispExpensesCommonT1(areaId, "42") = 0
                    _dispExpensesCommonT1(areaId, "53") = 0
                    _dispExpensesCommonT1(areaId, "45") = 0
                    _dispExpensesCommonT1(areaId, "49") = 0
                    _dispExpensesCommonT1(areaId, "14") = 0
                Next

                For i As Integer = 0 To 10

                    If _workAllChokuT1.Count = 0 Then
                        _workAllChokuT1.Add(CommonDocumentPrint.ChangeStrings(i, 2), 0)
                    End If
                    If _workConstructionT1.Count = 0 Then
                        _workConstructionT1.Add(CommonDocumentPrint.ChangeStrings(i, 2), 0)
                    End If

                Next

                ' Resets the T2 family as well, so a single call clears both T1 and T2. A caller
                ' that must keep T2 intact needs a different routine.
                ClearWorkTableT2()

            Catch ex As Exception

                Logger.WriteError(ex)
                Throw (ex)

            End Try

        End Sub
        ''' <summary>
        ''' ビジネスオブジェクトの初期化(変更)
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub ClearWorkTableT2()

            Try

                ' Follows the same layout as the T1 reset: the work tables are emptied, then the
                ' display tables are zeroed for areas 0 to 10. It uses the same twelve direct
                ' codes and the same ten common codes, including "53".
                _workExpensesDirectT2.Clear()
                _workExpensesCommonT2.Clear()
                _workAllChokuT2.Clear()

                For i As Integer = 0 To 10

                    Dim areaId As String
                    areaId = CommonDocumentPrint.ChangeStrings(i, 2)

                    _dispExpensesDirectT2(areaId, "00") = 0
                    _dispExpensesDirectT2(areaId, "02") = 0
                    _dispExpensesDirectT2(areaId, "03") = 0
                    _dispExpensesDirectT2(areaId, "04") = 0
                    _dispExpensesDirectT2(areaId, "07") = 0
                    _dispExpensesDirectT2(areaId, "05") = 0
                    _dispExpensesDirectT2(areaId, "06") = 0
                    _dispExpensesDirectT2(areaId, "08") = 0
                    _dispExpensesDirectT2(areaId, "09") = 0
                    _dispExpensesDirectT2(areaId, "10") = 0
                    _dispExpensesDirectT2(areaId, "11") = 0
                    _dispExpensesDirectT2(areaId, "15") = 0

                    _dispExpensesCommonT2(areaId, "20") = 0
                    _dispExpensesCommonT2(areaId, "27") = 0
                    _dispExpensesCommonT2(areaId, "25") = 0
                    _dispExpensesCommonT2(areaId, "29") = 0
                    _dispExpensesCommonT2(areaId, AllFTotalCode) = 0
                    _dispExpensesCommonT2(areaId, "42") = 0
                    _dispExpensesCommonT2(areaId, "53") = 0
                    _dispExpensesCommonT2(areaId, "45") = 0
                    _dispExpensesCommonT2(areaId, "49") = 0
                    _dispExpensesCommonT2(areaId, "14") = 0
                Next

                For i As Integer = 0 To 10

                    If _workAllChokuT2.Count = 0 Then
                        _workAllChokuT2.Add(CommonDocumentPrint.ChangeStrings(i, 2), 0)
                    End If
                    If _workConstructionT2.Count = 0 Then
                        _workConstructionT2.Add(CommonDocumentPrint.ChangeStrings(i, 2), 0)
                    End If

                Next

            Catch ex As Exception

                Logger.WriteError(ex)
                Throw (ex)

            End Try

        End Sub
        ''' <summary>
        ''' ビジネスオブジェクトの初期化(住宅書込)
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub ClearWorkTableS()

            Try

                ' Resets the S1 family. Unlike T1 and T2, its direct and common work tables are
                ' also zeroed per area after being emptied, and they are addressed by integer
                ' columns rather than code strings.
                _workExpensesDirectS1.Clear()
                _workExpensesCommonS1.Clear()
                _workAllChokuS1.Clear()

                For i As Integer = 0 To 10

                    Dim areaId As String
                    areaId = CommonDocumentPrint.ChangeStrings(i, 2)

                    ' Direct work columns run from 4 to 14 (eleven columns) and common work
                    ' columns from 15 to 24 (ten columns), so the two ranges do not overlap.
                    _workExpensesDirectS1(areaId, 4) = 0
                    _workExpensesDirectS1(areaId, 5) = 0
                    _workExpensesDirectS1(areaId, 6) = 0
                    _workExpensesDirectS1(areaId, 7) = 0
                    _workExpensesDirectS1(areaId, 8) = 0
                    _workExpensesDirectS1(areaId, 9) = 0
                    _workExpensesDirectS1(areaId, 10) = 0
                    _workExpensesDirectS1(areaId, 11) = 0
                    _workExpensesDirectS1(areaId, 12) = 0
                    _workExpensesDirectS1(areaId, 13) = 0
                    _workExpensesDirectS1(areaId, 14) = 0

                    _workExpensesCommonS1(areaId, 15) = 0
                    _workExpensesCommonS1(areaId, 16) = 0
                    _workExpensesCommonS1(areaId, 17) = 0
                    _workExpensesCommonS1(areaId, 18) = 0
                    _workExpensesCommonS1(areaId, 19) = 0
                    _workExpensesCommonS1(areaId, 20) = 0
                    _workExpensesCommonS1(areaId, 21) = 0
                    _workExpensesCommonS1(areaId, 22) = 0
                    _workExpensesCommonS1(areaId, 23) = 0
                    _workExpensesCommonS1(areaId, 24) = 0

                    ' The display tables use the same twelve direct codes as T1 and T2. The common
                    ' set has "47" in the place where the T families have "53".
                    _dispExpensesDirectS1(areaId, "00") = 0
                    _dispExpensesDirectS1(areaId, "02") = 0
                    _dispExpensesDirectS1(areaId, "03") = 0
                    _dispExpensesDirectS1(areaId, "04") = 0
                    _dispExpensesDirectS1(areaId, "07") = 0
                    _dispExpensesDirectS1(areaId, "05") = 0
                    _dispExpensesDirectS1(areaId, "06") = 0
                    _dispExpensesDirectS1(areaId, "08") = 0
                    _dispExpensesDirectS1(areaId, "09") = 0
                    _dispExpensesDirectS1(areaId, "10") = 0
                    _dispExpensesDirectS1(areaId, "11") = 0
                    _dispExpensesDirectS1(areaId, "15") = 0

                    _dispExpensesCommonS1(areaId, "20") = 0
                    _dispExpensesCommonS1(areaId, "27") = 0
                    _dispExpensesCommonS1(areaId, "25") = 0
                    _dispExpensesCommonS1(areaId, "29") = 0
                    _dispExpensesCommonS1(areaId, AllFTotalCode) = 0
                    _dispExpensesCommonS1(areaId, "42") = 0
                    _dispExpensesCommonS1(areaId, "47") = 0
                    _dispExpensesCommonS1(areaId, "45") = 0
                    _dispExpensesCommonS1(areaId, "49") = 0
                    _dispExpensesCommonS1(areaId, "14") = 0

                Next

                For i As Integer = 0 To 10

                    If _workAllChokuS1.Count = 0 Then
                        _workAllChokuS1.Add(CommonDocumentPrint.ChangeStrings(i, 2), 0)
                    End If
                    If _workConstructionS1.Count = 0 Then
                        _workConstructionS1.Add(CommonDocumentPrint.ChangeStrings(i, 2), 0)
                    End If
                Next


            Catch ex As Exception

                Logger.WriteError(ex)
                Throw ex

            End Try


        End Sub


        ''' <summary>
        ''' Zeroes only the T2 display tables, for areas 0 to 10. The keys are built by
        ''' ChangeStrings from the integers 4 to 14 (direct) and 15 to 24 (common), the same numeric
        ''' ranges ClearWorkTableS uses for its S1 work columns.
        ''' </summary>
        Private Sub ClearDispTable()

            Try

                For i As Integer = 0 To 10

                    Dim areaId As String
                    areaId = CommonDocumentPrint.ChangeStrings(i, 2)

                    _dispExpensesDirectT2(areaId, CommonDocumentPrint.ChangeStrings(4, 2)) = 0
                    _dispExpensesDirectT2(areaId, CommonDocumentPrint.ChangeStrings(5, 2)) = 0
                    _dispExpensesDirectT2(areaId, CommonDocumentPrint.ChangeStrings(6, 2)) = 0
                    _dispExpensesDirectT2(areaId, CommonDocumentPrint.ChangeStrings(7, 2)) = 0
                    _dispExpensesDirectT2(areaId, CommonDocumentPrint.ChangeStrings(8, 2)) = 0
                    _dispExpensesDirectT2(areaId, CommonDocumentPrint.ChangeStrings(9, 2)) = 0
                    _dispExpensesDirectT2(areaId, CommonDocumentPrint.ChangeStrings(10, 2)) = 0
                    _dispExpensesDirectT2(areaId, CommonDocumentPrint.ChangeStrings(11, 2)) = 0
                    _dispExpensesDirectT2(areaId, CommonDocumentPrint.ChangeStrings(12, 2)) = 0
                    _dispExpensesDirectT2(areaId, CommonDocumentPrint.ChangeStrings(13, 2)) = 0
                    _dispExpensesDirectT2(areaId, CommonDocumentPrint.ChangeStrings(14, 2)) = 0

                    _dispExpensesCommonT2(areaId, CommonDocumentPrint.ChangeStrings(15, 2)) = 0
                    _dispExpensesCommonT2(areaId, CommonDocumentPrint.ChangeStrings(16, 2)) = 0
                    _dispExpensesCommonT2(areaId, CommonDocumentPrint.ChangeStrings(17, 2)) = 0
                    _dispExpensesCommonT2(areaId, CommonDocumentPrint.ChangeStrings(18, 2)) = 0
                    _dispExpensesCommonT2(areaId, CommonDocumentPrint.ChangeStrings(19, 2)) = 0
                    _dispExpensesCommonT2(areaId, CommonDocumentPrint.ChangeStrings(20, 2)) = 0
                    _dispExpensesCommonT2(areaId, CommonDocumentPrint.ChangeStrings(21, 2)) = 0
                    _dispExpensesCommonT2(areaId, CommonDocumentPrint.ChangeStrings(22, 2)) = 0
                    _dispExpensesCommonT2(areaId, CommonDocumentPrint.ChangeStrings(23, 2)) = 0
                    _dispExpensesCommonT2(areaId, CommonDocumentPrint.ChangeStrings(24, 2)) = 0

                Next

            Catch ex As Exception

                Logger.WriteError(ex)
                Throw (ex)

            End Try


        End Sub

        ''' <summary>
        ''' Zeroes four caller-supplied cost tables for every key in _AreaList.Area. The tables are
        ''' changed in place, and no parameter is reassigned. The code keys come from
        ''' _calckeihiList.CalcKeihi for the two calculation tables and from _keihiList.Keihi for
        ''' the two report tables. With an empty area list, nothing is reset.
        ''' </summary>
        Private Sub ClearDirectCommonCosts(ByRef directConstructionCosts As Dic3(Of String, String, Decimal), ByRef commonTemporaryConstruction As Dic4(Of String, String, String, Decimal), ByRef reportDirectConstructionCosts As Dic3(Of String, String, Decimal), ByRef reportCommonTemporaryConstruction As Dic4(Of String, String, String, Decimal))

            Try

                For Each AreaIDItem In _AreaList.Area.Keys

                    For Each calckeihiItem In _calckeihiList.CalcKeihi.Keys
                        ' Direct calculation keys get a "D" prefix, so a CalcKeihi key "03"
                        ' becomes "D03". After the loop, "99" is zeroed as an extra key for the
                        ' area.
                        directConstructionCosts.Item(AreaIDItem, "D" + calckeihiItem) = 0
                    Next

                    directConstructionCosts.Item(AreaIDItem, "99") = 0

                Next

                For Each areaIDItem In _AreaList.Area.Keys

                    For Each keihiItem In _keihiList.Keihi.Keys

                        ' Report direct keys are the Keihi keys as they stand, with no prefix,
                        ' plus "99" per area.
                        reportDirectConstructionCosts.Item(areaIDItem, keihiItem) = 0

                    Next

                    reportDirectConstructionCosts.Item(areaIDItem, "99") = 0

                Next

                For Each areaIDItem In _AreaList.Area.Keys

                    For Each himokuItem In _himokuList.n

                        For Each calckeihiItem In _calckeihiList.CalcKeihi.Keys

                            ' Common temporary keys combine the area, the Key of each item in
                            ' _himokuList.n, and a CalcKeihi key with no "D" prefix. Code "00" is
                            ' also zeroed for each item.
                            commonTemporaryConstruction.Item(areaIDItem, himokuItem.Key, calckeihiItem) = 0

                        Next

                        commonTemporaryConstruction.Item(areaIDItem, himokuItem.Key, "00") = 0

                    Next

                Next

                For Each areaIDItem In _AreaList.Area.Keys

                    For Each himokuItem In _himokuList.n

                        For Each keihiItem In _keihiList.Keihi.Keys

                            ' The report common table gets no extra key, only the Keihi keys for
                            ' each area and item.
                            reportCommonTemporaryConstruction.Item(areaIDItem, himokuItem.Key, keihiItem) = 0

                        Next

                    Next

                Next

            Catch ex As Exception

                Logger.WriteError(ex)
                Throw ex

            End Try

        End Sub

#End Region

    End Class

End Namespace
