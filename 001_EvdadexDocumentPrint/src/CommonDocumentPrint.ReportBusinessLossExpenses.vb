' Adds an amount into running cost totals, choosing the target columns from an eight-character
' expense division code. Each match adds the amount twice: once under the given item key and once
' under the "E" row, which collects the total across items. The two Dic3 overloads give the "E"
' row a column 20 higher than the item column (for example "02" and "22"). The Dic4 overload also
' keys by work area and uses the same column on both rows. Callers pass one table across many
' calls. Every overload logs any exception and rethrows it.
Imports Tortalix.Standard
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Logging
Imports Evdadex.Operation
Imports Evdadex.Common
Imports Tortalix.Standard.Utilities
Imports Evdadex.ReportPrint
Imports Evdadex.Bussiness


Partial Public Class CommonDocumentPrint

    ''' <summary>
    ''' Reads the code one character at a time: kbn1 to kbn8 are the characters at positions 0 to 7,
    ''' and the first character picks the branch. A first character of "1", or one not listed, adds
    ''' nothing.
    ''' </summary>
    Public Shared Sub CalcReportBussinessLossKasetsuExpensesCosts(ByRef commonTemporaryConstructionCosts As Dic3(Of String, String, Decimal), _
                                                                  ByVal keihiKbn As String, _
                                                                  ByVal kingaku As Decimal, _
                                                                  ByVal himoku As String)

        Try
            Dim kbn1 As String = CommonFunctions.Substring(keihiKbn, 0, 1)
            Dim kbn2 As String = CommonFunctions.Substring(keihiKbn, 1, 1)
            Dim kbn3 As String = CommonFunctions.Substring(keihiKbn, 2, 1)
            Dim kbn4 As String = CommonFunctions.Substring(keihiKbn, 3, 1)
            Dim kbn5 As String = CommonFunctions.Substring(keihiKbn, 4, 1)
            Dim kbn6 As String = CommonFunctions.Substring(keihiKbn, 5, 1)
            Dim kbn7 As String = CommonFunctions.Substring(keihiKbn, 6, 1)
            Dim kbn8 As String = CommonFunctions.Substring(keihiKbn, 7, 1)
            ' Example: keihiKbn "42111000" with amount 500 has kbn1 "4" and kbn2 "2", so it adds
            ' 500 to (himoku, "04") and to ("E", "24").
            Select Case kbn1
                Case "1"
                Case "2"
                    commonTemporaryConstructionCosts(himoku, "02") += kingaku
                    commonTemporaryConstructionCosts("E", "22") += kingaku
                Case "3"
                    commonTemporaryConstructionCosts(himoku, "06") += kingaku
                    commonTemporaryConstructionCosts("E", "26") += kingaku
                Case "4"
                    ' Under "4", the second character picks column 03, 04 or 05. A second
                    ' character of "4", or any other value, adds nothing.
                    If kbn2 = "1" Then
                        commonTemporaryConstructionCosts(himoku, "03") += kingaku
                        commonTemporaryConstructionCosts("E", "23") += kingaku
                    ElseIf kbn2 = "2" Then
                        commonTemporaryConstructionCosts(himoku, "04") += kingaku
                        commonTemporaryConstructionCosts("E", "24") += kingaku
                    ElseIf kbn2 = "3" Then
                        commonTemporaryConstructionCosts(himoku, "05") += kingaku
                        commonTemporaryConstructionCosts("E", "25") += kingaku
                    ElseIf kbn2 = "4" Then
                        '何もしない
                    Else
                        '何もしない
                    End If
                Case "5"
                    commonTemporaryConstructionCosts(himoku, "08") += kingaku
                    commonTemporaryConstructionCosts("E", "28") += kingaku
                Case "6"
                    ' Only a second character of "5" or "6" adds anything here. Other "6x" codes
                    ' are skipped.
                    If kbn2 = "5" Then
                        commonTemporaryConstructionCosts(himoku, "09") += kingaku
                        commonTemporaryConstructionCosts("E", "29") += kingaku
                    ElseIf kbn2 = "6" Then
                        commonTemporaryConstructionCosts(himoku, "11") += kingaku
                        commonTemporaryConstructionCosts("E", "31") += kingaku
                    End If
                Case "7"

                    ' Each of the three checks needs the whole code to match. This one matches
                    ' "70110101", the next matches "70001100", and the last matches "70111001".
                    ' The patterns differ, so at most one of them adds the amount.
                    If kbn2 = "0" AndAlso kbn3 = "1" AndAlso kbn4 = "1" AndAlso kbn5 = "0" AndAlso kbn6 = "1" AndAlso kbn7 = "0" AndAlso kbn8 = "1" Then
                        commonTemporaryConstructionCosts(himoku, "10") += kingaku
                        commonTemporaryConstructionCosts("E", "30") += kingaku
                    End If
                    If kbn2 = "0" AndAlso kbn3 = "0" AndAlso kbn4 = "0" AndAlso kbn5 = "1" AndAlso kbn6 = "1" AndAlso kbn7 = "0" AndAlso kbn8 = "0" Then
                        commonTemporaryConstructionCosts(himoku, "07") += kingaku
                        commonTemporaryConstructionCosts("E", "27") += kingaku
                    End If
                    If kbn2 = "0" AndAlso kbn3 = "1" AndAlso kbn4 = "1" AndAlso kbn5 = "1" AndAlso kbn6 = "0" AndAlso kbn7 = "0" AndAlso kbn8 = "1" Then
                        commonTemporaryConstructionCosts(himoku, "15") += kingaku
                        commonTemporaryConstructionCosts("E", "35") += kingaku
                    End If
            End Select

        Catch ex As Exception
            ' Throw with no argument rethrows the original exception with its stack trace, after
            ' it has been logged.
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Matches whole code strings instead of single characters. The Select always adds to exactly
    ''' one column pair. The If blocks after it are independent checks, so one code can add the same
    ''' amount to more than one column.
    ''' </summary>
    Public Shared Sub CalcReportBussinessLossKasetsuExpensesCosts(ByRef commonTemporaryConstructionCosts As Dic3(Of String, String, Decimal), _
                                                              ByVal keihiKbn As String, _
                                                              ByVal kingaku As Decimal, _
                                                              ByVal himoku As String, _
                                                              ByVal breakdownDetailDataFlag As Integer)

        Dim flag As Boolean = False

        Try

            ' The range "6" To "69999999" compares strings, not numbers. Example: "61000000" falls
            ' inside it and goes to 09/29. "50000101" and "70000101" go to 08/28, and any other
            ' code goes to 00/20.
            Select Case keihiKbn '##1_09製造間接費一般管理費按分経費内訳　変更START
                Case "50000101", "70000101"
                    commonTemporaryConstructionCosts(himoku, "08") += kingaku
                    commonTemporaryConstructionCosts("E", "28") += kingaku
                    flag = True
                Case "6" To "69999999"
                    commonTemporaryConstructionCosts(himoku, "09") += kingaku
                    commonTemporaryConstructionCosts("E", "29") += kingaku
                    flag = True
                Case Else
                    commonTemporaryConstructionCosts(himoku, "00") += kingaku
                    commonTemporaryConstructionCosts("E", "20") += kingaku
            End Select
            ' For item "8", only the column chosen by the Select gets the amount, and none of the
            ' code checks below run.
            If himoku = "8" Then Exit Sub
            If breakdownDetailDataFlag = 0 Then '内訳データがない場合は科目按分経費（損益計上額）科目に計上##
                commonTemporaryConstructionCosts("E", "20") += kingaku
            End If
            ' Codes equal to BaseDivision or "70000000" add to column 01/21. This is on top of
            ' what the Select already added.
            If keihiKbn = BaseDivision OrElse keihiKbn = "70000000" Then
                commonTemporaryConstructionCosts(himoku, "01") += kingaku
                commonTemporaryConstructionCosts("E", "21") += kingaku
                flag = True
            End If

            If keihiKbn = "20000000" Then
                commonTemporaryConstructionCosts(himoku, "02") += kingaku
                commonTemporaryConstructionCosts("E", "22") += kingaku
                flag = True
            End If

            If keihiKbn = "41110000" OrElse keihiKbn = "70110000" OrElse keihiKbn = "41010000" OrElse keihiKbn = "70010000" Then
                commonTemporaryConstructionCosts(himoku, "03") += kingaku
                commonTemporaryConstructionCosts("E", "23") += kingaku
                flag = True
            End If

            If keihiKbn = "42111000" OrElse keihiKbn = "70111000" Then
                commonTemporaryConstructionCosts(himoku, "04") += kingaku
                commonTemporaryConstructionCosts("E", "24") += kingaku
                flag = True
            End If

            If keihiKbn = "43111100" OrElse keihiKbn = "70111100" Then
                commonTemporaryConstructionCosts(himoku, "05") += kingaku
                commonTemporaryConstructionCosts("E", "25") += kingaku
                flag = True
            End If

            ' Any code that starts with "3" goes to 06/26. Substring throws on an empty string,
            ' and on Nothing the call throws as well; the Catch below logs that exception and
            ' rethrows it.
            If keihiKbn.Substring(0, 1) = "3" Or keihiKbn = "70000010" OrElse keihiKbn = "70000010" Then
                commonTemporaryConstructionCosts(himoku, "06") += kingaku
                commonTemporaryConstructionCosts("E", "26") += kingaku
                flag = True
            End If


            If keihiKbn = "70001100" Then
                commonTemporaryConstructionCosts(himoku, "07") += kingaku
                commonTemporaryConstructionCosts("E", "27") += kingaku
                flag = True
            End If
            '変更START '##1_09製造間接費一般管理費按分経費内訳　変更START
            If Not flag AndAlso (keihiKbn = "50000101" OrElse keihiKbn = "70000101") Then
                commonTemporaryConstructionCosts(himoku, "08") += kingaku
                commonTemporaryConstructionCosts("E", "28") += kingaku
                flag = True
            End If
            '変更START '##1_09製造間接費一般管理費按分経費内訳　変更START
            If keihiKbn = "70000101" Then
                commonTemporaryConstructionCosts(himoku, "09") += kingaku
                commonTemporaryConstructionCosts("E", "29") += kingaku
                flag = True
            End If

            ' Only the exact code "44000000" adds to column 12/32.
            If keihiKbn = "44000000" Then
                commonTemporaryConstructionCosts(himoku, "12") += kingaku
                commonTemporaryConstructionCosts("E", "32") += kingaku
                flag = True
            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Same code matching as the overload above, but each total is keyed by workArea first, and the
    ''' "E" row uses the same column as the item row. There is no breakdown flag here, so nothing
    ''' extra goes to column 00. There is no separate 09 step for "70000101", so that code adds only
    ''' to 08.
    ''' </summary>
    Public Shared Sub CalcReportBussinessLossKasetsuExpensesCosts(ByRef commonTemporaryConstructionCosts As Dic4(Of String, String, String, Decimal), _
                                                                  ByVal keihiKbn As String, _
                                                                  ByVal kingaku As Decimal, _
                                                                  ByVal himoku As String, _
                                                                  ByVal workArea As String)
        Dim flag As Boolean = False

        Try

            ' Example: workArea "A1", keihiKbn "63000000", amount 200 adds 200 to (A1, himoku,
            ' "09") and to (A1, "E", "09").
            Select Case keihiKbn '##1_09製造間接費一般管理費按分経費内訳　変更START
                Case "50000101", "70000101"
                    commonTemporaryConstructionCosts(workArea, himoku, "08") += kingaku
                    commonTemporaryConstructionCosts(workArea, "E", "08") += kingaku
                    flag = True
                Case "6" To "69999999"
                    commonTemporaryConstructionCosts(workArea, himoku, "09") += kingaku
                    commonTemporaryConstructionCosts(workArea, "E", "09") += kingaku
                    flag = True
                Case Else
                    commonTemporaryConstructionCosts(workArea, himoku, "00") += kingaku
                    commonTemporaryConstructionCosts(workArea, "E", "00") += kingaku
            End Select
            ' As above, item "8" stops after the Select adds its one column pair.
            If himoku = "8" Then Exit Sub
            ' In this overload, BaseDivision, "70000000" and "44000000" only set flag and add no
            ' amount. Beyond the Select, their totals are not affected.
            If keihiKbn = BaseDivision OrElse keihiKbn = "70000000" Then
                flag = True
            End If

            ' The later checks match the same codes as the overload above, but here each one
            ' writes its column code unchanged, for example "02" on both the item row and the "E"
            ' row.
            If keihiKbn = "20000000" Then
                commonTemporaryConstructionCosts(workArea, himoku, "02") += kingaku
                commonTemporaryConstructionCosts(workArea, "E", "02") += kingaku
                flag = True
            End If

            If keihiKbn = "41110000" OrElse keihiKbn = "70110000" OrElse keihiKbn = "41010000" OrElse keihiKbn = "70010000" Then
                commonTemporaryConstructionCosts(workArea, himoku, "03") += kingaku
                commonTemporaryConstructionCosts(workArea, "E", "03") += kingaku
                flag = True
            End If

            If keihiKbn = "42111000" OrElse keihiKbn = "70111000" Then
                commonTemporaryConstructionCosts(workArea, himoku, "04") += kingaku
                commonTemporaryConstructionCosts(workArea, "E", "04") += kingaku
                flag = True
            End If

            If keihiKbn = "43111100" OrElse keihiKbn = "70111100" Then
                commonTemporaryConstructionCosts(workArea, himoku, "05") += kingaku
                commonTemporaryConstructionCosts(workArea, "E", "05") += kingaku
                flag = True
            End If

            ' As above, an empty string makes Substring throw, and the Catch logs that exception
            ' and rethrows it.
            If keihiKbn.Substring(0, 1) = "3" Or keihiKbn = "70000010" OrElse keihiKbn = "70000010" Then
                commonTemporaryConstructionCosts(workArea, himoku, "06") += kingaku
                commonTemporaryConstructionCosts(workArea, "E", "06") += kingaku
                flag = True
            End If


            If keihiKbn = "70001100" Then
                commonTemporaryConstructionCosts(workArea, himoku, "07") += kingaku
                commonTemporaryConstructionCosts(workArea, "E", "07") += kingaku
                flag = True
            End If

            If keihiKbn = "44000000" Then
                flag = True
            End If

        Catch ex As Exception
            ' Logs the exception and rethrows it unchanged, so the caller sees the original
            ' failure.
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub

End Class
'##2_01一般管理費捕捉範囲　変更END
