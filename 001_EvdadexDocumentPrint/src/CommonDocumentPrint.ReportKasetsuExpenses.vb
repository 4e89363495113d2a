' Adds an amount into a report cost table, choosing the cell from an 8-character expense code.
' Each accepted call adds kingaku to a cell in the himoku row and the same amount to a cell in row
' "F", so row F gathers the amounts of every himoku passed in. The Dic3 overloads read the code
' one character at a time. CalcReportKasetsuTotal puts everything it accepts in column "00" (F
' "40"), while CalcReportKasetsuExpensesCosts spreads codes over separate columns, with F at the
' column plus 40. The Dic4 overload keys by workArea, matches whole codes and can hit several
' columns per call. The methods keep no state of their own, and errors are logged and rethrown.
Option Explicit On
Option Infer Off

Imports Utility = Tortalix.Standard.CommonFunctions
Imports Log = Tortalix.Standard.Logging.Logger
Imports Tortalix.Standard.Data

Partial Public Class CommonDocumentPrint


#Region "経費計算 ※経費"



    ''' <summary>
    ''' 工作物制作費　計算処理
    ''' </summary>
    ''' <param name="commonTemporaryConstructionCosts"></param>
    ''' <param name="keihiKbn"></param>
    ''' <param name="kingaku"></param>
    ''' <param name="himoku"></param>
    Public Shared Sub CalcReportKasetsuTotal(ByRef commonTemporaryConstructionCosts As Dic3(Of String, String, Decimal), ByVal keihiKbn As String, ByVal kingaku As Decimal, ByVal himoku As String)

        ' Accepted codes add kingaku to the himoku row in column "00" and to row F in column "40";
        ' rejected codes leave the table unchanged. Because both cells move together, F "40" grows
        ' by exactly what column "00" grows across all himoku passed in.
        Try

            ' Each kei variable holds one character of the code by position, kei1 being the first;
            ' for "41000000", kei1 is "4" and kei2 is "1".
            Dim kei1 As String = Tortalix.Standard.CommonFunctions.Substring(keihiKbn, 0, 1)
            Dim kei2 As String = Tortalix.Standard.CommonFunctions.Substring(keihiKbn, 1, 1)
            Dim kei3 As String = Tortalix.Standard.CommonFunctions.Substring(keihiKbn, 2, 1)
            Dim kei4 As String = Tortalix.Standard.CommonFunctions.Substring(keihiKbn, 3, 1)
            Dim kei5 As String = Tortalix.Standard.CommonFunctions.Substring(keihiKbn, 4, 1)
            Dim kei6 As String = Tortalix.Standard.CommonFunctions.Substring(keihiKbn, 5, 1)
            Dim kei7 As String = Tortalix.Standard.CommonFunctions.Substring(keihiKbn, 6, 1)
            Dim kei8 As String = Tortalix.Standard.CommonFunctions.Substring(keihiKbn, 7, 1)


            ' 運搬No
            Select Case kei1
                ' Codes starting with 1, 2 or 3 are accepted whatever their other digits;
                ' "30000000" with kingaku 500 adds 500 to both cells.
                Case "1"
                    commonTemporaryConstructionCosts(himoku, "00") = commonTemporaryConstructionCosts(himoku, "00") + kingaku
                    commonTemporaryConstructionCosts("F", "40") = commonTemporaryConstructionCosts("F", "40") + kingaku
                Case "2"
                    commonTemporaryConstructionCosts(himoku, "00") = commonTemporaryConstructionCosts(himoku, "00") + kingaku
                    commonTemporaryConstructionCosts("F", "40") = commonTemporaryConstructionCosts("F", "40") + kingaku
                Case "3"
                    commonTemporaryConstructionCosts(himoku, "00") = commonTemporaryConstructionCosts(himoku, "00") + kingaku
                    commonTemporaryConstructionCosts("F", "40") = commonTemporaryConstructionCosts("F", "40") + kingaku
                ' Under a leading 4 only the second digit matters: 1 to 4 are accepted, and any
                ' other second digit adds nothing.
                Case "4"
                    ' 経費No
                    Select Case kei2
                        Case "1"
                            commonTemporaryConstructionCosts(himoku, "00") = commonTemporaryConstructionCosts(himoku, "00") + kingaku
                            commonTemporaryConstructionCosts("F", "40") = commonTemporaryConstructionCosts("F", "40") + kingaku
                        Case "2"
                            commonTemporaryConstructionCosts(himoku, "00") = commonTemporaryConstructionCosts(himoku, "00") + kingaku
                            commonTemporaryConstructionCosts("F", "40") = commonTemporaryConstructionCosts("F", "40") + kingaku
                        Case "3"
                            commonTemporaryConstructionCosts(himoku, "00") = commonTemporaryConstructionCosts(himoku, "00") + kingaku
                            commonTemporaryConstructionCosts("F", "40") = commonTemporaryConstructionCosts("F", "40") + kingaku
                        Case "4"
                            commonTemporaryConstructionCosts(himoku, "00") = commonTemporaryConstructionCosts(himoku, "00") + kingaku
                            commonTemporaryConstructionCosts("F", "40") = commonTemporaryConstructionCosts("F", "40") + kingaku
                    End Select
                ' A leading 5 or 6 is matched but adds nothing, as does any first character
                ' outside 1 to 7.
                Case "5"
                Case "6"
                Case "7"
                    ' Only the second, fifth and sixth digits are tested, so "70001100" passes
                    ' while "70110101" fails on its fifth digit.
                    If kei2 = "0" AndAlso kei5 = "1" AndAlso kei6 = "1" Then
                        commonTemporaryConstructionCosts(himoku, "00") = commonTemporaryConstructionCosts(himoku, "00") + kingaku
                        commonTemporaryConstructionCosts("F", "40") = commonTemporaryConstructionCosts("F", "40") + kingaku
                    End If
            End Select

        Catch ex As Exception
            ' Throw without an operand keeps the original stack trace, and any addition made
            ' before the failure stays in the caller's table.
            Log.WriteError(ex)
            Throw
        End Try

    End Sub


    ''' <summary>
    ''' 工作物制作費　計算処理
    ''' </summary>
    ''' <param name="commonTemporaryConstructionCosts"></param>
    ''' <param name="keihiKbn"></param>
    ''' <param name="kingaku"></param>
    ''' <param name="himoku"></param>
    Public Shared Sub CalcReportKasetsuExpensesCosts(ByRef commonTemporaryConstructionCosts As Dic3(Of String, String, Decimal), ByVal keihiKbn As String, ByVal kingaku As Decimal, ByVal himoku As String)

        ' The digit split is the same as in CalcReportKasetsuTotal, but each accepted code gets
        ' its own column, and row F uses that column number plus 40, so "02" pairs with F "42".
        Try

            Dim kei1 As String = Tortalix.Standard.CommonFunctions.Substring(keihiKbn, 0, 1)
            Dim kei2 As String = Tortalix.Standard.CommonFunctions.Substring(keihiKbn, 1, 1)
            Dim kei3 As String = Tortalix.Standard.CommonFunctions.Substring(keihiKbn, 2, 1)
            Dim kei4 As String = Tortalix.Standard.CommonFunctions.Substring(keihiKbn, 3, 1)
            Dim kei5 As String = Tortalix.Standard.CommonFunctions.Substring(keihiKbn, 4, 1)
            Dim kei6 As String = Tortalix.Standard.CommonFunctions.Substring(keihiKbn, 5, 1)
            Dim kei7 As String = Tortalix.Standard.CommonFunctions.Substring(keihiKbn, 6, 1)
            Dim kei8 As String = Tortalix.Standard.CommonFunctions.Substring(keihiKbn, 7, 1)

            ' 運搬No
            Select Case kei1
                ' A leading 1 is matched but adds nothing here, although CalcReportKasetsuTotal
                ' counts it.
                Case "1"
                Case "2"
                    ' For example, "20000000" with kingaku 300 and himoku "A" adds 300 to (A,
                    ' "02") and to (F, "42").
                    commonTemporaryConstructionCosts(himoku, "02") = commonTemporaryConstructionCosts(himoku, "02") + kingaku
                    commonTemporaryConstructionCosts("F", "42") = commonTemporaryConstructionCosts("F", "42") + kingaku
                Case "3"
                    commonTemporaryConstructionCosts(himoku, "06") = commonTemporaryConstructionCosts(himoku, "06") + kingaku
                    commonTemporaryConstructionCosts("F", "46") = commonTemporaryConstructionCosts("F", "46") + kingaku
                Case "4"
                    ' 経費No
                    Select Case kei2
                        Case "1"
                            commonTemporaryConstructionCosts(himoku, "03") = commonTemporaryConstructionCosts(himoku, "03") + kingaku
                            commonTemporaryConstructionCosts("F", "43") = commonTemporaryConstructionCosts("F", "43") + kingaku
                        Case "2"
                            commonTemporaryConstructionCosts(himoku, "04") = commonTemporaryConstructionCosts(himoku, "04") + kingaku
                            commonTemporaryConstructionCosts("F", "44") = commonTemporaryConstructionCosts("F", "44") + kingaku
                        Case "3"
                            commonTemporaryConstructionCosts(himoku, "05") = commonTemporaryConstructionCosts(himoku, "05") + kingaku
                            commonTemporaryConstructionCosts("F", "45") = commonTemporaryConstructionCosts("F", "45") + kingaku
                        ' A second digit of 4 adds nothing here, although CalcReportKasetsuTotal
                        ' counts it.
                        Case "4"
                    End Select
                Case "5"
                    commonTemporaryConstructionCosts(himoku, "08") = commonTemporaryConstructionCosts(himoku, "08") + kingaku
                    commonTemporaryConstructionCosts("F", "48") = commonTemporaryConstructionCosts("F", "48") + kingaku
                ' A leading 6 needs a second digit of 5 or 6: "65..." goes to 09/49 and "66..." to
                ' 11/51, and any other second digit adds nothing.
                Case "6"
                    ' 経費No
                    Select Case kei2
                        Case "5"
                            commonTemporaryConstructionCosts(himoku, "09") = commonTemporaryConstructionCosts(himoku, "09") + kingaku
                            commonTemporaryConstructionCosts("F", "49") = commonTemporaryConstructionCosts("F", "49") + kingaku
                        Case "6"
                            commonTemporaryConstructionCosts(himoku, "11") = commonTemporaryConstructionCosts(himoku, "11") + kingaku
                            commonTemporaryConstructionCosts("F", "51") = commonTemporaryConstructionCosts("F", "51") + kingaku
                    End Select
                Case "7"
                    ' The three patterns differ in at least one digit, so at most one fires:
                    ' "70110101" goes to 10/50, "70001100" to 07/47 and "70111001" to 15/55. Any
                    ' other code starting with 7 adds nothing.
                    If kei2 = "0" AndAlso kei3 = "1" AndAlso kei4 = "1" AndAlso kei5 = "0" AndAlso kei6 = "1" AndAlso kei7 = "0" AndAlso kei8 = "1" Then
                        commonTemporaryConstructionCosts(himoku, "10") = commonTemporaryConstructionCosts(himoku, "10") + kingaku
                        commonTemporaryConstructionCosts("F", "50") = commonTemporaryConstructionCosts("F", "50") + kingaku
                    End If
                    If kei2 = "0" AndAlso kei3 = "0" AndAlso kei4 = "0" AndAlso kei5 = "1" AndAlso kei6 = "1" AndAlso kei7 = "0" AndAlso kei8 = "0" Then
                        commonTemporaryConstructionCosts(himoku, "07") = commonTemporaryConstructionCosts(himoku, "07") + kingaku
                        commonTemporaryConstructionCosts("F", "47") = commonTemporaryConstructionCosts("F", "47") + kingaku
                    End If
                    If kei2 = "0" AndAlso kei3 = "1" AndAlso kei4 = "1" AndAlso kei5 = "1" AndAlso kei6 = "0" AndAlso kei7 = "0" AndAlso kei8 = "1" Then
                        commonTemporaryConstructionCosts(himoku, "15") = commonTemporaryConstructionCosts(himoku, "15") + kingaku
                        commonTemporaryConstructionCosts("F", "55") = commonTemporaryConstructionCosts("F", "55") + kingaku
                    End If
            End Select

        Catch ex As Exception
            Log.WriteError(ex)
            Throw
        End Try

    End Sub

    ' 20220610 名古屋対応 ST
    ''' <summary>
    ''' 工作物制作費　計算処理
    ''' </summary>
    ''' <param name="commonTemporaryConstructionCosts"> 仮設費（名古屋）格納変数 </param>
    ''' <param name="keihiKbn">       経費ID（8桁）</param>
    ''' <param name="kingaku">        金額 </param>
    ''' <param name="himoku">        費目 </param>
    ''' <param name="workArea">       作業区分 </param>
    ''' <remarks></remarks>
    Public Shared Sub CalcReportKasetsuExpensesCosts(ByRef commonTemporaryConstructionCosts As Dic4(Of String, String, String, Decimal), ByVal keihiKbn As String, ByVal kingaku As Decimal, ByVal himoku As String, ByVal workArea As String)

        Dim purFlg As Boolean = False

        ' Here cells are keyed by workArea, himoku and column, and the F row uses the same column
        ' number as the himoku row, with no offset of 40. The Selects below run one after another,
        ' so a single code can add to several columns in one call.
        Try

            ' 運搬No判定
            Select Case keihiKbn
                ' In this overload codes are compared as whole strings, not digit by digit, so a
                ' code must match exactly; the range "6" To "69999999" takes every code starting
                ' with 6.
                Case "50000101", "70000101"
                    ' For example, "50000101" with himoku "2" and kingaku 1000 adds 1000 to (w,
                    ' "2", "08") and to (w, "F", "08"). It skips Case Else, so nothing goes to
                    ' column 00.
                    commonTemporaryConstructionCosts(workArea, himoku, "08") = commonTemporaryConstructionCosts(workArea, himoku, "08") + kingaku
                    commonTemporaryConstructionCosts(workArea, "F", "08") = commonTemporaryConstructionCosts(workArea, "F", "08") + kingaku
                    purFlg = True
                Case "6" To "69999999"
                    commonTemporaryConstructionCosts(workArea, himoku, "09") = commonTemporaryConstructionCosts(workArea, himoku, "09") + kingaku
                    commonTemporaryConstructionCosts(workArea, "F", "09") = commonTemporaryConstructionCosts(workArea, "F", "09") + kingaku
                    purFlg = True
                Case Else
                    ' This check runs only for codes not matched above, and Exit Sub skips every
                    ' later block, so with himoku "8" such a code adds nothing to any column,
                    ' while "50000101", "70000101" and codes starting with 6 still go on.
                    If himoku = "8" Then
                        Exit Sub
                    End If
                    ' Every code not matched above lands in column 00 first, so codes such as
                    ' "20100000" or "70110000" are counted in 00 and again in the column picked
                    ' further down.
                    commonTemporaryConstructionCosts(workArea, himoku, "00") = commonTemporaryConstructionCosts(workArea, himoku, "00") + kingaku
                    commonTemporaryConstructionCosts(workArea, "F", "00") = commonTemporaryConstructionCosts(workArea, "F", "00") + kingaku
            End Select

            ' 経費区分判定
            Select Case keihiKbn
                ' These two codes change no amount in this Select; "70110000" is still added to
                ' column 03 by the next one.
                Case "10110000", "70110000"
                    purFlg = True
                Case "20100000"
                    commonTemporaryConstructionCosts(workArea, himoku, "02") = commonTemporaryConstructionCosts(workArea, himoku, "02") + kingaku
                    commonTemporaryConstructionCosts(workArea, "F", "02") = commonTemporaryConstructionCosts(workArea, "F", "02") + kingaku
                    purFlg = True
            End Select

            Select Case keihiKbn
                Case "41110000", "70110000"
                    commonTemporaryConstructionCosts(workArea, himoku, "03") = commonTemporaryConstructionCosts(workArea, himoku, "03") + kingaku
                    commonTemporaryConstructionCosts(workArea, "F", "03") = commonTemporaryConstructionCosts(workArea, "F", "03") + kingaku
                    purFlg = True
            End Select


            ' 運搬先判定はなし

            ' 中間処理場所判定
            Select Case keihiKbn
                Case "42111000"
                    commonTemporaryConstructionCosts(workArea, himoku, "04") = commonTemporaryConstructionCosts(workArea, himoku, "04") + kingaku
                    commonTemporaryConstructionCosts(workArea, "F", "04") = commonTemporaryConstructionCosts(workArea, "F", "04") + kingaku
                    purFlg = True
            End Select
            ' 最終処分場所判定
            Select Case keihiKbn
                Case "43111100"
                    commonTemporaryConstructionCosts(workArea, himoku, "05") = commonTemporaryConstructionCosts(workArea, himoku, "05") + kingaku
                    commonTemporaryConstructionCosts(workArea, "F", "05") = commonTemporaryConstructionCosts(workArea, "F", "05") + kingaku
                    purFlg = True
            End Select

            ' 最終処分場所・工作物・制作費区分（７）

            Select Case keihiKbn.Substring(0, 1)
                ' Any code whose first character is 3 is added to column 06, on top of the column
                ' 00 amount from Case Else above.
                Case "3"
                    commonTemporaryConstructionCosts(workArea, himoku, "06") = commonTemporaryConstructionCosts(workArea, himoku, "06") + kingaku
                    commonTemporaryConstructionCosts(workArea, "F", "06") = commonTemporaryConstructionCosts(workArea, "F", "06") + kingaku
                    purFlg = True
            End Select

            ' 現場環境費（通信運搬費）(旅費交通費区分）
            Select Case keihiKbn
                ' "70001100" also reached column 00 through Case Else, so it is counted twice: in
                ' 00 and in 07.
                Case "70001100"
                    commonTemporaryConstructionCosts(workArea, himoku, "07") = commonTemporaryConstructionCosts(workArea, himoku, "07") + kingaku
                    commonTemporaryConstructionCosts(workArea, "F", "07") = commonTemporaryConstructionCosts(workArea, "F", "07") + kingaku
                    purFlg = True
            End Select

            Select Case keihiKbn
                ' "50110101" is not among the codes in the first Select, so unlike "50000101" it
                ' is counted in column 00 as well as in 08.
                Case "50110101"
                    commonTemporaryConstructionCosts(workArea, himoku, "08") = commonTemporaryConstructionCosts(workArea, himoku, "08") + kingaku
                    commonTemporaryConstructionCosts(workArea, "F", "08") = commonTemporaryConstructionCosts(workArea, "F", "08") + kingaku
                    purFlg = True
            End Select


            ' Codes starting with "6" were already added to column 09 by the Select above.
            ' "70000101" is counted in column 09 as well as in column 08.
            If keihiKbn = "70000101" Then
                commonTemporaryConstructionCosts(workArea, himoku, "09") = commonTemporaryConstructionCosts(workArea, himoku, "09") + kingaku
                commonTemporaryConstructionCosts(workArea, "F", "09") = commonTemporaryConstructionCosts(workArea, "F", "09") + kingaku
                purFlg = True
            End If

            Select Case keihiKbn
                ' "44000000" changes no amount here; it was already added to column 00 through
                ' Case Else.
                Case "44000000"
                    purFlg = True
            End Select


            ' 金額区分判定は無し

        Catch ex As Exception
            ' The error is logged and rethrown with its stack trace kept, and every column filled
            ' before the failure keeps its addition.
            Log.WriteError(ex)
            Throw
        End Try

    End Sub

    ' 20220610 名古屋対応 ED

#End Region

End Class
