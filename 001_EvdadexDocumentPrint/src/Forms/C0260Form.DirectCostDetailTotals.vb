' Computes the direct construction cost totals for one work area, keyed by its two-digit area
' string, and writes them into the form's per-area display and work totals.
' MakeUchiwakeDataDetailInitC reads the detail rows once. It adds their amounts to the "00" total
' and to slots "01" to "15" of the first cost dictionary, and also of the second when the form is
' in change mode. It then rounds the slots and pushes the results section by section into the
' display tables. MakeUchiwakeDataDetailInitC2 re-prices the same rows with the rate typed on the
' form and rescales the saved expense tables that the first method assigns.
' RecalculationUchiwakeDetailDataRound rounds amounts row by row in a finished breakdown table and
' may replace the "00" totals. All three methods log any exception and rethrow it.
Imports Tortalix.Standard
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Operation



Namespace Forms
Partial Public Class C0260Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region " フィールド "

#End Region

#Region " プライベートメソッド "

    ''' <summary>
    ''' Builds the breakdown work table for areaCnt and adds each detail row to
    ''' _reportDirectConstructionCosts1 using kingaku, and to _reportDirectConstructionCosts2 using
    ''' kingaku2 when the form is in change mode. areaCnt 3 becomes the dictionary key "03".
    ''' </summary>
    Private Sub MakeUchiwakeDataDetailInitC(construction As DataTable, Optional areaCnt As Integer = 0)
        Dim uchiwakeDir As New DataTable("WK_DETAILS")

        Dim areaCntStr As String = areaCnt.ToString().PadLeft(2, "0"c)

        Try
            Dim detailData As DataTable = Nothing
            Dim breakdownTitleTbl As DataTable = Nothing
            Dim breakdownDetailTbl As DataTable = Nothing

            SetUchiwakeDataColumn(uchiwakeDir)

            detailData = Me.GetDetailData()

            ' The operator stays open only while the breakdown title and detail tables are read;
            ' the tables themselves are used after the Using block closes it.
            Using ope As New Evdadex.DocumentPrint.DataOperators.DocumentPrintDataOperator("local")
                breakdownTitleTbl = GetBreakdownTitleData(ope, areaCnt)
                breakdownDetailTbl = GetBreakdownDetailData(ope, areaCnt)
            End Using

            ' kbn is the kousyu_nbr whose amounts go straight into the "00" total through
            ' Function_TP, and kousyu is the code passed with them. kbn starts at 1 and kousyu
            ' starts as ChangeStrings of the work division number.
            Dim kbn As Integer = 1

            Dim kousyu As String = CommonDocumentPrint.ChangeStrings(CInt(Me._workExpensesBasic(areaCntStr).WorkKubun), 2)
            ' With fraction adjustment on and a unit price ratio of exactly 1.0, Shicyoson work
            ' counts kousyu_nbr 3 under code "13" and Kensetsu work counts kousyu_nbr 2 under code
            ' "12". Any other combination keeps kbn at 1.
            If Me._workExpensesBasic(areaCntStr).HasuAdjustment = True AndAlso Me._workExpensesBasic(areaCntStr).TankaHiritsu = 1.0R Then
                If Me._workExpensesBasic(areaCntStr).WorkKubun = CInt(EstimateDivisions.Shicyoson).ToString("D") Then
                    kousyu = "13"
                    kbn = 3
                ElseIf Me._workExpensesBasic(areaCntStr).WorkKubun = CInt(EstimateDivisions.Kensetsu).ToString("D") Then
                    kousyu = "12"
                    kbn = 2
                End If
            End If

            If detailData IsNot Nothing AndAlso detailData.Rows.Count > 0 Then
                For Each detailRow As DataRow In detailData.Rows
                    ' kousyu_nbr goes through ToString and CInt, so a null or non-numeric value
                    ' throws, and the Catch logs and rethrows it.
                    If CInt(detailRow.Item("kousyu_nbr").ToString()) = kbn Then
                        Me._reportDirectConstructionCosts1("00") = Me._reportDirectConstructionCosts1("00") + OriginalFunctions.Function_TP(kousyu, Parse.ToDouble(detailRow.Item("kingaku")))

                        If Me.FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then
                            Me._reportDirectConstructionCosts2("00") = Me._reportDirectConstructionCosts2("00") + OriginalFunctions.Function_TP(kousyu, Parse.ToDouble(detailRow.Item("kingaku2")))
                        End If
                    Else
                        ' Class 6 rows feed the expense slots. A keihi_kbn not starting with "1"
                        ' goes through CalcReportDirectExpensesCosts with its amount. One starting
                        ' with "1" is summed from quantities through the breakdown tables, and
                        ' only when syubetsu_nbr starts with U or T. Rows of any other class add
                        ' nothing to the cost dictionaries.
                        If CInt(detailRow.Item("kousyu_nbr").ToString()) = 6 Then
                            Dim keihinKbn As String = detailRow.Item("keihi_kbn").ToString()
                            Dim syubetu3 As String = Parse.ToString(detailRow.Item("syubetsu_nbr")).Trim()
                            Dim suryo1 As Double = 0.0R
                            Dim suryo2 As Double = 0.0R
                            Dim kingaku1 As Double = Parse.ToDouble(detailRow.Item("kingaku"))
                            Dim kingaku2 As Double = Parse.ToDouble(detailRow.Item("kingaku2"))

                            If keihinKbn.Substring(0, 1) <> "1" Then
                                CommonDocumentPrint.CalcReportDirectExpensesCosts(Me._reportDirectConstructionCosts1, keihinKbn, kingaku1)

                                If Me.FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then
                                    CommonDocumentPrint.CalcReportDirectExpensesCosts(Me._reportDirectConstructionCosts2, keihinKbn, kingaku2)
                                End If
                            Else
                                If syubetu3.Substring(0, 1).MatchingValues("U", "T") Then
                                    Dim syubetu1 As String = syubetu3
                                    Dim syubetu2 As String = Parse.ToString(detailRow.Item("taiwa_kumiawase")).Trim()

                                    ' For unit code C1 both stored quantities are divided by 100
                                    ' before summing, so a stored 250 becomes 2.5.
                                    If detailRow.Item("tani_code").ToString() = "C1" Then
                                        suryo1 = Parse.ToDouble(detailRow.Item("suryo1") / 100)
                                        suryo2 = Parse.ToDouble(detailRow.Item("suryo2") / 100)
                                    Else
                                        suryo1 = Parse.ToDouble(detailRow.Item("suryo1"))
                                        suryo2 = Parse.ToDouble(detailRow.Item("suryo2"))
                                    End If

                                    ' The same quantity pair is passed with 1 and the first cost
                                    ' set, and again with 2 and the second cost set in change
                                    ' mode.
                                    CommonDocumentPrint.SumConstructionBreakdownDirect(1, Me._reportDirectConstructionCosts1, syubetu1, syubetu2, suryo1, suryo2, breakdownTitleTbl, breakdownDetailTbl)

                                    If Me.FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then
                                        CommonDocumentPrint.SumConstructionBreakdownDirect(2, Me._reportDirectConstructionCosts2, syubetu1, syubetu2, suryo1, suryo2, breakdownTitleTbl, breakdownDetailTbl)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Every detail row, whatever its class, is passed through
                    ' EditUchiwakeDetailData and SetUchiwakeDetailData into the work table after
                    ' its cost has been added.
                    Dim csd As New ConstructionDetailEntity
                    EditUchiwakeDetailData(detailRow, csd, areaCnt)
                    SetUchiwakeDetailData(csd, uchiwakeDir, areaCnt)
                Next

                ' Slots "01" to "15" are rounded once, after all rows are summed. Land improvement
                ' work with fraction adjustment and ratio 1.0 uses LandMarume. Everything else
                ' uses Int, which rounds toward negative infinity, so 1234.9 becomes 1234 and -0.5
                ' becomes -1. The "00" total is not rounded here.
                If Me._workExpensesBasic(areaCntStr).WorkKubun = CInt(DocumentPrintDefinition.WorkKbn.LandImprovement).ToString("D") AndAlso Me._workExpensesBasic(areaCntStr).HasuAdjustment = True AndAlso Me._workExpensesBasic(areaCntStr).TankaHiritsu = 1.0R Then
                    Dim key As String = String.Empty
                    For kCnt As Integer = 1 To 15
                        key = CommonDocumentPrint.ChangeStrings(kCnt, 2)
                        Me._reportDirectConstructionCosts1(key) = CommonDocumentPrint.LandMarume(Me._workExpensesBasic(areaCntStr).WorkKubun, CDec(Me._reportDirectConstructionCosts1(key)))

                        If Me.FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then
                            Me._reportDirectConstructionCosts2(key) = CommonDocumentPrint.LandMarume(Me._workExpensesBasic(areaCntStr).WorkKubun, CDec(Me._reportDirectConstructionCosts2(key)))
                        End If
                    Next
                Else
                    Dim key As String = String.Empty
                    For kCnt As Integer = 1 To 15
                        key = CommonDocumentPrint.ChangeStrings(kCnt, 2)
                        Me._reportDirectConstructionCosts1(key) = Int(Me._reportDirectConstructionCosts1(key))

                        If Me.FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then
                            Me._reportDirectConstructionCosts2(key) = Int(Me._reportDirectConstructionCosts2(key))
                        End If
                    Next
                End If

                ' Rows sharing the lowest KousyuNbr act as section starts. Each section runs from
                ' one start row's Nbr to the next start row's Nbr, and the last section runs to
                ' the Nbr of the final table row. If Compute yields null, kousyuNbr stays 0.
                Dim kousyuNbr As Integer = 0
                Dim obj As Object = uchiwakeDir.Compute(String.Format("Min({0})", "KousyuNbr"), String.Empty)
                If Not CommonFunctions.IsNull(obj) Then
                    kousyuNbr = CInt(obj)
                End If

                Dim rows() As DataRow = uchiwakeDir.Select("KousyuNbr = " & kousyuNbr.ToString)

                ' For start rows at Nbr 1, 8 and 15 in a table ending at Nbr 20, the sections are
                ' 1–8, 8–15 and 15–20. Both bounds are inclusive, so each start row also falls
                ' into the preceding section.
                For rowCnt As Integer = 0 To rows.Length - 1
                    If rowCnt + 1 < rows.Length Then
                        Me._minDataNbr = CInt(rows(rowCnt).Item("Nbr"))
                        Me._maxDataNbr = CInt(rows(rowCnt + 1).Item("Nbr"))
                    Else
                        Me._minDataNbr = CInt(rows(rowCnt).Item("Nbr"))
                        Me._maxDataNbr = CInt(uchiwakeDir.Rows(uchiwakeDir.Rows.Count - 1).Item("Nbr"))
                    End If

                    ' Rows whose BreakdownDetailDataFlag is 1 are added to every section
                    ' regardless of their Nbr.
                    Dim filter As String = String.Format("({0} >= {1} And {2} <= {3}) Or {4} = 1", "Nbr", Me._minDataNbr, "Nbr", Me._maxDataNbr, "BreakdownDetailDataFlag")
                    Dim uchiwakeTotalRows() As DataRow = uchiwakeDir.Select(filter)

                    ' Clone copies only the schema, so the selected rows are imported into a
                    ' separate table for SetUchiwakeTotalData, and that table is disposed at the
                    ' end of each pass.
                    Dim uchiwakeTotalTbl As DataTable = uchiwakeDir.Clone
                    For Each uchiwakeTotalRow As DataRow In uchiwakeTotalRows
                        uchiwakeTotalTbl.ImportRow(uchiwakeTotalRow)
                    Next

                    Me.SetUchiwakeTotalData(uchiwakeTotalTbl, areaCnt)

                    ' The area's work totals are zeroed before SetDispExpensesTableDirect and then
                    ' set from the "00" total. The second total stays 0 outside change mode. Every
                    ' section repeats these assignments, so the values from the last section
                    ' remain.
                    Me._workAllChoku1(areaCntStr) = 0
                    Me._workAllChoku2(areaCntStr) = 0
                    SetDispExpensesTableDirect(areaCntStr, _reportDirectConstructionCosts1, _dispExpensesDirect1)

                    Me._workAllChoku1(areaCntStr) = Me._reportDirectConstructionCosts1("00")
                    Me._saveExpensesDirect1 = Me._dispExpensesDirect1

                    If Me.FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change Then
                        SetDispExpensesTableDirect(areaCntStr, _reportDirectConstructionCosts2, _dispExpensesDirect2)
                        Me._workAllChoku2(areaCntStr) = Me._reportDirectConstructionCosts2("00")
                        Me._saveExpensesDirect2 = Me._dispExpensesDirect2
                    End If

                    uchiwakeTotalTbl.Dispose()
                    Me._calcReprtFlag = True
                Next
            ElseIf Me._initData.ChangeTableOfCommon = 2 Then
                Me._commonTemporaryConstructionEx = True
            End If
            ' Flagged rows are collected first and removed afterwards, because removing them
            ' inside the index loop would shift the later rows and skip some of them.
            Dim removeDetailData As New List(Of DataRow)

            For index As Integer = 0 To uchiwakeDir.Rows.Count - 1
                If Parse.ToInteger(uchiwakeDir.Rows(index).Item("BreakdownDetailDataFlag")) > 0 Then
                    removeDetailData.Add(uchiwakeDir.Rows(index))
                End If
            Next
            For Each removeRow As DataRow In removeDetailData
                uchiwakeDir.Rows.Remove(removeRow)
            Next
        Catch ex As Exception
            ' The original exception propagates to the caller after it is logged.
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the area's display expenses using the rate in TankaRateTextBoxEx. Class 6 rows are
    ''' re-priced to give new "00" totals, and slots "01" to "15" are scaled from the saved expense
    ''' tables. Both the first and second tables are written whatever the change mode.
    ''' </summary>
    Private Sub MakeUchiwakeDataDetailInitC2(areaCnt As Integer)
        Dim uchiwakeDir As New DataTable("WK_DETAILS")

        Dim areaCntStr As String = areaCnt.ToString().PadLeft(2, "0"c)
        Try
            Dim detailData As DataTable = Nothing

            detailData = Me.GetDetailData()

            Dim expenses As Decimal = 0D
            Dim expenses2 As Decimal = 0D

            If detailData IsNot Nothing AndAlso detailData.Rows.Count > 0 Then
                For Each detailRow As DataRow In detailData.Rows
                    If CInt(detailRow.Item("kousyu_nbr").ToString) = 6 Then
                        Dim keihinKbn As String = detailRow.Item("keihi_kbn").ToString()
                        Dim syubetu3 As String = Parse.ToString(detailRow.Item("syubetsu_nbr")).Trim()
                        Dim suryo1 As Decimal
                        Dim suryo2 As Decimal
                        Dim tanka1 As Decimal
                        Dim tanka2 As Decimal

                        ' Each unit price is multiplied by the rate and truncated before the
                        ' quantity is applied. For example, tanka 1234 at rate 0.9 becomes
                        ' Int(1110.6) = 1110. Rate text that CDec cannot convert throws.
                        tanka1 = Int(Parse.ToDecimal(detailRow.Item("tanka")) * CDec(Me.TankaRateTextBoxEx.Text))
                        tanka2 = Int(Parse.ToDecimal(detailRow.Item("tanka2")) * CDec(Me.TankaRateTextBoxEx.Text))
                        If detailRow.Item("tani_code").ToString() = "C1" Then
                            suryo1 = Parse.ToDecimal(detailRow.Item("suryo1") / 100)
                            suryo2 = Parse.ToDecimal(detailRow.Item("suryo2") / 100)
                        Else
                            suryo1 = Parse.ToDecimal(detailRow.Item("suryo1"))
                            suryo2 = Parse.ToDecimal(detailRow.Item("suryo2"))

                        End If


                        ' A row counts only if its keihi_kbn starts with a character that compares
                        ' below "5", or starts with "7" and has "0" as its eighth character.
                        ' AndAlso limits the eighth-character check to "7" codes, which must then
                        ' be at least eight characters long. Each product is truncated before it
                        ' is added, so 2.5 (a C1 value of 250) at price 1110 adds 2775.
                        If keihinKbn.Substring(0, 1) < "5" OrElse (keihinKbn.Substring(0, 1) = "7" AndAlso keihinKbn.Substring(7, 1) = "0") Then
                            expenses = expenses + Int(suryo1 * tanka1)
                            expenses2 = expenses2 + Int(suryo2 * tanka2)
                        End If
                    End If
                Next

                Dim key As String = String.Empty
                For kCnt As Integer = 1 To 15
                    key = CommonDocumentPrint.ChangeStrings(kCnt, 2)
                    ' Slots "01" to "15" are the saved values scaled by the same rate and
                    ' truncated, so a saved 10000 at rate 0.95 becomes 9500. "00" is instead
                    ' replaced by the re-priced sums, and the work totals are set to match it.
                    Me._dispExpensesDirect1(areaCntStr, key) = Int(Me._saveExpensesDirect1(areaCntStr, key) * CDec(Me.TankaRateTextBoxEx.Text))
                    Me._dispExpensesDirect2(areaCntStr, key) = Int(Me._saveExpensesDirect2(areaCntStr, key) * CDec(Me.TankaRateTextBoxEx.Text))
                Next
                Me._dispExpensesDirect1(areaCntStr, "00") = expenses
                Me._dispExpensesDirect2(areaCntStr, "00") = expenses2

                Me._workAllChoku1(areaCntStr) = expenses
                Me._workAllChoku2(areaCntStr) = expenses2
            End If
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' 経費明細単位の単価の端数処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RecalculationUchiwakeDetailDataRound(ByRef inputTbl As DataTable,
                                                     areaCnt As Integer)
        ' Rounds row amounts in inputTbl in place; the table reference itself is never reassigned.
        ' Whether a row is rounded depends on its KousyuNbr compared with one of two thresholds.
        Dim areaCntStr As String = areaCnt.ToString().PadLeft(2, "0"c)

        ' keta19Kousyu1 is the highest KousyuNbr rounded until rows after the Chushajo row are
        ' reached, and keta19Kousyu2 takes over from then on.
        Dim keta19Kousyu1 As Integer = 1 ' 19桁表示の場合の丸め対象工種区分
        Dim keta19Kousyu2 As Integer = 1 ' 19桁表示の場合の丸め対象工種区分
        Dim kousyuOffset As Integer = 0 ' 諸経費の内訳以降の工種区分の補正値
        Dim chushaChk As Integer = 0 ' 19桁表示の場合の駐車場消費税丸め

        Dim kousyu As String = CommonDocumentPrint.ChangeStrings(CInt(Me._workExpensesBasic(areaCntStr).WorkKubun), 2)

        Try
            ' With fraction adjustment and ratio 1.0, ChangeTableOfCommon = 1 raises only the
            ' first threshold, to 3 for Shicyoson or 2 for Kensetsu. Any other ChangeTableOfCommon
            ' raises only the second threshold, to 3 for Shicyoson or 1 for Kensetsu.
            If Me._workExpensesBasic(areaCntStr).HasuAdjustment = True AndAlso Me._workExpensesBasic(areaCntStr).TankaHiritsu = 1.0R Then
                If Me._initData.ChangeTableOfCommon = 1 Then
                    '19桁表示の場合の丸め対象工種区分
                    If Me._workExpensesBasic(areaCntStr).WorkKubun = CInt(EstimateDivisions.Shicyoson).ToString("D") Then
                        keta19Kousyu1 = 3
                    ElseIf Me._workExpensesBasic(areaCntStr).WorkKubun = CInt(EstimateDivisions.Kensetsu).ToString("D") Then
                        keta19Kousyu1 = 2
                    End If
                Else
                    '19桁表示の場合の丸め対象工種区分
                    If Me._workExpensesBasic(areaCntStr).WorkKubun = CInt(EstimateDivisions.Shicyoson).ToString("D") Then
                        keta19Kousyu2 = 3
                    ElseIf Me._workExpensesBasic(areaCntStr).WorkKubun = CInt(EstimateDivisions.Kensetsu).ToString("D") Then
                        keta19Kousyu2 = 1
                    End If
                End If
            End If

            ' 内訳合計値の丸め処理
            Dim hasuChoku1 As Decimal = 0.0R
            Dim hasuChoku2 As Decimal = 0.0R
            Dim hasuKbn As String = String.Empty
            ' One entity is reused for every row; only its two calculated amounts are set before
            ' they are copied into the row.
            Dim cnsd As New ConstructionDetailEntity

            For Each dRow As DataRow In inputTbl.Rows
                Dim dtlNbr As Integer = Parse.ToInteger(dRow("Nbr"))

                Dim choku1 As Decimal = 0.0R
                Dim choku2 As Decimal = 0.0R


                ' chushaChk takes the Nbr of a Chushajo row whose Nbr is above 1, and a later such
                ' row overwrites it.
                If Parse.ToInteger(dRow("KousyuNbr")) = CInt(EstimateDivisions.Chushajo) AndAlso dtlNbr > 1 Then
                    chushaChk = Parse.ToInteger(dRow("Nbr"))
                End If

                ' 19桁表示の場合で諸経費の内訳以降にて丸め処理を行う
                If chushaChk > 1 AndAlso Parse.ToInteger(dRow("Nbr")) > chushaChk Then
                    kousyuOffset = 1
                    keta19Kousyu1 = keta19Kousyu2
                End If

                ' Rows above the threshold keep their amounts unchanged.
                If Parse.ToInteger(dRow("KousyuNbr")) - kousyuOffset <= keta19Kousyu1 Then
                    '単位をExcel出力単位(変更単位)に合わせて丸めた場合の数量と単価を取得後、 **金額を改めて計算
                    MarumeKingaku(inputTbl, Parse.ToInteger(dRow("KousyuNbr")), dtlNbr, areaCntStr, choku1, choku2, kousyuOffset)

                    ' CLng rounds halves to even, so 2.5 becomes 2 and 3.5 becomes 4.
                    cnsd.CulcKingaku1 = CLng(choku1)
                    cnsd.CulcKingaku2 = CLng(choku2)

                    ' With FirstOrChange = 1, the first rounded amount goes into Kingaku2 and
                    ' SumKingaku2 and the Kingaku1 columns are left as they are. Otherwise each
                    ' amount goes to its own column pair.
                    If CDbl(Me._initData.FirstOrChange) = 1 Then
                        dRow("Kingaku2") = cnsd.CulcKingaku1
                        dRow("SumKingaku2") = cnsd.CulcKingaku1
                    Else
                        dRow("Kingaku1") = cnsd.CulcKingaku1
                        dRow("SumKingaku1") = cnsd.CulcKingaku1
                        dRow("Kingaku2") = cnsd.CulcKingaku2
                        dRow("SumKingaku2") = cnsd.CulcKingaku2
                    End If

                    ' Kanri rows under ChangeTableOfCommon = 1 add their amounts to the running
                    ' totals as they were before CLng rounding.
                    If CInt(dRow("KousyuNbr")) = CInt(EstimateDivisions.Kanri) AndAlso Me._initData.ChangeTableOfCommon = 1 Then
                        hasuChoku1 += choku1
                        hasuChoku2 += choku2
                    End If
                End If
            Next

            ' Under ChangeTableOfCommon = 1 the "00" totals and the work totals are replaced by
            ' those sums, which become 0 if no Kanri row was rounded.
            If Me._initData.ChangeTableOfCommon = 1 Then
                Me._reportDirectConstructionCosts1("00") = hasuChoku1
                Me._reportDirectConstructionCosts2("00") = hasuChoku2

                Me._workAllChoku1(areaCntStr) = hasuChoku1
                Me._workAllChoku2(areaCntStr) = hasuChoku2
            End If
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub

#End Region

End Class
End Namespace
