' Rebuilds the breakdown rows in a DataTable and then recomputes their subtotal amounts. Each
' input row becomes a ConstructionDetailEntity, and rows of kousyu 6 also get a corrected unit
' price and amount from CalcHoseiKingaku_Direct. After every entity is appended, a backward pass
' over the table fills each parent row with the totals of its children or of the expense rows
' below it. The CalcHoseiKingaku_* variants share _rakusatuRate and the same truncation rules for
' unit prices, and CalcTotalCostPerItemForDispInit clears three sets of totals before running the
' direct and the common reads in a fixed order.
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Utilities
Imports Evdadex.Operation

Namespace Forms
Partial Public Class C0290Form : Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    ''' <summary>
    ''' 内訳書の点数および金額項目を再計算する
    ''' </summary>
    ''' <paramref name="data"></paramref>
    ''' <paramref name="uchiwakeData">内訳データ</paramref>
    ''' <paramref name="areaCnt">工種CD</paramref>
    Private Sub RecalculationUchiwakeDetailData(ByRef data As DataTable, uchiwakeData As DataTable, areaCnt As Integer)


        '小計行
        Dim cntstr As String = CommonDocumentPrint.ChangeStrings(areaCnt, 2)

        Try
            Dim dtMeisyo As DataTable = Nothing

            ' dtMeisyo is read here once and used for every row in the loop below; if it stays
            ' Nothing, the Select at the lookup fails for kousyu 6 rows whose code reaches it.
            Using dataOperator1 As New DocumentPrintDataOperator("local")
                '名称名程の取得
                dtMeisyo = GetBreakdownTitleData(dataOperator1, areaCnt)

                'データ取得
                GetBreakdownDetailData(dataOperator1, areaCnt)
            End Using

            ' Each input row is appended through SetUchiwakeDetailData, so the order of rows in
            ' data follows uchiwakeData, and the roll-up below depends on that order.
            For Each row As DataRow In uchiwakeData.Rows
                Dim detail As New ConstructionDetailEntity

                '値取得とセット
                EditUchiwakeDetailData(row, detail, areaCnt)


                ' Only kousyu 6 rows get corrected prices and amounts; other rows keep what
                ' EditUchiwakeDetailData set.
                If CInt(row.Item("kousyu_nbr").ToString) = 6 Then

                    '空のランク別金額、補正金額、小計別金額をクリア

                    Dim kunitanka As Boolean = False
                    Dim RankPrices As New List(Of Decimal) 'ランク別金額
                    Dim details As String = row.Item("keijyo_ritsu").ToString()
                    Dim Hoseikingaku As New List(Of Decimal) '補正金額
                    Dim CalcTanka As New List(Of String) '計算単価

                    'マスタを再確認して指定された工種が新規工種なのかを判断する
                    Dim commonCode As String = Parse.ToString(row.Item("syubetsu_nbr"), False).Trim()						'文字列Trim
                    Dim unitPriceType As UserCommonCodeDataTypes = UserCommonCodeDataTypes.Undefined
                    ' Only codes starting with U or T go to the master check. An empty code makes
                    ' Substring throw, and the error ends in the Catch at the end of this method.
                    If (Tortalix.Standard.CommonFunctions.MatchingValues(commonCode.Substring(0, 1), "U", "T")) Then
                        unitPriceType = Evdadex.Common.Utilities.GetUserUnitPriceType(Parse.ToString(_initData.WorkKubun, False), Parse.ToString(_initData.ConstructionNumber, False), commonCode)
                        ' Construction and production unit price types keep kunitanka False; every
                        ' other type is checked against the title data.
                        If (unitPriceType <> UserCommonCodeDataTypes.SekouTanka AndAlso
                unitPriceType <> UserCommonCodeDataTypes.SeisakuTanka) Then
                            Dim taiwa_kumiawase As String = Parse.ToString(row.Item("taiwa_kumiawase"), False).Trim()		'文字列Trim
                            ' Single quotes are doubled so that the values stay valid literals in
                            ' the Select filter; for example, a'b becomes 'a''b'.
                            Dim aryDr As DataRow() = dtMeisyo.Select(String.Format("{0} = '{1}' And {2} = '{3}'", "common_code", commonCode.Replace("'", "''"), "taiwa_kumiawase", taiwa_kumiawase.Replace("'", "''")))
                            ' Only the first matching row decides. With marume_code "3",
                            ' CalcHoseiKingaku_Direct leaves the unit prices blank and derives the
                            ' amounts from the stored kingaku columns.
                            If Not Tortalix.Standard.CommonFunctions.IsNull(aryDr) AndAlso aryDr.Count > 0 AndAlso aryDr(0).Item("marume_code").ToString = "3" Then
                                kunitanka = True
                            End If
                        End If
                    End If

                    ' The lists are new for each row, so after the call index 0 holds the first
                    ' value and index 1 the second; a list that already had entries would shift
                    ' these indexes.
                    CalcHoseiKingaku_Direct(row, Hoseikingaku, CalcTanka, kunitanka)
                    detail.Tanka1 = CalcTanka(0)
                    detail.Tanka2 = CalcTanka(1)
                    detail.Kingaku1 = Hoseikingaku(0)
                    detail.Kingaku2 = Hoseikingaku(1)
                    detail.KeihiKbn = row.Item("keihi_kbn").ToString()

                End If

                SetUchiwakeDetailData(detail, data, areaCnt)
            Next

            ' The roll-up walks the table from the last row to the first, so child rows are
            ' finished before the parent rows that sum them.
            Dim nbr1 As Integer = 0 'ナンバー１
            Dim nbrEnd1 As Integer = data.Rows.Count 'ナンバー１-END
            ' Holds the kousyu of the row processed just before, which is the row after i in table
            ' order; it is 0 before the first pass.
            Dim KousyuNbrEnd As Integer = 0 '工種-End
            Dim KousyuNbr As Integer = 0 '工種
            ' These totals for a run of consecutive kousyu 6 rows stay in place until a
            ' non-expense row above the run takes them.
            Dim sumSumKingaku1 As Long = 0 'SumKingaku1の合計
            Dim sumKingaku1 As Object = Nothing
            Dim sumSumKingaku2 As Long = 0 'SumKingaku2の合計
            Dim sumKingaku2 As Object = Nothing
            Dim KeihiKbn As String = String.Empty '経費区分
            '工種１～５は通常印刷


            For i As Integer = data.Rows.Count - 1 To 0 Step -1

                '工種
                KousyuNbr = data.Rows(i)("KousyuNbr").ToString
                '現在のナンバー
                nbr1 = Integer.Parse(data.Rows(i)("Nbr").ToString)

                '経費項目は合計しない
                Select Case KousyuNbr
                    ' A kousyu 6 row starts a new run when the row processed before it had a
                    ' kousyu below 6; otherwise it adds to the current run.
                    Case 6
                        KeihiKbn = CommonDocumentPrint.JudgeExpensesCode(data.Rows(i)("KeihiKbn").ToString)
                        If String.IsNullOrEmpty(KeihiKbn) Then
                            ' An expense code that cannot be converted is written to the console
                            ' and adds nothing; at the start of a run the sums restart at zero.
                            ' KousyuNbrEnd still becomes 6.
                            Console.WriteLine("経費区分変換エラー :" & data.Rows(i)("KeihiKbn").ToString)
                            If KousyuNbrEnd < 6 Then
                                sumSumKingaku1 = 0
                                sumSumKingaku2 = 0
                            End If
                        Else
                            '前回が６以外なら
                            If KousyuNbrEnd < 6 Then
                                Select Case KeihiKbn
                                    ' KeihiKbn is compared as a string. Codes that sort after
                                    ' "07", such as "08", add nothing, and at the start of a run
                                    ' they set the totals to zero.
                                    Case Is > "07"
                                        sumSumKingaku1 = 0
                                        sumSumKingaku2 = 0
                                    Case Else
                                        ' Int floors the amount.
                                        sumSumKingaku1 = Int(data.Rows(i)("SumKingaku1").ToString())
                                        sumSumKingaku2 = Int(data.Rows(i)("SumKingaku2").ToString())
                                End Select
                            Else
                                ' The run continues here when the previous row was kousyu 6, 9 or
                                ' higher.
                                Select Case KeihiKbn
                                    Case Is > "07"
                                    Case Else
                                        sumSumKingaku1 = sumSumKingaku1 + Int(data.Rows(i)("SumKingaku1").ToString())
                                        sumSumKingaku2 = sumSumKingaku2 + Int(data.Rows(i)("SumKingaku2").ToString())
                                End Select
                            End If
                        End If

                    ' KousyuNbrEnd still becomes 9, so a kousyu 6 row met right after a 9 row
                    ' continues the running totals instead of restarting them.
                    Case 9
                        'KousyuNbr=9は本来KousyuNbr=6( 経費)に計上されるデータなので後から挿入するときはスキップする
                    Case Else
                        ' A row directly above a run of expense rows takes the run totals into
                        ' both its Kingaku and SumKingaku columns.
                        If KousyuNbrEnd = 6 Then
                            '前が経費項目だったら
                            data.Rows(i)("Kingaku1") = sumSumKingaku1
                            data.Rows(i)("SumKingaku1") = sumSumKingaku1
                            data.Rows(i)("Kingaku2") = sumSumKingaku2
                            data.Rows(i)("SumKingaku2") = sumSumKingaku2
                        Else
                            '前が経費項目ではない時は
                            '次の工種を捜す 指定された地点まで合算する
                            Dim r1() As DataRow = data.Select("KousyuNbr=" & KousyuNbr & " AND " & nbr1 & " < Nbr", "Nbr")
                            If r1.Count > 0 Then
                                nbrEnd1 = r1(0)("Nbr").ToString
                            Else
                                ' With no later row of the same kousyu, the range is bounded by
                                ' one past Rows.Count.
                                nbrEnd1 = data.Rows.Count + 1
                            End If
                            ' Example: kousyu 1 at Nbr 1, kousyu 2 at Nbr 2 and 3 with SumKingaku1
                            ' 100 and 50, and kousyu 1 at Nbr 4. Row 1 gets the sum over 1 < Nbr <
                            ' 4, which is 150. Row 4 gets bound 5, and with no kousyu 2 rows after
                            ' it, Compute returns DBNull.
                            Dim sc2 As String = "KousyuNbr = " & KousyuNbr + 1 & " and " & nbr1 & " < Nbr and Nbr < " & nbrEnd1
                            ' Compute returns DBNull when no row matches, and the row then
                            ' keeps its own amounts.
                            sumKingaku1 = data.Compute("Sum(SumKingaku1)", sc2)
                            If Not IsDBNull(sumKingaku1) Then
                                data.Rows(i)("Kingaku1") = sumKingaku1
                                data.Rows(i)("SumKingaku1") = sumKingaku1
                            End If
                            sumKingaku2 = data.Compute("Sum(SumKingaku2)", sc2)
                            If Not IsDBNull(sumKingaku2) Then
                                data.Rows(i)("Kingaku2") = sumKingaku2
                                data.Rows(i)("SumKingaku2") = sumKingaku2
                            End If
                        End If
                End Select
                ' This runs for every case, including 9, so the next row up sees this row's
                ' kousyu.
                KousyuNbrEnd = KousyuNbr
            Next

        Catch ex As Exception
            ' The error is logged and then passed on to the caller.
            Logger.WriteError(ex)
            Throw (ex)
        End Try

    End Sub

    ''' <summary>
    ''' 補正金額を計算する
    ''' </summary>
    ''' <paramref name="marumeFlg">素単価を四捨五入した値で計算する場合True</paramref>
    Private Sub CalcHoseiKingaku_Direct(detailRow As DataRow,
                                        ByRef hoseikingaku As List(Of Decimal),
                                        ByRef calcTanka As List(Of String),
                                        marumeFlg As Boolean)
        ' Appends exactly two amounts and two unit prices, one per quantity column. Rows whose
        ' shinki_kosyu_flg contains "*" keep their stored values; all other rows are scaled by
        ' _rakusatuRate.
        Try


            ' The quantities are parsed once here and used only for the amounts in the scaled,
            ' unrounded branch.
            Dim list_suryou As New List(Of Double)

            list_suryou.Add(Parse.ToDouble(detailRow.Item("suryo1"), False))
            list_suryou.Add(Parse.ToDouble(detailRow.Item("suryo2"), False))
            Dim ResultTanka1 As Decimal                               'カーソル行の単価1
            Dim ResultTanka2 As Decimal                               'カーソル行の単価2
            Dim ResultKingaku1 As Decimal                               'カーソル行の金額1
            Dim ResultKingaku2 As Decimal                               'カーソル行の金額2

            ResultTanka1 = detailRow.Item("tanka")
            ResultTanka2 = detailRow.Item("tanka2")
            ResultKingaku1 = detailRow.Item("kingaku")
            ResultKingaku2 = detailRow.Item("kingaku2")
            If detailRow.Item("shinki_kosyu_flg").ToString.Contains("*") Then
                ' With marumeFlg set, the unit prices are returned as empty strings and only the
                ' stored amounts are used.
                If marumeFlg Then
                    hoseikingaku.Add(ResultKingaku1)
                    hoseikingaku.Add(ResultKingaku2)
                    calcTanka.Add("")
                    calcTanka.Add("")
                Else
                    calcTanka.Add(ResultTanka1.ToString)
                    calcTanka.Add(ResultTanka2.ToString)
                    hoseikingaku.Add(ResultKingaku1)
                    hoseikingaku.Add(ResultKingaku2)
                End If
            Else
                If marumeFlg Then
                    ' The stored amount is scaled and then floored; for example, 10000 at a rate
                    ' of 0.95 gives 9500.
                    hoseikingaku.Add(Int(ResultKingaku1 * CDec(_rakusatuRate)))
                    hoseikingaku.Add(Int(ResultKingaku2 * CDec(_rakusatuRate)))
                    calcTanka.Add("")
                    calcTanka.Add("")
                Else
                    ' The scaled unit price is kept as a string, and the steps below cut it to
                    ' fewer digits as its size grows.
                    calcTanka.Add((ResultTanka1 * CDec(_rakusatuRate)).ToString)
                    calcTanka.Add((ResultTanka2 * CDec(_rakusatuRate)).ToString)

                    ' At 1000 or more the price is floored to an integer, at 100 or more to one
                    ' decimal, and otherwise to two decimals. For example, 1111.104 becomes 1111,
                    ' 142.57 becomes 142.5, and 12.3456 becomes 12.34.
                    If CType(calcTanka(0), Decimal) >= 1000 Then
                        calcTanka(0) = Int(CType(calcTanka(0), Decimal)).ToString
                    ElseIf CType(calcTanka(0), Decimal) >= 100 Then
                        calcTanka(0) = Convert.ToDouble(Int(CType(calcTanka(0), Decimal) * 10)) / 10
                    Else
                        calcTanka(0) = Convert.ToDouble(Int(CType(calcTanka(0), Decimal) * 100)) / 100
                    End If
                    If CType(calcTanka(1), Decimal) >= 1000 Then
                        calcTanka(1) = Int(CType(calcTanka(1), Decimal)).ToString
                    ElseIf CType(calcTanka(1), Decimal) >= 100 Then
                        calcTanka(1) = Convert.ToDouble(Int(CType(calcTanka(1), Decimal) * 10)) / 10
                    Else
                        calcTanka(1) = Convert.ToDouble(Int(CType(calcTanka(1), Decimal) * 100)) / 100
                    End If

                    ' With unit name C1, the quantity counts in hundredths, so the product is
                    ' divided by 100 before it goes to TC.
                    If detailRow.Item("tani_name").ToString = "C1" Then
                        hoseikingaku.Add(TC(CType(calcTanka(0), Decimal) * list_suryou(0) / 100.0, 1))
                        hoseikingaku.Add(TC(CType(calcTanka(1), Decimal) * list_suryou(1) / 100.0, 1))
                    Else
                        hoseikingaku.Add(TC(CType(calcTanka(0), Decimal) * list_suryou(0), 1))
                        hoseikingaku.Add(TC(CType(calcTanka(1), Decimal) * list_suryou(1), 1))
                    End If
                End If
            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw (ex)
        End Try

    End Sub


    ''' <summary>
    ''' 補正金額を計算する
    ''' </summary>
    Private Sub CalcHoseiKingaku_Sekotanka(NewStructFlg As Boolean,
                                           detailRow As DataRow,
                                           ByRef hoseikingaku As List(Of Decimal),
                                           ByRef calcTanka As List(Of String),
                                           ByRef masterType As String,
                                           marumeFlg As Boolean)
        Try


            ' Uses the single suryo column for both entries, not suryo1 and suryo2.
            Dim suryo As Double = 0.0
            suryo = Parse.ToDouble(detailRow.Item("suryo"), False)
            Dim ResultTanka As Decimal                               'カーソル行の単価
            Dim ResultTanka2 As Decimal
            Dim hoseikakuprice As Decimal
            Dim hoseikakuprice2 As Decimal

            ResultTanka = detailRow.Item("tanka")
            ' Both prices come from the tanka column, so the two entries of each list get the same
            ' values.
            ResultTanka2 = detailRow.Item("tanka")
            ' The base amount is quantity times unit price, worked out before any rate is applied;
            ' both branches below start from it.
            hoseikakuprice = (suryo * ResultTanka)
            hoseikakuprice2 = (suryo * ResultTanka2)

            ' When NewStructFlg is set, the amounts are not scaled; with marumeFlg the unit prices
            ' are returned as "0".
            If NewStructFlg Then
                If marumeFlg Then
                    hoseikingaku.Add(hoseikakuprice)
                    hoseikingaku.Add(hoseikakuprice2)
                    calcTanka.Add("0")
                    calcTanka.Add("0")
                Else

                    calcTanka.Add(ResultTanka.ToString)
                    calcTanka.Add(ResultTanka2.ToString)

                    hoseikingaku.Add(hoseikakuprice)
                    hoseikingaku.Add(hoseikakuprice2)
                End If
            Else
                ' The amount is scaled by _rakusatuRate and then floored, as in
                ' CalcHoseiKingaku_Direct.
                If marumeFlg Then
                    hoseikingaku.Add(Int(hoseikakuprice * CDec(_rakusatuRate)))
                    hoseikingaku.Add(Int(hoseikakuprice2 * CDec(_rakusatuRate)))
                    calcTanka.Add("0")
                    calcTanka.Add("0")
                Else
                    calcTanka.Add(ResultTanka * CDec(_rakusatuRate).ToString)
                    calcTanka.Add(ResultTanka2 * CDec(_rakusatuRate).ToString)

                    ' This uses the same cut-off of 1000 and 100 as the other methods, which
                    ' floors to zero, one or two decimals.
                    If CType(calcTanka(0), Decimal) >= 1000 Then
                        calcTanka(0) = Int(CType(calcTanka(0), Decimal)).ToString
                    ElseIf CType(calcTanka(0), Decimal) >= 100 Then
                        calcTanka(0) = Convert.ToDouble(Int(CType(calcTanka(0), Decimal) * 10)) / 10
                    Else
                        calcTanka(0) = Convert.ToDouble(Int(CType(calcTanka(0), Decimal) * 100)) / 100
                    End If
                    If CType(calcTanka(1), Decimal) >= 1000 Then
                        calcTanka(1) = Int(CType(calcTanka(1), Decimal)).ToString
                    ElseIf CType(calcTanka(1), Decimal) >= 100 Then
                        calcTanka(1) = Convert.ToDouble(Int(CType(calcTanka(1), Decimal) * 10)) / 10
                    Else
                        calcTanka(1) = Convert.ToDouble(Int(CType(calcTanka(1), Decimal) * 100)) / 100
                    End If

                    ' For unit C1 the quantity is divided by 100, as in the other methods.
                    If detailRow.Item("tani_name").ToString = "C1" Then
                        hoseikingaku.Add(TC(CType(calcTanka(0), Decimal) * suryo / 100.0, 1))
                        hoseikingaku.Add(TC(CType(calcTanka(1), Decimal) * suryo / 100.0, 1))
                    Else
                        hoseikingaku.Add(TC(CType(calcTanka(0), Decimal) * suryo, 1))
                        hoseikingaku.Add(TC(CType(calcTanka(1), Decimal) * suryo, 1))
                    End If
                End If
            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw (ex)
        End Try

    End Sub

    ''' <summary>
    ''' 補正金額を計算する
    ''' </summary>
    Private Sub CalcHoseiKingaku_Common(detailRow As DataRow,
                                        ByRef hoseikingaku As List(Of Decimal),
                                        himokuNbr As Integer,
                                        ByRef CalcTanka As List(Of String),
                                        marumeFlg As Boolean)


        Dim RankPrices As New List(Of Decimal) 'ランク別金額

        Try

            ' The parsed list is not read below; the amounts convert the quantity text from the
            ' row straight to Decimal.
            Dim list_suryou As New List(Of Double)
            list_suryou.Add(Parse.ToDouble(detailRow.Item("suryo1"), False))
            list_suryou.Add(Parse.ToDouble(detailRow.Item("suryo2"), False))


            Dim ResultTanka1 As Decimal
            Dim ResultTanka2 As Decimal
            Dim ResultKingaku1 As Decimal
            Dim ResultKingaku2 As Decimal
            ResultTanka1 = detailRow.Item("tanka")
            ResultTanka2 = detailRow.Item("tanka2")
            ResultKingaku1 = detailRow.Item("kingaku")
            ResultKingaku2 = detailRow.Item("kingaku2")

            '単価を取得（設定値を掛率倍）
            If detailRow.Item("shinki_kosyu_flg").ToString.Contains("*") Then
                ' In this variant, starred rows with marumeFlg return "0" for the unit prices,
                ' while the non-starred marumeFlg branch returns empty strings.
                If marumeFlg Then
                    hoseikingaku.Add(ResultKingaku1)
                    hoseikingaku.Add(ResultKingaku2)
                    CalcTanka.Add("0")
                    CalcTanka.Add("0")
                Else
                    CalcTanka.Add(ResultTanka1)
                    CalcTanka.Add(ResultTanka2)
                    hoseikingaku.Add(ResultKingaku1)
                    hoseikingaku.Add(ResultKingaku2)
                End If
            Else
                If marumeFlg Then
                    ' The scaled stored amounts are floored, the same as in
                    ' CalcHoseiKingaku_Direct.
                    hoseikingaku.Add(Int(ResultKingaku1 * CDec(_rakusatuRate)))
                    hoseikingaku.Add(Int(ResultKingaku2 * CDec(_rakusatuRate)))
                    CalcTanka.Add("")
                    CalcTanka.Add("")
                Else
                    ' The Decimal product is stored in the String list and converted back to
                    ' Decimal by the CType checks that follow.
                    CalcTanka.Add(ResultTanka1 * CDec(_rakusatuRate))
                    CalcTanka.Add(ResultTanka2 * CDec(_rakusatuRate))

                    ' A price of 1000 or more is floored to an integer, 100 or more to one
                    ' decimal, and anything else to two decimals.
                    If CType(CalcTanka(0), Decimal) >= 1000 Then
                        CalcTanka(0) = Int(CType(CalcTanka(0), Decimal)).ToString
                    ElseIf CType(CalcTanka(0), Decimal) >= 100 Then
                        CalcTanka(0) = Convert.ToDouble(Int(CType(CalcTanka(0), Decimal) * 10)) / 10
                    Else
                        CalcTanka(0) = Convert.ToDouble(Int(CType(CalcTanka(0), Decimal) * 100)) / 100
                    End If
                    If CType(CalcTanka(1), Decimal) >= 1000 Then
                        CalcTanka(1) = Int(CType(CalcTanka(1), Decimal)).ToString
                    ElseIf CType(CalcTanka(1), Decimal) >= 100 Then
                        CalcTanka(1) = Convert.ToDouble(Int(CType(CalcTanka(1), Decimal) * 10)) / 10
                    Else
                        CalcTanka(1) = Convert.ToDouble(Int(CType(CalcTanka(1), Decimal) * 100)) / 100
                    End If

                    ' Here each quantity is read again from the row text, so quantity text that
                    ' cannot be converted to Decimal throws into the Catch.
                    If detailRow.Item("tani_name").ToString = "C1" Then
                        hoseikingaku.Add(TC(CalcTanka(0) * (CType(detailRow.Item("suryo1").ToString, Decimal) / 100), 1))
                        hoseikingaku.Add(TC(CalcTanka(1) * (CType(detailRow.Item("suryo2").ToString, Decimal) / 100), 1))
                    Else
                        hoseikingaku.Add(TC(CalcTanka(0) * CType(detailRow.Item("suryo1").ToString, Decimal), 1))
                        hoseikingaku.Add(TC(CalcTanka(1) * CType(detailRow.Item("suryo2").ToString, Decimal), 1))
                    End If
                End If
            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw (ex)
        End Try
    End Sub

    ''' <summary>
    ''' 項目の計算を行う
    ''' </summary>
    Private Sub CalcTotalCostPerItemForDispInit(construction As DataTable, Optional ByVal workArea As Integer = 0)

        Try
            ' ChangeTableOfCommon is 1 during the direct read and 2 during the common read; moving
            ' a read past its assignment would run it under the other value.
            _initData.ChangeTableOfCommon = 1
            '直接工事費、間接工事の合計クリア（全体）
            ClearCommonTemporaryConstruction(_directConstructionCostsS1, _commonTemporaryConstructionS1, _reportDirectConstructionCostsS1, _reportCommonTemporaryConstructionS1)
            ' All three sets of direct and common totals are cleared before either read, so the
            ' reads start from empty totals.
            ClearCommonTemporaryConstruction(_directConstructionCostsT1, _commonTemporaryConstructionT1, _reportDirectConstructionCostsT1, _reportCommonTemporaryConstructionT1)
            ClearCommonTemporaryConstruction(_directConstructionCostsT2, _commonTemporaryConstructionT2, _reportDirectConstructionCostsT2, _reportCommonTemporaryConstructionT2)
            ''直接工事費の更新処理
            HimokuReadDirect(construction, workArea)
            ' The common read runs after the direct read has finished, with the flag switched
            ' first.
            _initData.ChangeTableOfCommon = 2
            HimokuReadCommon(construction, workArea)
        Catch ex As Exception
            ' The error is logged and then passed on to the caller.
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub


End Class
End Namespace
