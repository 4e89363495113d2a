' Totals temporary-work expense amounts into a Decimal table keyed by two strings, one table per
' report side: kbn 1 reads kingaku or Kingaku1 and fills _reportCommonTemporaryConstruction1, and
' any other kbn reads kingaku2 or Kingaku2 and fills _reportCommonTemporaryConstruction2.
' SetKasetuKeihiData walks the detail rows from GetDetailData and maps each kousyu 1 name to a
' category key through _himokuList. It adds rounded amounts to the category cell and to a subtotal
' cell, passes kousyu 6 rows to CommonDocumentPrint helpers, and finally rounds or scales the E
' 22–35 and F 42–55 cells. SetReportKasetuKeihiData fills the same category and subtotal cells
' from a breakdown table whose KousyuNbr, Himoku1, Kingaku1 and Kingaku2 columns are among those
' that SetUchiwakeDataColumn adds.
Option Explicit On

Imports Tortalix.Standard
Imports Tortalix.Standard.CommonFunctions
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Definition.DocumentPrintDefinition
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Utility
Imports Evdadex.Operation

Namespace Utility
Partial Public Class PrintConstructionEstimate
    Implements IDisposable

#Region "変数"


#End Region

#Region "関数"

    ''' <summary>
    ''' 経費項目のセット
    ''' </summary>
    Private Sub SetKasetuKeihiData(ByVal kbn As String)
        ' Adds into the existing contents of the chosen table rather than clearing it first. Any
        ' exception is logged and then rethrown with Throw, so the caller still sees the failure
        ' with its original stack trace.
        Try
            Dim himoku = String.Empty
            Dim keihi As DataTable = Nothing
            Dim title As DataTable = Nothing

            ' The operator is used only for these two reads and is disposed before any detail row
            ' is processed. The loaded title and keihi tables are passed unchanged to
            ' SumConstructionBreakdownCommon for every U or T row.
            Using docOpe As New DocumentPrintDataOperator("local")
                title = GetBreakdownTitleData(docOpe)
                keihi = GetBreakdownDetailData(docOpe)
            End Using

            ' expenseKousyuNbr chooses which kousyu number is summed as a plain expense. It
            ' becomes 3 only for reconstruction work when HasuAdjustment is on and the ratio is
            ' exactly 1. Otherwise it stays 1.
            Dim expenseKousyuNbr As Integer = 1

            ' roundingCode is passed to Function_TP with every amount. Under the HasuAdjustment
            ' condition it is replaced with "13" for reconstruction work or "12" for adding work.
            Dim roundingCode As String = CommonDocumentPrint.ChangeStrings(_baseParameter.WorkKubun, 2)
            ' TankaHiritsu must equal 1 exactly. A ratio of 0.999 keeps the default rounding code
            ' and kousyu 1 summing, and it also sends every cell through the scaling branch at the
            ' end.
            If _baseParameter.HasuAdjustment AndAlso _baseParameter.TankaHiritsu = 1 Then
                If _initData.WorkKubun = EstimateDivisions.ReconstructionWork.ToString("D") Then
                    roundingCode = "13"
                    expenseKousyuNbr = 3
                ElseIf _initData.WorkKubun = EstimateDivisions.AddingWork.ToString("D") Then
                    roundingCode = "12"
                    expenseKousyuNbr = 1
                End If
            End If

            ' himoku is declared outside the loop and is never reset per row. Kousyu 6 and
            ' expenseKousyuNbr rows therefore use the category of the last kousyu 1 row before
            ' them, so the row order of GetDetailData matters. A kousyu 1 name with no match in
            ' _himokuList also keeps the previous row's category.
            For Each row As DataRow In GetDetailData().Rows
                ' The kousyu number is read as a string and compared against the numeric cases 1,
                ' 6 and expenseKousyuNbr.
                Select Case Parse.ToString(row("kousyu_nbr"))
                    Case 1
                        Dim himokuName = row("meisyo").ToString()
                        ' Takes the key of the first _himokuList.n entry whose value equals the
                        ' row's name.
                        For Each key As KeyValuePair(Of String, String) In _himokuList.n
                            If key.Value = himokuName Then
                                himoku = key.Key
                                Exit For
                            End If
                        Next

                        ' Runs after the lookup, so either spelling forces key "6" whatever the
                        ' lookup found. The next check forces "8" the same way.
                        If himokuName = "事業損失施設防止費" Or himokuName = "事業損失防止施設費" Then
                            himoku = "6"
                        End If

                        If himokuName = "業務委託料" Then
                            himoku = "8"
                        End If

                        ' When expenseKousyuNbr is 3 this block is skipped, and kousyu 1 rows only
                        ' set himoku for the rows that follow.
                        If expenseKousyuNbr = 1 Then
                            'pettanが工事原価(8)と事業損失防止施設費、事業損失施設防止費の時に単価比率を乗じない
                            If himoku = "6" Then
                                If kbn = 1 Then
                                    _reportCommonTemporaryConstruction1("6", "00") = _reportCommonTemporaryConstruction1("6", "00") + Operation.OriginalFunctions.Function_TP(roundingCode, Parse.ToDouble(row("kingaku")))
                                    _reportCommonTemporaryConstruction1("E", "20") = _reportCommonTemporaryConstruction1("E", "20") + Operation.OriginalFunctions.Function_TP(roundingCode, Parse.ToDouble(row("kingaku")))
                                Else
                                    _reportCommonTemporaryConstruction2("6", "00") = _reportCommonTemporaryConstruction2("6", "00") + Operation.OriginalFunctions.Function_TP(roundingCode, Parse.ToDouble(row("kingaku2")))
                                    _reportCommonTemporaryConstruction2("E", "20") = _reportCommonTemporaryConstruction2("E", "20") + Operation.OriginalFunctions.Function_TP(roundingCode, Parse.ToDouble(row("kingaku2")))
                                End If
                            ElseIf himoku = "8" Then
                                If kbn = 1 Then
                                    _reportCommonTemporaryConstruction1("8", "00") = _reportCommonTemporaryConstruction1("8", "00") + Operation.OriginalFunctions.Function_TP(roundingCode, Parse.ToDouble(row("kingaku")))
                                Else
                                    _reportCommonTemporaryConstruction2("8", "00") = _reportCommonTemporaryConstruction2("8", "00") + Operation.OriginalFunctions.Function_TP(roundingCode, Parse.ToDouble(row("kingaku2")))
                                End If
                            Else
                                If kbn = 1 Then
                                    _reportCommonTemporaryConstruction1(himoku, "00") = _reportCommonTemporaryConstruction1(himoku, "00") + Operation.OriginalFunctions.Function_TP(roundingCode, Parse.ToDouble(row("kingaku")))
                                    _reportCommonTemporaryConstruction1("F", "40") = _reportCommonTemporaryConstruction1("F", "40") + Operation.OriginalFunctions.Function_TP(roundingCode, Parse.ToDouble(row("kingaku")))
                                Else
                                    _reportCommonTemporaryConstruction2(himoku, "00") = _reportCommonTemporaryConstruction2(himoku, "00") + Operation.OriginalFunctions.Function_TP(roundingCode, Parse.ToDouble(row("kingaku2")))
                                    _reportCommonTemporaryConstruction2("F", "40") = _reportCommonTemporaryConstruction2("F", "40") + Operation.OriginalFunctions.Function_TP(roundingCode, Parse.ToDouble(row("kingaku2")))
                                End If
                            End If
                        End If


                    ' Rows whose keihi_kbn does not start with "1" go to the expense helpers. Rows
                    ' that start with "1" and have a syubetsu beginning with U or T go to the
                    ' breakdown summing. Rows that start with "1" and have any other syubetsu add
                    ' nothing.
                    Case 6
                        '測量試験費
                        Dim syubetsuNbr = Parse.ToString(row("syubetsu_nbr"))
                        Dim keihiKbn = Parse.ToString(row("keihi_kbn"))
                        Dim suryo1 = Parse.ToDouble(row("suryo1"))
                        Dim suryo2 = Parse.ToDouble(row("suryo2"))
                        Dim kingaku = Parse.ToDouble(row("kingaku"))
                        Dim kingaku2 = Parse.ToDouble(row("kingaku2"))
                        If Substring(keihiKbn, 0, 1) <> "1" Then
                            ' The business-loss helper is chosen only when the last kousyu 1 row
                            ' set the category to "6".
                            If himoku = "6" Then
                                If kbn = 1 Then
                                    CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCosts(_reportCommonTemporaryConstruction1, keihiKbn, kingaku, himoku)    '事業損失
                                Else
                                    CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCosts(_reportCommonTemporaryConstruction2, keihiKbn, kingaku2, himoku)    '事業損失
                                End If
                            Else
                                If kbn = 1 Then
                                    CommonDocumentPrint.CalcReportKasetsuExpensesCosts(_reportCommonTemporaryConstruction1, keihiKbn, kingaku, himoku)
                                Else
                                    CommonDocumentPrint.CalcReportKasetsuExpensesCosts(_reportCommonTemporaryConstruction2, keihiKbn, kingaku2, himoku)
                                End If
                            End If
                        ElseIf MatchingValues(syubetsuNbr.Substring(0, 1), "U", "T") Then
                            Dim setubiSyubetsu = syubetsuNbr
                            Dim taiwaKumiawase = Parse.ToString(row("taiwa_kumiawase")).Trim()

                            Dim volume1 As Double
                            Dim volume2 As Double
                            ' Unit code C1 divides both quantities by 100. For example, suryo1 250
                            ' becomes volume1 2.5, and every other unit passes its quantities
                            ' through unchanged.
                            If row("tani_code").ToString() = "C1" Then
                                volume1 = Parse.ToDouble(row("suryo1") / 100)
                                volume2 = Parse.ToDouble(row("suryo2") / 100)
                            Else
                                volume1 = Parse.ToDouble(row("suryo1"))
                                volume2 = Parse.ToDouble(row("suryo2"))
                            End If

                            ' Each side passes kbn together with its own table, the shared title
                            ' and keihi tables and the carried-over himoku.
                            If kbn = 1 Then
                                CommonDocumentPrint.SumConstructionBreakdownCommon(kbn, _reportCommonTemporaryConstruction1, setubiSyubetsu, taiwaKumiawase, volume1, volume2, title, keihi, himoku)

                            Else
                                CommonDocumentPrint.SumConstructionBreakdownCommon(kbn, _reportCommonTemporaryConstruction2, setubiSyubetsu, taiwaKumiawase, volume1, volume2, title, keihi, himoku)
                            End If
                        End If
                    ' Select Case takes the first matching branch. When expenseKousyuNbr is 1,
                    ' kousyu 1 rows stop at Case 1 and never reach this branch. When
                    ' expenseKousyuNbr is 3, Case 1 adds nothing and kousyu 3 rows are summed here
                    ' instead.
                    Case expenseKousyuNbr
                        'pettanが工事原価(8)と事業損失防止施設費、事業損失施設防止費の時に単価比率を乗じない
                        If himoku = "6" Then
                            If kbn = 1 Then
                                _reportCommonTemporaryConstruction1("6", "00") = _reportCommonTemporaryConstruction1("6", "00") + Operation.OriginalFunctions.Function_TP(roundingCode, Parse.ToDouble(row("kingaku")))

                                _reportCommonTemporaryConstruction1("E", "20") = _reportCommonTemporaryConstruction1("E", "20") + Operation.OriginalFunctions.Function_TP(roundingCode, Parse.ToDouble(row("kingaku")))
                            Else
                                _reportCommonTemporaryConstruction2("6", "00") = _reportCommonTemporaryConstruction2("6", "00") + Operation.OriginalFunctions.Function_TP(roundingCode, Parse.ToDouble(row("kingaku2")))
                                _reportCommonTemporaryConstruction2("E", "20") = _reportCommonTemporaryConstruction2("E", "20") + Operation.OriginalFunctions.Function_TP(roundingCode, Parse.ToDouble(row("kingaku2")))
                            End If
                        ElseIf himoku = "8" Then
                            If kbn = 1 Then
                                _reportCommonTemporaryConstruction1("8", "00") = _reportCommonTemporaryConstruction1("8", "00") + Operation.OriginalFunctions.Function_TP(roundingCode, Parse.ToDouble(row("kingaku")))
                            Else
                                _reportCommonTemporaryConstruction2("8", "00") = _reportCommonTemporaryConstruction2("8", "00") + Operation.OriginalFunctions.Function_TP(roundingCode, Parse.ToDouble(row("kingaku2")))
                            End If
                        Else
                            If kbn = 1 Then
                                _reportCommonTemporaryConstruction1(himoku, "00") = _reportCommonTemporaryConstruction1(himoku, "00") + Operation.OriginalFunctions.Function_TP(roundingCode, Parse.ToDouble(row("kingaku")))
                                '小計を集計
                                _reportCommonTemporaryConstruction1("F", "40") = _reportCommonTemporaryConstruction1("F", "40") + Operation.OriginalFunctions.Function_TP(roundingCode, Parse.ToDouble(row("kingaku")))
                            Else
                                _reportCommonTemporaryConstruction2(himoku, "00") = _reportCommonTemporaryConstruction2(himoku, "00") + Operation.OriginalFunctions.Function_TP(roundingCode, Parse.ToDouble(row("kingaku2")))
                                '小計を集計
                                _reportCommonTemporaryConstruction2("F", "40") = _reportCommonTemporaryConstruction2("F", "40") + Operation.OriginalFunctions.Function_TP(roundingCode, Parse.ToDouble(row("kingaku2")))
                            End If
                        End If
                End Select
            Next


            ' Land improvement work with HasuAdjustment on and a ratio of exactly 1 passes each
            ' cell through LandMarume with the work kubun. Every other case multiplies each cell
            ' by TankaHiritsu and truncates the result.
            If _baseParameter.WorkKubun = WorkKbn.LandImprovement.ToString("D") AndAlso _baseParameter.HasuAdjustment AndAlso _baseParameter.TankaHiritsu = 1 Then
                '四捨五入
                For i As Integer = 22 To 35
                    Select Case i
                        Case 32, 34
                            'そのまま
                        Case Else
                            If kbn = 1 Then
                                _reportCommonTemporaryConstruction1("E", i) = CommonDocumentPrint.LandMarume(_baseParameter.WorkKubun, _reportCommonTemporaryConstruction1("E", i))
                            Else
                                _reportCommonTemporaryConstruction2("E", i) = CommonDocumentPrint.LandMarume(_baseParameter.WorkKubun, _reportCommonTemporaryConstruction2("E", i))
                            End If
                    End Select
                Next

                For i As Integer = 42 To 55
                    Select Case i
                        Case 52, 54
                            'そのまま
                        Case Else
                            If kbn = 1 Then
                                _reportCommonTemporaryConstruction1("F", i) = CommonDocumentPrint.LandMarume(_baseParameter.WorkKubun, _reportCommonTemporaryConstruction1("F", i))
                            Else
                                _reportCommonTemporaryConstruction2("F", i) = CommonDocumentPrint.LandMarume(_baseParameter.WorkKubun, _reportCommonTemporaryConstruction2("F", i))
                            End If
                    End Select
                Next
            Else
                '小数点切捨て
                For i As Integer = 22 To 35
                    Select Case i
                        Case 32, 34
                            'そのまま
                        Case Else
                            If kbn = 1 Then
                                ' A cell that was never filled is read, scaled and written back
                                ' here too, so every index in the range other than the skipped
                                ' ones ends up holding a value.
                                _reportCommonTemporaryConstruction1("E", i) = Int(Convert.ToDouble(_reportCommonTemporaryConstruction1("E", i)) * _baseParameter.TankaHiritsu)
                            Else
                                _reportCommonTemporaryConstruction2("E", i) = Int(Convert.ToDouble(_reportCommonTemporaryConstruction2("E", i)) * _baseParameter.TankaHiritsu)
                            End If
                    End Select
                Next

                For i As Integer = 42 To 55
                    Select Case i
                        Case 52, 54
                            'そのまま
                        Case Else
                            If kbn = 1 Then
                                _reportCommonTemporaryConstruction1("F", i) = Int(Convert.ToDouble(_reportCommonTemporaryConstruction1("F", i)) * _baseParameter.TankaHiritsu)
                            Else
                                _reportCommonTemporaryConstruction2("F", i) = Int(Convert.ToDouble(_reportCommonTemporaryConstruction2("F", i)) * _baseParameter.TankaHiritsu)
                            End If
                    End Select
                Next
            End If
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub

    Private Sub SetReportKasetuKeihiData(ByVal kbn As String, ByRef reportCommonTemporaryConstruction As Dic3(Of String, String, Decimal), ByVal data As DataTable)
        ' Uses an already built breakdown table instead of the raw detail rows, and only rows with
        ' KousyuNbr "1" count. Category cells are assigned rather than added, so a later row with
        ' the same category replaces the earlier row's "00" value, while cost still adds both
        ' amounts.
        Try
            Dim himoku = String.Empty
            Dim keihi As DataTable = Nothing

            Dim meisho = String.Empty
            Dim volume1 As Decimal
            Dim volume2 As Decimal

            If kbn = 1 Then
                keihi = data
                volume1 = 0
                volume2 = 0
            Else
                keihi = data
                volume1 = 0
                volume2 = 0
            End If


            Dim temporary As New Dic3(Of String, String, Decimal)
            Dim constructionCost As Decimal = 0
            Dim cost As Decimal = 0

            CommonDocumentPrint.MakeReportKasetsuExpensesSaveTable()

            ' The category carries over between rows, so a name with no match in _himokuList.n
            ' keeps the category of an earlier row.
            For Each detailRow As DataRow In data.Rows
                If detailRow("KousyuNbr").ToString = "1" Then
                    meisho = detailRow("Himoku1").ToString

                    For Each key As KeyValuePair(Of String, String) In _himokuList.n
                        ' A row named 業務委託料 matches when the loop reaches key "8", unless an
                        ' earlier entry's value equals that name. The override for the two key-6
                        ' names is still applied after the loop.
                        If key.Value = meisho OrElse (key.Key = "8" And meisho = "業務委託料") Then
                            himoku = key.Key
                            Exit For
                        End If
                    Next
                    If meisho = "事業損失施設防止費" Or meisho = "事業損失防止施設費" Then
                        himoku = "6"
                    End If

                    ' Category 6 amounts build up in constructionCost, category 8 rows are
                    ' skipped, and all other categories set their own cell and add to cost.
                    ' Example: rows 2:100, 6:50 and 3:200 give ("2","00")=100, ("3","00")=200,
                    ' E/20=50 and F/40=300.
                    If kbn = 1 Then
                        If himoku = "6" Then
                            constructionCost += Parse.ToDecimal(detailRow("Kingaku1"))
                            Continue For
                        ElseIf himoku = "8" Then
                            Continue For
                        End If
                        reportCommonTemporaryConstruction(himoku, "00") = Parse.ToDecimal(detailRow("Kingaku1"))
                        cost += Parse.ToDecimal(detailRow("Kingaku1"))
                    Else
                        If himoku = "6" Then
                            constructionCost += Parse.ToDecimal(detailRow("Kingaku2"))
                            Continue For
                        ElseIf himoku = "8" Then
                            Continue For
                        End If
                        reportCommonTemporaryConstruction(himoku, "00") = Parse.ToDecimal(detailRow("Kingaku2"))
                        cost += Parse.ToDecimal(detailRow("Kingaku2"))
                    End If
                End If
            Next

            ' Both subtotals are overwritten rather than added to, so any earlier contents are
            ' replaced. If no row has KousyuNbr "1", both cells become 0.
            reportCommonTemporaryConstruction("E", "20") = constructionCost
            reportCommonTemporaryConstruction("F", "40") = cost


        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub

    Private Sub SetUchiwakeDataColumn(ByRef data As DataTable)
        ' Adds the breakdown columns to the given table. Quantities, unit prices and amounts are
        ' string columns, while the two sum columns are Decimal. Calling this twice on the same
        ' table makes Columns.Add throw because the column names already exist, and that exception
        ' is logged and rethrown.
        Try

            data.Columns.Add("Indent", GetType(String))
            Dim nbrColumn = data.Columns.Add("Nbr", GetType(Integer))         '行No
            data.Columns.Add("KousyuNbr", GetType(Integer))    '工種No
            data.Columns.Add("Himoku1", GetType(String))       '費目１
            data.Columns.Add("Himoku2", GetType(String))       '費目２
            data.Columns.Add("Himoku3", GetType(String))       '費目３
            data.Columns.Add("Volume1", GetType(String))       '数量1
            data.Columns.Add("Tani", GetType(String))
            data.Columns.Add("Tanka1", GetType(String))        '単価1
            data.Columns.Add("Kingaku1", GetType(String))      '金額1
            data.Columns.Add("SumKingaku1", GetType(Decimal))  '合計金額1
            data.Columns.Add("Volume2", GetType(String))       '数量2
            data.Columns.Add("Tanka2", GetType(String))        '単価2
            data.Columns.Add("Kingaku2", GetType(String))      '金額2
            data.Columns.Add("SumKingaku2", GetType(Decimal))  '合計金額2
            ' The three Tekiyo columns exist only when OutputTekiyo is False. Any code that reads
            ' or writes them has to check the same flag, because a missing column name makes the
            ' lookup throw.
            If Not _baseParameter.OutputTekiyo Then
                data.Columns.Add("Tekiyo1", GetType(String))       '摘要1
                data.Columns.Add("Tekiyo2", GetType(String))       '摘要2
                data.Columns.Add("Tekiyo3", GetType(String))       '摘要3
            End If
            data.Columns.Add("KeihiKbn", GetType(String))
            data.Columns.Add("SyubetsuNbr", GetType(String))
            data.Columns.Add("TaiwaKumiawase", GetType(String))   '台輪組み合わせ

            data.Columns.Add("BreakdownDetailDataFlag", GetType(Integer))   '内訳書明細書対象データフラグ
            ' The default applies to new rows that never set the column. Rows start with flag 0
            ' here and with RoundCode 1 below.
            data.Columns("BreakdownDetailDataFlag").DefaultValue = 0

            data.Columns.Add("RoundCode", GetType(Integer))   '端数区分コード
            data.Columns("RoundCode").DefaultValue = 1


            ' Nbr is the primary key, so every row needs a unique, non-null row number. Adding a
            ' row with a duplicate Nbr raises a constraint exception.
            data.PrimaryKey = {nbrColumn}
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub

#End Region

End Class
End Namespace
