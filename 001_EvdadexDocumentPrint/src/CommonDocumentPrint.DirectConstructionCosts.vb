' Accumulates construction cost amounts into named totals held in caller-owned tables, choosing
' the totals from an eight-character expense code whose first character is a kind and whose later
' characters act as flags. The two CalcDirectExpensesCosts overloads add one amount to the D-keyed
' totals, either in one flat Hashtable or under a work area key, and
' CalcDirectExpensesCostsForWorkItemLevel adds straight to D11. CalcReportDirectTotal and
' CalcReportDirectExpensesCosts fill report buckets keyed by two-digit strings.
' SumConstructionBreakdownDirect walks a title's detail rows, turns each priced row into an amount
' for CalcReportDirectExpensesCosts and recurses into nested titles. Option Strict Off is what
' lets the late-bound += on Hashtable entries and the implicit Double-to-Decimal conversions
' compile.
Option Strict Off
Option Explicit On

Imports Evdadex.Common
Imports System.Drawing.Printing
Imports Tortalix.Standard
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common.DocumentPrint


Partial Public Class CommonDocumentPrint

#Region "　直接工事費計算"

    ''' <summary>
    ''' 直接工事費を計算
    ''' </summary>
    ''' <param name="directConstructionCosts">直接工事費</param>
    ''' <param name="keihiKbn">工種区分</param>
    ''' <param name="kingaku">金額</param>
    ''' <param name="breakdownDetailDataFlag">内訳明細存在フラグ</param>
    Public Shared Sub CalcDirectExpensesCosts(ByRef directConstructionCosts As Hashtable, ByVal keihiKbn As String, ByVal kingaku As Decimal, breakdownDetailDataFlag As Integer)

        Dim kingakuCalc As Decimal = Nothing
        Dim flg As Boolean = False

        ' keihiKbn must have at least eight characters, because positions up to 7 are read with
        ' String.Substring; a shorter code or Nothing throws, and the exception is logged and
        ' rethrown to the caller.
        Try

            '直接工事費計“D11”
            If breakdownDetailDataFlag = 0 AndAlso ((keihiKbn.Substring(0, 1) = "1" And keihiKbn.Substring(2, 6) = "000000") Or
                            (keihiKbn.Substring(0, 1) = "2" And keihiKbn.Substring(2, 6) = "000000") Or
                            (keihiKbn.Substring(0, 1) = "3" And keihiKbn.Substring(7, 1) = "0") Or
                            (keihiKbn.Substring(0, 1) = "4" And keihiKbn.Substring(7, 1) = "0") Or
                            (keihiKbn.Substring(0, 1) = "7" And keihiKbn.Substring(7, 1) = "0")
                        ) Then
                ' A key not yet in the Hashtable reads as Nothing, which CType turns into 0, so
                ' the first amount starts the total. D11 is chosen only when the flag is 0 and the
                ' code is a bare kind 1 or 2 (positions 2 to 7 all "0"), or a kind 3, 4 or 7 whose
                ' position 7 is "0". With flag 0, "20000000" adds to D11 and D2, while "31000001"
                ' adds to D8 only.
                kingakuCalc = CType(directConstructionCosts.Item("D11"), Decimal) + kingaku
                directConstructionCosts.Item("D11") = kingakuCalc

                flg = True
            End If

            '直接工事費_資機材費計
            If keihiKbn.Substring(0, 1) = "1" And keihiKbn.Substring(2, 6) = "000000" Or
               keihiKbn.Substring(0, 1) = "7" And keihiKbn.Substring(2, 6) = "000000" Then

                '直接工事費計“D1”
                kingakuCalc = CType(directConstructionCosts.Item("D1"), Decimal) + kingaku
                ' And binds tighter than Or, so the test reads as (kind 1 with positions 2 to 7
                ' zero) or (kind 7 with positions 2 to 7 zero); unlike D11, the breakdown flag
                ' plays no part here.
                directConstructionCosts.Item("D1") = kingakuCalc

                flg = True
            End If

            '直接工事費_労務費計
            If keihiKbn.Substring(0, 1) = "2" And keihiKbn.Substring(2, 6) = "000000" Then

                '直接工事費計“D2”
                kingakuCalc = CType(directConstructionCosts.Item("D2"), Decimal) + kingaku
                directConstructionCosts.Item("D2") = kingakuCalc

                flg = True
            End If

            '一位　作業員
            If keihiKbn.Substring(2, 1) = "1" Then

                '直接工事費計“D3”
                kingakuCalc = CType(directConstructionCosts.Item("D3"), Decimal) + kingaku
                ' From here on, each of positions 2 to 7 is checked on its own, so one amount can
                ' land in several of D3 to D8 as well as in D1, D2 or D11; "70110101" adds to D3,
                ' D4, D6 and D8 in the same call.
                directConstructionCosts.Item("D3") = kingakuCalc

                flg = True
            End If

            '十位　世話役
            If keihiKbn.Substring(3, 1) = "1" Then

                '直接工事費計“D4”
                kingakuCalc = CType(directConstructionCosts.Item("D4"), Decimal) + kingaku
                directConstructionCosts.Item("D4") = kingakuCalc

                flg = True
            End If

            '百位　特殊作業員
            If keihiKbn.Substring(4, 1) = "1" Then

                '直接工事費計“D5”
                kingakuCalc = CType(directConstructionCosts.Item("D5"), Decimal) + kingaku
                directConstructionCosts.Item("D5") = kingakuCalc

                flg = True
            End If

            '機械器具費
            If keihiKbn.Substring(5, 1) = "1" Then

                '直接工事費計“D6”
                kingakuCalc = CType(directConstructionCosts.Item("D6"), Decimal) + kingaku
                directConstructionCosts.Item("D6") = kingakuCalc

                flg = True
            End If

            'その他
            If keihiKbn.Substring(6, 1) = "1" Then

                '直接工事費計“D7”
                kingakuCalc = CType(directConstructionCosts.Item("D7"), Decimal) + kingaku
                directConstructionCosts.Item("D7") = kingakuCalc

                flg = True
            End If

            '下請
            If keihiKbn.Substring(7, 1) = "1" Then

                '直接工事費計“D8”
                kingakuCalc = CType(directConstructionCosts.Item("D8"), Decimal) + kingaku
                directConstructionCosts.Item("D8") = kingakuCalc

                flg = True
            End If

        Catch ex As Exception
            ' Any failure, such as a short code or a stored value that cannot convert to Decimal,
            ' is logged and rethrown, leaving the totals already updated in this call as they are.
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' 直接工事費を計算(⾒積書・発注請書)
    ''' </summary>
    ''' <param name="directConstructionCosts">直接工事費</param>
    ''' <param name="keihiKbn">工種区分</param>
    ''' <param name="kingaku">金額</param>
    ''' <param name="breakdownDetailDataFlag">内訳明細存在フラグ</param>
    Public Shared Sub CalcDirectExpensesCosts(ByRef directConstructionCosts As Dic3(Of String, String, Decimal), ByVal keihiKbn As String, ByVal kingaku As Decimal, breakdownDetailDataFlag As Integer, workArea As String)

        Dim flg As Boolean = False

        ' Same selection rules as the Hashtable overload, but every total sits under the workArea
        ' key first, so amounts for different work areas never mix; workArea "A" with code
        ' "20000000" and flag 0 adds to ("A","D11") and ("A","D2") only.
        Try

            Dim kingakuCalc As Decimal

            '直接工事費計“D11”
            If breakdownDetailDataFlag = 0 AndAlso ((keihiKbn.Substring(0, 1) = "1" And keihiKbn.Substring(2, 6) = "000000") Or
                            (keihiKbn.Substring(0, 1) = "2" And keihiKbn.Substring(2, 6) = "000000") Or
                            (keihiKbn.Substring(0, 1) = "3" And keihiKbn.Substring(7, 1) = "0") Or
                            (keihiKbn.Substring(0, 1) = "4" And keihiKbn.Substring(7, 1) = "0") Or
                            (keihiKbn.Substring(0, 1) = "7" And keihiKbn.Substring(7, 1) = "0")
                        ) Then
                ' Reads the current total for this work area and code and writes back the sum, so
                ' repeated calls keep a running total per pair of keys.
                kingakuCalc = directConstructionCosts.Item(workArea, "D11")
                directConstructionCosts.Item(workArea, "D11") = kingakuCalc + kingaku

                flg = True
            End If
            '直接工事費計“D1”
            If keihiKbn.Substring(0, 1) = "1" And keihiKbn.Substring(2, 6) = "000000" Or
               keihiKbn.Substring(0, 1) = "7" And keihiKbn.Substring(2, 6) = "000000" Then
                kingakuCalc = directConstructionCosts.Item(workArea, "D1")
                ' As in the other overload, this is (kind 1 or kind 7) with positions 2 to 7 all
                ' "0", independent of the breakdown flag.
                directConstructionCosts.Item(workArea, "D1") = kingakuCalc + kingaku

                flg = True
            End If
            '直接工事費_労務費計
            If keihiKbn.Substring(0, 1) = "2" And keihiKbn.Substring(2, 6) = "000000" Then

                '直接工事費計“D2”
                kingakuCalc = directConstructionCosts.Item(workArea, "D2")
                directConstructionCosts.Item(workArea, "D2") = kingakuCalc + kingaku

                flg = True
            End If

            '一位　作業員
            If keihiKbn.Substring(2, 1) = "1" Then

                '直接工事費計“D3”
                kingakuCalc = directConstructionCosts.Item(workArea, "D3")
                ' Positions 2 to 7 are again independent flags, so one amount may be added to
                ' several of D3 to D8 for the same work area.
                directConstructionCosts.Item(workArea, "D3") = kingakuCalc + kingaku

                flg = True
            End If

            '十位　世話役
            If keihiKbn.Substring(3, 1) = "1" Then

                '直接工事費計“D4”
                kingakuCalc = directConstructionCosts.Item(workArea, "D4")
                directConstructionCosts.Item(workArea, "D4") = kingakuCalc + kingaku

                flg = True
            End If

            '百位　特殊作業員
            If keihiKbn.Substring(4, 1) = "1" Then

                '直接工事費計“D5”
                kingakuCalc = directConstructionCosts.Item(workArea, "D5")
                directConstructionCosts.Item(workArea, "D5") = kingakuCalc + kingaku

                flg = True
            End If

            '機械器具費
            If keihiKbn.Substring(5, 1) = "1" Then

                '直接工事費計“D6”
                kingakuCalc = directConstructionCosts.Item(workArea, "D6")
                directConstructionCosts.Item(workArea, "D6") = kingakuCalc + kingaku

                flg = True
            End If

            'その他
            If keihiKbn.Substring(6, 1) = "1" Then

                '直接工事費計“D7”
                kingakuCalc = directConstructionCosts.Item(workArea, "D7")
                directConstructionCosts.Item(workArea, "D7") = kingakuCalc + kingaku

                flg = True
            End If

            '下請
            If keihiKbn.Substring(7, 1) = "1" Then

                '直接工事費計“D8”
                kingakuCalc = directConstructionCosts.Item(workArea, "D8")
                directConstructionCosts.Item(workArea, "D8") = kingakuCalc + kingaku

                flg = True
            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' 直接工事費計を加算(作業項目単位)
    ''' </summary>
    ''' <param name="directConstructionCosts">直接工事費</param>
    ''' <param name="kingaku">金額</param>
    Public Shared Sub CalcDirectExpensesCostsForWorkItemLevel(ByRef directConstructionCosts As Hashtable, ByVal kingaku As Decimal)

        Dim kingakuCalc As Decimal = Nothing

        Try

            '直接工事費計“D11”
            kingakuCalc = CType(directConstructionCosts.Item("D11"), Decimal) + kingaku
            ' Adds the amount to D11 with no code or flag check; a missing key reads as 0 through
            ' CType.
            directConstructionCosts.Item("D11") = kingakuCalc

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' 直接工事費合計を集計(帳票用)
    ''' </summary>
    ''' <param name="directConstructionCosts">直接工事費</param>
    ''' <param name="keihiKbn">工種区分</param>
    ''' <param name="kingaku">金額</param>
    Public Shared Sub CalcReportDirectTotal(ByRef directConstructionCosts As Hashtable, ByVal keihiKbn As String, ByVal kingaku As Decimal)

        Try

            ' Only kbn1 and kbn8 affect the result here; the other characters are read but never
            ' used.
            Dim kbn1 As String = CommonFunctions.Substring(keihiKbn, 0, 1)
            Dim kbn2 As String = CommonFunctions.Substring(keihiKbn, 1, 1)
            Dim kbn3 As String = CommonFunctions.Substring(keihiKbn, 2, 1)
            Dim kbn4 As String = CommonFunctions.Substring(keihiKbn, 3, 1)
            Dim kbn5 As String = CommonFunctions.Substring(keihiKbn, 4, 1)
            Dim kbn6 As String = CommonFunctions.Substring(keihiKbn, 5, 1)
            Dim kbn7 As String = CommonFunctions.Substring(keihiKbn, 6, 1)
            Dim kbn8 As String = CommonFunctions.Substring(keihiKbn, 7, 1)

            ' Kinds 1 to 4 always go into the "00" total, kinds 5 and 6 and any other first
            ' character add nothing, and kind 7 counts only when its last character is zero, so
            ' "70001100" adds and "70110101" does not.
            Select Case kbn1
                Case "1"
                    directConstructionCosts("00") += kingaku
                Case "2"
                    directConstructionCosts("00") += kingaku
                Case "3"
                    directConstructionCosts("00") += kingaku
                Case "4"
                    directConstructionCosts("00") += kingaku
                Case "5"
                Case "6"
                Case "7"
                    ' CDbl makes a non-numeric last character throw, which is logged and rethrown;
                    ' "0" gives 0 and passes the test.
                    If CDbl(kbn8) = 0 Then
                        directConstructionCosts("00") += kingaku
                    End If
            End Select

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 直接工事費を帳票の項目別に集計
    ''' </summary>
    ''' <param name="directConstructionCosts">直接工事費</param>
    ''' <param name="keihiKbn">工種区分</param>
    ''' <param name="kingaku">金額</param>
    Public Shared Sub CalcReportDirectExpensesCosts(ByRef directConstructionCosts As Hashtable, ByVal keihiKbn As String, ByVal kingaku As Decimal)

        Try

            Dim kbn1 As String = CommonFunctions.Substring(keihiKbn, 0, 1)
            Dim kbn2 As String = CommonFunctions.Substring(keihiKbn, 1, 1)
            Dim kbn3 As String = CommonFunctions.Substring(keihiKbn, 2, 1)
            Dim kbn4 As String = CommonFunctions.Substring(keihiKbn, 3, 1)
            Dim kbn5 As String = CommonFunctions.Substring(keihiKbn, 4, 1)
            Dim kbn6 As String = CommonFunctions.Substring(keihiKbn, 5, 1)
            Dim kbn7 As String = CommonFunctions.Substring(keihiKbn, 6, 1)
            Dim kbn8 As String = CommonFunctions.Substring(keihiKbn, 7, 1)

            ' Each call adds to at most one report bucket, chosen by kind and, for kinds 4 and 6,
            ' by the second character: 2 to "02", 3 to "06", 41, 42 and 43 to "03", "04" and "05",
            ' 5 to "08", 65 and 66 to "09" and "11". Kind 1, code 44, other kind-6 codes and
            ' unknown kinds add nothing.
            Select Case kbn1
                Case "1"
                Case "2"
                    directConstructionCosts("02") += kingaku
                Case "3"
                    directConstructionCosts("06") += kingaku
                Case "4"
                    Select Case kbn2
                        Case "1"
                            directConstructionCosts("03") += kingaku
                        Case "2"
                            directConstructionCosts("04") += kingaku
                        Case "3"
                            directConstructionCosts("05") += kingaku
                        Case "4"
                    End Select
                Case "5"
                    directConstructionCosts("08") += kingaku
                Case "6"
                    Select Case kbn2
                        Case "5"
                            directConstructionCosts("09") += kingaku
                        Case "6"
                            directConstructionCosts("11") += kingaku
                    End Select
                Case "7"
                    ' Kind 7 needs the whole code to match: "70110101" goes to "10", "70001100" to
                    ' "07" and "70111001" to "15". The three patterns differ, so at most one
                    ' applies, and any other kind-7 code adds nothing.
                    If kbn2 = "0" AndAlso kbn3 = "1" AndAlso kbn4 = "1" AndAlso kbn5 = "0" AndAlso kbn6 = "1" AndAlso kbn7 = "0" AndAlso kbn8 = "1" Then
                        directConstructionCosts("10") += kingaku
                    End If
                    If kbn2 = "0" AndAlso kbn3 = "0" AndAlso kbn4 = "0" AndAlso kbn5 = "1" AndAlso kbn6 = "1" AndAlso kbn7 = "0" AndAlso kbn8 = "0" Then
                        directConstructionCosts("07") += kingaku
                    End If
                    If kbn2 = "0" AndAlso kbn3 = "1" AndAlso kbn4 = "1" AndAlso kbn5 = "1" AndAlso kbn6 = "0" AndAlso kbn7 = "0" AndAlso kbn8 = "1" Then
                        directConstructionCosts("15") += kingaku
                    End If
            End Select

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 大見出し単位で直接工事費を集計(⾒積書・発注請書)
    ''' </summary>
    ''' <param name="kbn">見積書・発注請書の区分</param>
    ''' <param name="directConstructionCosts">直接工事費</param>
    ''' <param name="commonCode">コード</param>
    ''' <param name="combinationText">名称</param>
    ''' <param name="quantity1">数量1</param>
    ''' <param name="quantity2">数量2</param>
    Public Shared Sub SumConstructionBreakdownDirect(kbn As Integer, ByRef directConstructionCosts As Hashtable, commonCode As String, combinationText As String, _
                                       quantity1 As Double, quantity2 As Double, _
                                       breakdownTitleData As DataTable, breakdownDetailData As DataTable)

        Try

            '工事内訳書_経費コード
            Dim keihiKbn As String = String.Empty

            ' 内訳数量データの取得(見積書)
            Dim sFilter1 As String = String.Format("{0} = '{1}' And {2} = '{3}'",
                                          "common_code", If(commonCode, String.Empty).Replace("'", "''"),
                                          "taiwa_kumiawase", If(combinationText, String.Empty).Replace("'", "''"))
            ' Single quotes are doubled because DataTable.Select parses the filter as an
            ' expression with quoted string literals; a Nothing code or name is matched as an
            ' empty string.
            Dim tmpDrBT() As DataRow = breakdownTitleData.Select(sFilter1)

            ' Only the first matching title row is used: its uchiwake_id selects the detail rows,
            ' and its suryo is the divisor for every detail line.
            If Not IsNull(tmpDrBT) AndAlso tmpDrBT.Count > 0 Then

                '内訳明細データの選択
                Dim sFilter2 As String = String.Format("{0} = {1}",
                                        "uchiwake_id", Parse.ToInteger(tmpDrBT(0)("uchiwake_id")))

                ' A title with no detail rows or with a suryo of zero is skipped entirely, which
                ' also keeps the per-line division below from dividing by zero.
                Dim tmpDrBD() As DataRow = breakdownDetailData.Select(sFilter2)

                '大見出し内訳数量取得
                Dim breakdownTitleQuantity As Double = Parse.ToDouble(tmpDrBT(0)("suryo"))
                '' 該当データが存在する場合
                If Not IsNull(tmpDrBD) AndAlso tmpDrBD.Count > 0 AndAlso breakdownTitleQuantity <> 0 Then
                    '' 内訳明細データによるループ
                    For n As Integer = 0 To tmpDrBD.Length - 1

                        Dim tani As Double = 0

                        '単価
                        Dim price As Double = Parse.ToDouble(tmpDrBD(n)("tanka"))

                        '名称・コード用
                        Dim combination_text As String = Parse.ToString(tmpDrBD(n)("meisai_common_code"))

                        combination_text = combination_text.Trim

                        ' tani is this line's quantity per one unit of the title. A detail suryo
                        ' of 250 over a title suryo of 5 gives 50, and with unit C1 it is also
                        ' divided by 100, giving 0.5. A title suryo of zero adds nothing.
                        If tmpDrBD(n)("tani_name").ToString() = "C1" Then
                            '単位名称取得:C1=参考数量とする
                            tani = Parse.ToDouble(tmpDrBD(n)("suryo")) / 100 / breakdownTitleQuantity

                        Else
                            tani = Parse.ToDouble(tmpDrBD(n)("suryo")) / breakdownTitleQuantity

                        End If

                        ' The detail row's own expense code decides whether the line is priced
                        ' here or expanded as a nested title.
                        keihiKbn = tmpDrBD(n)("keihi_kbn").ToString()

                        ' Only kinds other than 1 are priced. The amount is tani times quantity
                        ' times unit price, with kbn 1 taking quantity1 and any other kbn taking
                        ' quantity2. For example, tani 0.5, quantity1 4 and tanka 1000 give 2000,
                        ' which goes to the bucket that CalcReportDirectExpensesCosts picks for
                        ' the code.
                        If keihiKbn.Substring(0, 1) <> "1" Then
                            ' The Double product is converted to Decimal implicitly, and both
                            ' amounts are computed even though only one is passed on.
                            Dim kingaku1 As Decimal = tani * quantity1 * price
                            Dim kingaku2 As Decimal = tani * quantity2 * price
                            '見積書、発注請書で使用するのか、その判別
                            If (kbn = 1) Then
                                CalcReportDirectExpensesCosts(directConstructionCosts, keihiKbn, kingaku1)
                            Else
                                CalcReportDirectExpensesCosts(directConstructionCosts, keihiKbn, kingaku2)
                            End If
                        ElseIf MatchingValues(combination_text.Substring(0, 1), "U", "T") Then
                            ' A kind-1 line whose first code character MatchingValues matches
                            ' against "U" or "T" is treated as a nested title. The method recurses
                            ' with that code and name and scales both quantities by tani, so a
                            ' quantity1 of 10 and a tani of 0.5 pass 5 down. Kind-1 lines with
                            ' other codes add nothing.
                            SumConstructionBreakdownDirect(kbn, directConstructionCosts, combination_text, Parse.ToString(tmpDrBD(n)("taiwa_kumiawase")).Trim, _
                                                     quantity1 * tani, quantity2 * tani, breakdownTitleData, breakdownDetailData)
                        End If
                    Next
                End If
            End If

        Catch ex As Exception
            ' Each level of the recursion has its own handler, so one failure is logged once per
            ' level on the way out before reaching the caller.
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub
#End Region
End Class
