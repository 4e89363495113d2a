' Accumulates one expense amount into report totals, chosen by its expense code. Both
' CalcReportKasetsuExpensesCostsSekoutanka overloads skip himoku "8". They then match keihiKbn
' against fixed eight-character codes or its first character, and add kingaku to a column of the
' himoku row and to a matching column of the shared "F" row; the Dic4 overload keeps separate
' totals per workArea. CalcReportBussinessLossKasetsuTotal instead branches digit by digit and
' writes to the himoku row plus an "E" row. Each call adds into the dictionary it is given, so
' calling it per record builds running totals, and each method logs and rethrows any failure.
Option Explicit On

Imports Tortalix.Standard
Imports Evdadex.Common
Imports Evdadex.Common.DocumentPrint

Partial Public Class CommonDocumentPrint

#Region "外注化改造 現場経費計算      "
    ''' <summary>
    ''' 元データ：H18、H19、H20、..・・H38、H39まで
    ''' </summary>
    ''' <param name="commonTemporaryConstructionCosts"></param>
    ''' <param name="keihiKbn"></param>
    ''' <param name="kingaku"></param>
    ''' <param name="himoku"></param>
    ''' <remarks>JMD0241 ADD 2013/02/01</remarks>
    Public Shared Sub CalcReportKasetsuExpensesCostsSekoutanka(ByRef commonTemporaryConstructionCosts As Dic3(Of String, String, Decimal), _
                                                               ByVal keihiKbn As String, _
                                                               ByVal kingaku As Decimal, _
                                                               ByVal himoku As String)

        Dim flg As Boolean = False

        Try

            ' 明細対象外
            If himoku = "8" Then
                ' Returning here before any addition means himoku "8" amounts reach neither the
                ' himoku row nor the "F" row.
                Exit Sub
            End If

            ' 工事原価科目が工事原価の時
            If keihiKbn = "10110000" _
            OrElse keihiKbn = "70110000" Then
                ' H18：直接工事費計
                flg = True
            End If

            ' 工事原価科目が経営管理費の時
            '-----ここから

            If keihiKbn = "20100000" Then
                ' Column "02" of the himoku row pairs with column "42" of the "F" row, and the
                ' same 0N to 4N offset holds for columns 03 through 09 below. Example: keihiKbn
                ' "42111000", kingaku 1000, himoku "A" adds 1000 to ("A","04") and to ("F","44").
                commonTemporaryConstructionCosts(himoku, "02") += kingaku '顧客
                commonTemporaryConstructionCosts("F", "42") += kingaku '現行
                flg = True
            End If
            If keihiKbn = "41110000" _
            OrElse keihiKbn = "70110000" Then
                ' "70110000" also matched the check above, which only sets flg, so that code is
                ' accumulated once, here in column 03. The exact codes in this If/ElseIf chain and
                ' the "20100000" If are all distinct, so at most one of them fires per call.
                commonTemporaryConstructionCosts(himoku, "03") += kingaku '顧客
                commonTemporaryConstructionCosts("F", "43") += kingaku '現行
                flg = True
            ElseIf keihiKbn = "42111000" Then
                commonTemporaryConstructionCosts(himoku, "04") += kingaku '顧客
                commonTemporaryConstructionCosts("F", "44") += kingaku '現行
                flg = True
            ElseIf keihiKbn = "43111100" Then
                commonTemporaryConstructionCosts(himoku, "05") += kingaku '顧客
                commonTemporaryConstructionCosts("F", "45") += kingaku '現行
                flg = True
            End If
            '-----ここまで

            '2014/07/15 ADD START
            ' 工事原価科目が施工管理費の時
            If keihiKbn.Substring(0, 1) = "3" Then
                ' Any code whose first character is "3" lands in column 06/46. String.Substring(0,
                ' 1) throws on an empty string and a Nothing keihiKbn raises
                ' NullReferenceException; both reach the Catch with nothing added, since none of
                ' the exact codes above can match those inputs.
                commonTemporaryConstructionCosts(himoku, "06") += kingaku  '顧客
                commonTemporaryConstructionCosts("F", "46") += kingaku        '現行
                flg = True
            End If
            '2014/07/15 ADD END

            ' 工事原価科目が運送費の時
            '-----ここから

            If keihiKbn = "70001100" Then
                ' Only the exact code "70001100" reaches column 07/47.
                commonTemporaryConstructionCosts(himoku, "07") += kingaku '顧客
                commonTemporaryConstructionCosts("F", "47") += kingaku       '現行
                flg = True
            End If
            '-----ここまで

            ' 工事原価科目が外注費の時
            '-----ここから

            If keihiKbn = "50110101" _
            OrElse keihiKbn = "70000101" Then
                ' "70000101" also satisfies the next If, so a record with that code is added to
                ' both 08 and 09 and to both 48 and 49. Example: kingaku 500 raises all four cells
                ' by 500.
                commonTemporaryConstructionCosts(himoku, "08") += kingaku '顧客
                commonTemporaryConstructionCosts("F", "48") += kingaku       '現行
                flg = True
            End If

            If keihiKbn.Substring(0, 1) = "6" _
            OrElse keihiKbn = "70000101" Then
                ' No exact code tested in this method begins with "6", so "6"-prefixed codes land
                ' in column 09/49 and nowhere else.
                commonTemporaryConstructionCosts(himoku, "09") += kingaku            '顧客
                commonTemporaryConstructionCosts("F", "49") += kingaku                  '現行
                flg = True
            End If
            '-----ここまで

            ' 工事原価科目が諸経費、出向社員諸経費の時
            '-----ここから

            If keihiKbn = "44000000" Then
                ' "44000000" and "10110000" match a branch but add nothing, so their amounts
                ' appear in no column.
                flg = True
            End If
            '-----ここまで

        Catch ex As Exception
            ' Throw rethrows the same exception with its original stack trace, and any addition
            ' already made to the dictionary is not undone.
            Logging.Logger.WriteError(ex)
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' 元データ：G18、G19、G20、..・・G37、G38まで
    ''' </summary>
    ''' <param name="commonTemporaryConstructionCosts"></param>
    ''' <param name="keihiKbn"></param>
    ''' <param name="kingaku"></param>
    ''' <param name="himoku"></param>
    ''' <param name="workArea"></param>
    ''' <remarks>JMD0241 ADD 2013/02/01</remarks>
    Public Shared Sub CalcReportKasetsuExpensesCostsSekoutanka(ByRef commonTemporaryConstructionCosts As _
                                                              Dic4(Of String, String, String, Decimal), _
                                                              ByVal keihiKbn As String, _
                                                              ByVal kingaku As Decimal, _
                                                              ByVal himoku As String, _
                                                              ByVal workArea As String)
        Dim flg As Boolean = False

        Try

            ' 明細対象外
            If himoku = "8" Then
                ' The same himoku "8" exclusion as the Dic3 overload, applied before workArea is
                ' used.
                Exit Sub
            End If

            ' 工事原価科目が工事原価の時
            If keihiKbn = "10110000" _
            OrElse keihiKbn = "70110000" Then
                ' H18：直接工事費計
                flg = True
            End If

            ' 工事原価科目が経営管理費の時
            '-----ここから

            If keihiKbn = "20100000" Then
                ' Keys are (workArea, himoku, column). The "F" total for each workArea uses the
                ' same column number as the himoku row, not the 4N offset of the Dic3 overload,
                ' and totals of different work areas stay apart. Example: workArea "W1", himoku
                ' "A", "20100000", 300 adds 300 to ("W1","A","02") and ("W1","F","02").
                commonTemporaryConstructionCosts(workArea, himoku, "02") += kingaku '顧客
                commonTemporaryConstructionCosts(workArea, "F", "02") += kingaku
                '現行
                flg = True
            End If
            If keihiKbn = "41110000" _
            OrElse keihiKbn = "70110000" Then
                ' As in the Dic3 overload, "70110000" is accumulated only here, in column 03.
                commonTemporaryConstructionCosts(workArea, himoku, "03") += kingaku '顧客
                commonTemporaryConstructionCosts(workArea, "F", "03") += kingaku
                '現行
                flg = True
            ElseIf keihiKbn = "42111000" Then
                commonTemporaryConstructionCosts(workArea, himoku, "04") += kingaku '顧客
                commonTemporaryConstructionCosts(workArea, "F", "04") += kingaku
                '現行
                flg = True
            ElseIf keihiKbn = "43111100" Then
                commonTemporaryConstructionCosts(workArea, himoku, "05") += kingaku '顧客
                commonTemporaryConstructionCosts(workArea, "F", "05") += kingaku
                '現行
                flg = True
            End If
            '-----ここまで

            '2014/07/15 ADD START
            ' 工事原価科目が施工管理費の時
            If keihiKbn.Substring(0, 1) = "3" Then
                ' First-character test, so an empty or Nothing keihiKbn throws here, as in the
                ' Dic3 overload.
                commonTemporaryConstructionCosts(workArea, himoku, "06") += kingaku  '顧客
                commonTemporaryConstructionCosts(workArea, "F", "06") += kingaku     '現行
                flg = True
            End If
            '2014/07/15 ADD END

            ' 工事原価科目が運送費の時
            '-----ここから

            If keihiKbn = "70001100" Then
                commonTemporaryConstructionCosts(workArea, himoku, "07") += kingaku '顧客
                commonTemporaryConstructionCosts(workArea, "F", "07") += kingaku    '現行
                flg = True
            End If
            '-----ここまで

            ' 工事原価科目が外注費の時
            '-----ここから

            If keihiKbn = "50110101" _
            OrElse keihiKbn = "70000101" Then
                ' "70000101" is counted in both 08 and 09 for the work area, as in the Dic3
                ' overload.
                commonTemporaryConstructionCosts(workArea, himoku, "08") += kingaku '顧客
                commonTemporaryConstructionCosts(workArea, "F", "08") += kingaku      '現行
                flg = True
            End If

            If keihiKbn.Substring(0, 1) = "6" _
            OrElse keihiKbn = "70000101" Then
                commonTemporaryConstructionCosts(workArea, himoku, "09") += kingaku           '顧客
                commonTemporaryConstructionCosts(workArea, "F", "09") += kingaku              '現行
                flg = True
            End If

            ' 工事原価科目が諸経費、出向社員諸経費の時
            '-----ここから
            If keihiKbn = "44000000" Then
                ' Only flg changes, so these amounts are not accumulated.
                flg = True
            End If

        Catch ex As Exception
            ' Logs, then rethrows the original exception unchanged.
            Logging.Logger.WriteError(ex)
            Throw
        End Try

    End Sub

    ''この行以降、事業損益で使用する共通処理
    ''また、これらは対象科目名が同じでも該当箇所の頭の数字で分岐する
    Public Shared Sub CalcReportBussinessLossKasetsuTotal(ByRef commonTemporaryConstructionCosts As Dic3(Of String, String, Decimal), _
                                                          ByVal keihiKbn As String, _
                                                          ByVal kingaku As Decimal, _
                                                          ByVal himoku As String)

        Try

            ' keihiKbn is split into single characters through CommonFunctions.Substring; the
            ' cases below test only the first, second, fifth and sixth.
            Dim flgKeihi1 As String = CommonFunctions.Substring(keihiKbn, 0, 1)
            Dim flgKeihi2 As String = CommonFunctions.Substring(keihiKbn, 1, 1)
            Dim flgKeihi3 As String = CommonFunctions.Substring(keihiKbn, 2, 1)
            Dim flgKeihi4 As String = CommonFunctions.Substring(keihiKbn, 3, 1)
            Dim flgKeihi5 As String = CommonFunctions.Substring(keihiKbn, 4, 1)
            Dim flgKeihi6 As String = CommonFunctions.Substring(keihiKbn, 5, 1)
            Dim flgKeihi7 As String = CommonFunctions.Substring(keihiKbn, 6, 1)
            Dim flgKeihi8 As String = CommonFunctions.Substring(keihiKbn, 7, 1)

            ' Branching starts from the first digit. "1", "2", "4" with second digit 1 to 4, and
            ' qualifying "7" codes add to column "00" and to ("E","20"); "3" adds to "06" and to
            ' ("E","26"). This method has no himoku "8" exclusion.
            Select Case flgKeihi1
                Case "1"
                    commonTemporaryConstructionCosts(himoku, "00") += kingaku
                    commonTemporaryConstructionCosts("E", "20") += kingaku
                Case "2"
                    commonTemporaryConstructionCosts(himoku, "00") += kingaku
                    commonTemporaryConstructionCosts("E", "20") += kingaku
                Case "3"
                    commonTemporaryConstructionCosts(himoku, "06") += kingaku
                    commonTemporaryConstructionCosts("E", "26") += kingaku
                Case "4"
                    ' Codes starting with "4" whose second character is anything else, such as
                    ' "45000000", add nothing.
                    Select Case flgKeihi2
                        Case "1"
                            commonTemporaryConstructionCosts(himoku, "00") += kingaku
                            commonTemporaryConstructionCosts("E", "20") += kingaku
                        Case "2"
                            commonTemporaryConstructionCosts(himoku, "00") += kingaku
                            commonTemporaryConstructionCosts("E", "20") += kingaku
                        Case "3"
                            commonTemporaryConstructionCosts(himoku, "00") += kingaku
                            commonTemporaryConstructionCosts("E", "20") += kingaku
                        Case "4"
                            commonTemporaryConstructionCosts(himoku, "00") += kingaku
                            commonTemporaryConstructionCosts("E", "20") += kingaku
                    End Select
                ' First digits "5" and "6" add nothing: the "6" branch tests the second digit, but
                ' neither arm does any work. Codes starting with any character not listed also
                ' match no Case.
                Case "5"
                Case "6"
                    ''内部
                    If flgKeihi2 = "5" Then
                    ElseIf flgKeihi2 = "6" Then
                        ''外部
                    End If
                ' Only codes with second digit "0" and fifth and sixth digits "1" count. Example:
                ' "70001100" has characters 7,0,0,0,1,1,0,0, so it adds to "00" and ("E","20").
                ' "70110000" and "70000101" both have fifth digit "0", so neither adds anything.
                Case "7"
                    ''H29 / H31 / H33 / H35 / H37 / H39

                    ''内部
                    If flgKeihi2 = "0" And _
                        flgKeihi5 = "1" And _
                        flgKeihi6 = "1" Then
                        commonTemporaryConstructionCosts(himoku, "00") += kingaku
                        commonTemporaryConstructionCosts("E", "20") += kingaku
                    End If
            End Select


        Catch ex As Exception
            ' Logs, then rethrows with the original stack trace, leaving the caller to handle the
            ' failure.
            Logging.Logger.WriteError(ex)
            Throw
        End Try

    End Sub

#End Region


End Class
