' Builds the per-area display values and the report tables for this form. SetWork1ToDisplay
' formats the area's direct and common expense work values into display cells keyed by area code
' and item code, and also applies each value to the entries under area "00". SetReportTable copies
' the per-area temporary tables in reportData, named by SetTableName, Temp and the area count,
' into tables under their final names. For table 2 it either filters rows or hands the work to
' SetReportTablePrefectures, which reshapes each row into one column per amount character plus a
' rate column. All three methods log any exception and rethrow it.
Imports Tortalix.Standard
Imports Tortalix.Standard.Business
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data.SQLAccess
Imports Tortalix.Standard.Features
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.Business.CustomControls.TemplateOfDocument
Imports Evdadex.DocumentPrint.Business.Logic
Imports Evdadex.DocumentPrint.Business.Proxy
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Forms
Imports Evdadex.DocumentPrint.Business.Helper
Imports Evdadex.Operation

Namespace Forms
Partial Public Class C0290Form

    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "member variables"

#End Region

#Region "private methods"

    ''' <summary>
    ''' Set Work data of table 1 to display
    ''' </summary>
    Private Sub SetWork1ToDisplay(ByVal areaCnt As Integer)
        Dim kbn As String = String.Empty

        Try
            ' The area count becomes the string key kbn, which indexes every work and display
            ' array below.
            kbn = CommonDocumentPrint.ChangeStrings(areaCnt, 2)
            ' Work indices 5 to 14 feed direct item codes and 15 to 24 feed common item codes. The
            ' code order is not the index order: 8 goes to "07", 9 to "05", 10 to "06" and 19 to
            ' AllFTotalCode. Keep each index and code pair together when editing.
            Me._dispExpensesDirectT2(kbn, "00") = CDec(Me._workAllChokuT2(kbn)).ToString("#,##0")
            Me._dispExpensesDirectT2(kbn, "02") = Me._workExpensesDirectT2(kbn, 5).ToString("#,##0")
            Me._dispExpensesDirectT2(kbn, "03") = Me._workExpensesDirectT2(kbn, 6).ToString("#,##0")
            Me._dispExpensesDirectT2(kbn, "04") = Me._workExpensesDirectT2(kbn, 7).ToString("#,##0")
            Me._dispExpensesDirectT2(kbn, "07") = Me._workExpensesDirectT2(kbn, 8).ToString("#,##0")
            Me._dispExpensesDirectT2(kbn, "05") = Me._workExpensesDirectT2(kbn, 9).ToString("#,##0")
            Me._dispExpensesDirectT2(kbn, "06") = Me._workExpensesDirectT2(kbn, 10).ToString("#,##0")
            Me._dispExpensesDirectT2(kbn, "08") = Me._workExpensesDirectT2(kbn, 11).ToString("#,##0")
            Me._dispExpensesDirectT2(kbn, "09") = Me._workExpensesDirectT2(kbn, 12).ToString("#,##0")
            Me._dispExpensesDirectT2(kbn, "10") = Me._workExpensesDirectT2(kbn, 13).ToString("#,##0")
            Me._dispExpensesDirectT2(kbn, "11") = Me._workExpensesDirectT2(kbn, 14).ToString("#,##0")
            Me._dispExpensesCommonT2(kbn, "20") = Me._workExpensesCommonT2(kbn, 15).ToString("#,##0")
            Me._dispExpensesCommonT2(kbn, "27") = Me._workExpensesCommonT2(kbn, 16).ToString("#,##0")
            Me._dispExpensesCommonT2(kbn, "25") = Me._workExpensesCommonT2(kbn, 17).ToString("#,##0")
            Me._dispExpensesCommonT2(kbn, "29") = Me._workExpensesCommonT2(kbn, 18).ToString("#,##0")
            Me._dispExpensesCommonT2(kbn, AllFTotalCode) = Me._workExpensesCommonT2(kbn, 19).ToString("#,##0")
            Me._dispExpensesCommonT2(kbn, "42") = Me._workExpensesCommonT2(kbn, 20).ToString("#,##0")
            Me._dispExpensesCommonT2(kbn, "53") = Me._workExpensesCommonT2(kbn, 21).ToString("#,##0")
            Me._dispExpensesCommonT2(kbn, "45") = Me._workExpensesCommonT2(kbn, 22).ToString("#,##0")
            Me._dispExpensesCommonT2(kbn, "49") = Me._workExpensesCommonT2(kbn, 23).ToString("#,##0")
            Me._dispExpensesCommonT2(kbn, "14") = Me._workExpensesCommonT2(kbn, 24).ToString("#,##0")
            ' Each value just written for kbn is applied again with += to the matching item under
            ' area key "00". Calls for several areas therefore each act on those same "00"
            ' entries.
            Me._dispExpensesDirectT2("00", "00") += CDec(Me._workAllChokuT2(kbn)).ToString("#,##0")
            Me._dispExpensesDirectT2("00", "02") += Me._workExpensesDirectT2(kbn, 5).ToString("#,##0")
            Me._dispExpensesDirectT2("00", "03") += Me._workExpensesDirectT2(kbn, 6).ToString("#,##0")
            Me._dispExpensesDirectT2("00", "04") += Me._workExpensesDirectT2(kbn, 7).ToString("#,##0")
            Me._dispExpensesDirectT2("00", "07") += Me._workExpensesDirectT2(kbn, 8).ToString("#,##0")
            Me._dispExpensesDirectT2("00", "05") += Me._workExpensesDirectT2(kbn, 9).ToString("#,##0")
            Me._dispExpensesDirectT2("00", "06") += Me._workExpensesDirectT2(kbn, 10).ToString("#,##0")
            Me._dispExpensesDirectT2("00", "08") += Me._workExpensesDirectT2(kbn, 11).ToString("#,##0")
            Me._dispExpensesDirectT2("00", "09") += Me._workExpensesDirectT2(kbn, 12).ToString("#,##0")
            Me._dispExpensesDirectT2("00", "10") += Me._workExpensesDirectT2(kbn, 13).ToString("#,##0")
            Me._dispExpensesDirectT2("00", "11") += Me._workExpensesDirectT2(kbn, 14).ToString("#,##0")
            Me._dispExpensesCommonT2("00", "20") += Me._workExpensesCommonT2(kbn, 15).ToString("#,##0")
            Me._dispExpensesCommonT2("00", "27") += Me._workExpensesCommonT2(kbn, 16).ToString("#,##0")
            Me._dispExpensesCommonT2("00", "25") += Me._workExpensesCommonT2(kbn, 17).ToString("#,##0")
            Me._dispExpensesCommonT2("00", "29") += Me._workExpensesCommonT2(kbn, 18).ToString("#,##0")
            Me._dispExpensesCommonT2("00", AllFTotalCode) += Me._workExpensesCommonT2(kbn, 19).ToString("#,##0")
            Me._dispExpensesCommonT2("00", "42") += Me._workExpensesCommonT2(kbn, 20).ToString("#,##0")
            Me._dispExpensesCommonT2("00", "53") += Me._workExpensesCommonT2(kbn, 21).ToString("#,##0")
            Me._dispExpensesCommonT2("00", "45") += Me._workExpensesCommonT2(kbn, 22).ToString("#,##0")
            Me._dispExpensesCommonT2("00", "49") += Me._workExpensesCommonT2(kbn, 23).ToString("#,##0")
            Me._dispExpensesCommonT2("00", "14") += Me._workExpensesCommonT2(kbn, 24).ToString("#,##0")
        Catch ex As Exception
            ' Errors are logged before being rethrown to the caller.
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Set data to report tables
    ''' </summary>
    Private Sub SetReportTable(ByVal areaCnt As Integer)

        Try
            Dim dataTable1 As New DataTable(Me.SetTableName(1))
            ' Tables 1 and 2 have no Nothing check. If the temporary table is absent, the indexer
            ' returns Nothing and Clone throws, which the Catch logs and rethrows.
            Dim workTable As DataTable = Me.reportData.Tables(Me.SetTableName(1) & Temp & areaCnt)
            ' Clone copies only the schema and replaces the table created above. ImportRow then
            ' copies each row with its values.
            dataTable1 = workTable.Clone()
            dataTable1.TableName = Me.SetTableName(1)
            For Each dr1 As DataRow In workTable.Rows
                dataTable1.NewRow()
                dataTable1.ImportRow(dr1)
            Next
            ' DataTableCollection.Add throws on a name already present, so the final-name tables
            ' must not exist yet when this runs for an area.
            Me.reportData.Tables.Add(dataTable1)
            Dim outputTable2 As New DataTable(Me.SetTableName(2))
            Dim inputTable2 As DataTable = Me.reportData.Tables(Me.SetTableName(2) & Temp & areaCnt)
            ' Report kinds 1 and 3 copy table 2 row by row. Any other kind builds it with
            ' SetReportTablePrefectures, which fills the still-empty outputTable2 passed ByRef.
            If _reportKbn = 3 Or _reportKbn = 1 Then
                outputTable2 = inputTable2.Clone
                outputTable2.TableName = Me.SetTableName(2)
                For Each dr2 As DataRow In inputTable2.Rows
                    ' Rows with KousyuNbr 6 or 7 are left out only when the report kind is 3,
                    ' HatKikanComboBoxEx holds "01" and FormatRadioButtonEx2 is checked. In every
                    ' other case all rows are copied.
                    If (_reportKbn = 3 And Me.HatKikanComboBoxEx.SelectedValue = "01") And Me.FormatRadioButtonEx2.Checked Then
                        If dr2("KousyuNbr").ToString = 6 Or dr2("KousyuNbr").ToString = 7 Then
                            Continue For
                        End If
                    End If
                    outputTable2.NewRow()
                    outputTable2.ImportRow(dr2)
                Next
            Else
                SetReportTablePrefectures(inputTable2, areaCnt, outputTable2)
            End If
            ' Whichever branch built it, table 2 is added under SetTableName(2).
            Me.reportData.Tables.Add(outputTable2)
            Dim dataTable5 As New DataTable(Me.SetTableName(5))
            Dim workTable2 As DataTable = Me.reportData.Tables(Me.SetTableName(5) & Temp & areaCnt)

            ' Tables 5 and 7 are optional: when the temporary table is missing, no final-name
            ' table is added.
            If workTable2 IsNot Nothing Then
                ' The loop starts at index 1, and its upper bound is fixed before the first pass,
                ' so the table added inside it is not revisited. The copy is added only if the
                ' temporary table sits at index 1 or later.
                For j As Integer = 1 To (Me.reportData.Tables.Count - 1)
                    If workTable2.TableName = Me.reportData.Tables(j).TableName Then
                        dataTable5 = workTable2.Clone()
                        dataTable5.TableName = Me.SetTableName(5)
                        For Each dr5 As DataRow In workTable2.Rows
                            dataTable5.NewRow()
                            dataTable5.ImportRow(dr5)
                        Next
                        Me.reportData.Tables.Add(dataTable5)
                    End If
                Next
            End If


            Dim dataTable7 As New DataTable(Me.SetTableName(7))
            Dim workTable7 As DataTable = Me.reportData.Tables(Me.SetTableName(7) & Temp & areaCnt)

            ' Table 7 follows the same optional, name-matched copy as table 5.
            If workTable7 IsNot Nothing Then

                For j As Integer = 1 To (Me.reportData.Tables.Count - 1)
                    If workTable7.TableName = Me.reportData.Tables(j).TableName Then
                        dataTable7 = workTable7.Clone()
                        dataTable7.TableName = Me.SetTableName(7)
                        For Each dr7 As DataRow In workTable7.Rows
                            dataTable7.NewRow()
                            dataTable7.ImportRow(dr7)
                        Next
                        Me.reportData.Tables.Add(dataTable7)
                    End If
                Next


            End If

        Catch ex As Exception
            ' 異常処理
            Logger.WriteError(ex)
            ' Throw without an argument rethrows the caught exception with its stack trace intact.
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' tbl must arrive without these columns, since adding a column whose name already exists
    ''' throws.
    ''' </summary>
    Private Sub SetReportTablePrefectures(ByVal inputTbl As DataTable, ByVal areaCnt As Integer, ByRef tbl As DataTable)
        ' kbn selects the area's _workExpensesBasic entry and the _workAllChokuT2 divisor used for
        ' the rate.
        Dim kbn As String = CommonDocumentPrint.ChangeStrings(areaCnt, 2)
        ' Once set, blankFlg drops every later row whose KousyuNbr is not Level9. Level9 rows are
        ' still written.
        Dim blankFlg As Boolean = False

        Try
            tbl.Columns.Add("Indent", GetType(Int32))
            tbl.Columns.Add("Himoku1", GetType(String))
            tbl.Columns.Add("Kingaku1", GetType(String))
            tbl.Columns.Add("Kingaku2", GetType(String))
            tbl.Columns.Add("Kingaku3", GetType(String))
            tbl.Columns.Add("Kingaku4", GetType(String))
            tbl.Columns.Add("Kingaku5", GetType(String))
            tbl.Columns.Add("Kingaku6", GetType(String))
            tbl.Columns.Add("Kingaku7", GetType(String))
            tbl.Columns.Add("Kingaku8", GetType(String))
            tbl.Columns.Add("Kingaku9", GetType(String))
            tbl.Columns.Add("Kingaku10", GetType(String))
            tbl.Columns.Add("Kingaku11", GetType(String))
            tbl.Columns.Add("Kingaku12", GetType(String))
            tbl.Columns.Add("Rate", GetType(String))

            For Each row As DataRow In inputTbl.Rows
                Dim dr As DataRow = tbl.NewRow()

                ' Level9 rows keep the source Indent, while other rows use their KousyuNbr as the
                ' indent.
                If row("KousyuNbr") = DocumentPrintDefinition.KousyuLevelNumber.Level9 Then
                    dr("Indent") = row("Indent")
                Else
                    If blankFlg Then
                        Continue For
                    End If
                    dr("Indent") = row("KousyuNbr")
                End If
                dr("Himoku1") = row("Himoku1")
                Dim ps1 As Char()
                ' 頭金区分が　1:頭金 の場合は　前年度　の値を文字分割して表示する
                If _workExpensesBasic(kbn).FirstOrChange = 1 Then
                    ps1 = row("Kingaku2").ToString().PadLeft(12).ToCharArray()
                Else
                    ' When FirstOrChange is not 1, the FirstOrChangeComboBoxEx choice decides the
                    ' column: KoujiKbn.first reads Kingaku1 and anything else reads Kingaku2.
                    If Me.FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.first Then
                        ps1 = row("Kingaku1").ToString().PadLeft(12).ToCharArray()
                    Else
                        ps1 = row("Kingaku2").ToString().PadLeft(12).ToCharArray()
                    End If
                End If
                ' The amount is left-padded with spaces to 12 characters, and each character fills
                ' one of Kingaku1 to Kingaku12. For example, "1234567" gives five blank cells,
                ' then '1' in Kingaku6 through '7' in Kingaku12. A value longer than 12 characters
                ' keeps only its first 12.
                dr("Kingaku1") = ps1(0)
                dr("Kingaku2") = ps1(1)
                dr("Kingaku3") = ps1(2)
                dr("Kingaku4") = ps1(3)
                dr("Kingaku5") = ps1(4)
                dr("Kingaku6") = ps1(5)
                dr("Kingaku7") = ps1(6)
                dr("Kingaku8") = ps1(7)
                dr("Kingaku9") = ps1(8)
                dr("Kingaku10") = ps1(9)
                dr("Kingaku11") = ps1(10)
                dr("Kingaku12") = ps1(11)
                ' A rate is computed for every non-Level9 row and for the Level9 row whose Himoku1
                ' is the literal 直接工事費. Any other Level9 row gets a blank rate and sets blankFlg.
                If row("KousyuNbr") <> DocumentPrintDefinition.KousyuLevelNumber.Level9 Or (row("KousyuNbr") = DocumentPrintDefinition.KousyuLevelNumber.Level9 And row("Himoku1") = "直接工事費") Then
                    Dim rate As String = String.Empty
                    Dim ps As String = String.Empty

                    ' 頭金区分が　1:頭金 の場合は　前年度　の値を文字分割して表示する
                    If _workExpensesBasic(kbn).FirstOrChange = 1 Then
                        ' The rate reads the same column as the split above. In this case ps keeps
                        ' the raw text, while the other branches assign the padded character
                        ' array, which becomes a space-padded string.
                        ps = row("Kingaku2").ToString()
                    Else
                        If Me.FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.first Then
                            ps = row("Kingaku1").ToString().PadLeft(12).ToCharArray()
                        Else
                            ps = row("Kingaku2").ToString().PadLeft(12).ToCharArray()
                        End If
                    End If

                    Dim psKingaku As Decimal = 0
                    ' Blank or all-space amounts count as zero.
                    If Not ps.ToString().Trim().Equals(String.Empty) Then
                        psKingaku = CDec(ps)
                    End If

                    ' The rate is the amount as a percentage of _workAllChokuT2(kbn), passed
                    ' through OriginalFunctions.RO with R3_ROUND_OFF_AFTER_DECIMAL, formatted with
                    ' two decimals and made full-width. For example, 250000 against 1000000 gives
                    ' 25, which becomes "25.00" in full-width characters.
                    rate = StrConv(CDbl(OriginalFunctions.RO(psKingaku / _workAllChokuT2(kbn) * 100, MidpointRoundingSettings.R3_ROUND_OFF_AFTER_DECIMAL)).ToString("##0.00"), VbStrConv.Wide, 0) '「直」のみ

                    dr("Rate") = "'" + rate.ToString()
                Else
                    dr("Rate") = ""
                    blankFlg = True
                End If

                ' Every row not skipped by blankFlg is added, including Level9 rows with a blank
                ' rate.
                tbl.Rows.Add(dr)
            Next

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub

#End Region


End Class
End Namespace
