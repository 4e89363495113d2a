' Recomputes the work-type breakdown of the displayed detail lines, writes Excel reports and reads
' a tax rate for the form. CalcDetail2 and WorkTypeCalculation both copy the _DetailData rows
' whose DISPFLG is '1' into a new table. They then scan that table so that each parent row
' collects the run of following rows one level deeper; column 1 holds the level and column 3 the
' amount. Which levels pair up depends on KosyuSuComboBoxEx.SelectedIndex and _HimokuAri.
' CalcDetail2 scales the children by _TankaRitu and returns the table, while WorkTypeCalculation
' only sums, formats amounts as text, renumbers the rows and binds the result to
' UtiwakeDataGridViewEx.
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.Common.Entities
Imports Evdadex.Operation

Namespace Forms

    Partial Public Class C0210Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

        ''' <summary>
        ''' Returns a scaled copy of the displayed lines. Each child amount is multiplied by
        ''' _TankaRitu and passed with _HasuAdjustment to RO when _Header.WorkKubun is 3, or to TC
        ''' otherwise, and each parent receives the sum of those results. wkChoku is not reset:
        ''' every total added to kotaiPriKei is also added to it, so on return it holds its entry
        ''' value plus the grand total. Exceptions are logged and rethrown.
        ''' </summary>
        Private Function CalcDetail2(ByRef wkChoku As Decimal) As DataTable

            Dim vDetail As DataView
            vDetail = New DataView(_DetailData)
            ' Only rows flagged for display take part. ToTable copies them, so the writes below
            ' change the returned table and not _DetailData.
            vDetail.RowFilter = "DISPFLG = '1'"
            Dim dt_Img As DataTable
            dt_Img = vDetail.ToTable()

            ' oyaRowIndex marks the parent while its children are scanned, kojiKei totals one
            ' group, and kotaiPriKei totals all groups that count toward the result.
            Dim oyaRowIndex As Integer
            Dim kotaiPriKei As Decimal
            Dim kojiKei As Decimal
            kotaiPriKei = 0
            kojiKei = 0

            Try

                ' Each row is tested as a possible parent; the combo box index and _HimokuAri
                ' decide which level is the parent and which level its children must have.
                For i As Integer = 0 To dt_Img.Rows.Count - 1
                    Select Case KosyuSuComboBoxEx.SelectedIndex
                        Case 0  '0:工事一式

                            If _HimokuAri = True Then '見積書に項目の記載がある場合

                                ' A level-0 row opens a group whose children are the consecutive
                                ' level-1 rows right after it.
                                If dt_Img.Rows(i).Item(1) = 0 Then
                                    oyaRowIndex = i
                                    kojiKei = 0

                                    Dim tangen As Decimal
                                    ' The scan stops at the first row of any other level, so a
                                    ' level-0 row followed directly by a non-1 row gets a total of
                                    ' 0.
                                    For j As Integer = i + 1 To dt_Img.Rows.Count - 1

                                        If dt_Img.Rows(j).Item(1) = 1 Then
                                            ' CDbl converts WorkKubun before the comparison; if it
                                            ' holds text that does not convert, the exception
                                            ' reaches the Catch below.
                                            If CDbl(_Header.WorkKubun) = 3 Then
                                                ' RO rounds to _HasuAdjustment as the other
                                                ' branches do; with a rate of 0.9 and
                                                ' _HasuAdjustment 1, 2,345 becomes 2111.
                                                tangen = OriginalFunctions.RO(dt_Img.Rows(j).Item(3) * _TankaRitu, _HasuAdjustment)
                                            Else
                                                tangen = OriginalFunctions.TC(dt_Img.Rows(j).Item(3) * _TankaRitu, _HasuAdjustment)
                                            End If
                                            ' The child's own amount is replaced by its scaled
                                            ' value, so the parent total is a sum of
                                            ' already-scaled children rather than a scaled sum.
                                            dt_Img.Rows(j).Item(3) = tangen
                                            kojiKei += tangen
                                        Else
                                            Exit For
                                        End If
                                    Next

                                    ' Example: children of 1,000 and 2,345 at a rate of 0.9 with
                                    ' WorkKubun 3 become 900 and 2111, so this parent gets 3011.
                                    dt_Img.Rows(oyaRowIndex).Item(3) = kojiKei
                                    wkChoku += kojiKei
                                    kotaiPriKei += kojiKei

                                End If

                            Else

                                ' Without 項目 the groups start one level lower: a level-1 row
                                ' collects the consecutive level-2 rows after it.
                                If dt_Img.Rows(i).Item(1) = 1 Then
                                    oyaRowIndex = i
                                    kojiKei = 0
                                    Dim tangen As Decimal
                                    For j As Integer = i + 1 To dt_Img.Rows.Count - 1
                                        If dt_Img.Rows(j).Item(1) = 2 Then
                                            If CDbl(_Header.WorkKubun) = 3 Then
                                                tangen = OriginalFunctions.RO(dt_Img.Rows(j).Item(3) * _TankaRitu, _HasuAdjustment)
                                            Else
                                                tangen = OriginalFunctions.TC(dt_Img.Rows(j).Item(3) * _TankaRitu, _HasuAdjustment)
                                            End If
                                            dt_Img.Rows(j).Item(3) = tangen
                                            kojiKei += tangen
                                        Else
                                            Exit For
                                        End If
                                    Next

                                    dt_Img.Rows(oyaRowIndex).Item(3) = kojiKei
                                    wkChoku += kojiKei
                                    kotaiPriKei += kojiKei
                                Else
                                End If

                            End If

                        ' With _HimokuAri, index 1 pairs level 0 with level 1 exactly as index 0
                        ' does; only the branch without it differs.
                        Case 1  '1:大工事一式施工計

                            If _HimokuAri = True Then

                                If dt_Img.Rows(i).Item(1) = 0 Then
                                    oyaRowIndex = i
                                    kojiKei = 0
                                    Dim tangen As Decimal
                                    For j As Integer = i + 1 To dt_Img.Rows.Count - 1
                                        If dt_Img.Rows(j).Item(1) = 1 Then
                                            If CDbl(_Header.WorkKubun) = 3 Then
                                                tangen = OriginalFunctions.RO(dt_Img.Rows(j).Item(3) * _TankaRitu, _HasuAdjustment)
                                            Else
                                                tangen = OriginalFunctions.TC(dt_Img.Rows(j).Item(3) * _TankaRitu, _HasuAdjustment)
                                            End If
                                            dt_Img.Rows(j).Item(3) = tangen
                                            kojiKei += tangen
                                        Else
                                            Exit For
                                        End If
                                    Next

                                    dt_Img.Rows(oyaRowIndex).Item(3) = kojiKei
                                    wkChoku += kojiKei
                                    kotaiPriKei += kojiKei

                                End If

                            Else

                                ' A level-1 row collects every level-3 row up to the next level-1
                                ' row, so its total spans all of its level-2 subgroups. Example:
                                ' levels 1, 2, 3, 2, 3, 1 with scaled amounts 100 and 50 on the
                                ' level-3 rows give the first level-1 row 150.
                                If dt_Img.Rows(i).Item(1) = 1 Then
                                    oyaRowIndex = i
                                    kojiKei = 0
                                    Dim tangen As Decimal
                                    For j As Integer = i + 1 To dt_Img.Rows.Count - 1
                                        If dt_Img.Rows(j).Item(1) = 3 Then
                                            If CDbl(_Header.WorkKubun) = 3 Then
                                                tangen = OriginalFunctions.RO(dt_Img.Rows(j).Item(3) * _TankaRitu, _HasuAdjustment)
                                            Else
                                                tangen = OriginalFunctions.TC(dt_Img.Rows(j).Item(3) * _TankaRitu, _HasuAdjustment)
                                            End If
                                            dt_Img.Rows(j).Item(3) = tangen
                                            kojiKei += tangen
                                        Else
                                            ' Level-2 rows are passed over without ending the
                                            ' scan; only a new level-1 row stops it.
                                            If dt_Img.Rows(j).Item(1) = 1 Then
                                                Exit For
                                            End If
                                        End If
                                    Next
                                    dt_Img.Rows(oyaRowIndex).Item(3) = kojiKei
                                    wkChoku += kojiKei
                                    kotaiPriKei += kojiKei
                                ElseIf dt_Img.Rows(i).Item(1) = 2 Then
                                    ' A level-2 row totals only its own consecutive level-3 rows.
                                    ' That total is written to the row but not added to wkChoku or
                                    ' kotaiPriKei, because those level-3 rows were already counted
                                    ' under the enclosing level-1 row.
                                    oyaRowIndex = i
                                    kojiKei = 0
                                    Dim tangen As Decimal
                                    For j As Integer = i + 1 To dt_Img.Rows.Count - 1
                                        If dt_Img.Rows(j).Item(1) = 3 Then
                                            If CDbl(_Header.WorkKubun) = 3 Then
                                                tangen = OriginalFunctions.RO(dt_Img.Rows(j).Item(3) * _TankaRitu, _HasuAdjustment)
                                            Else
                                                tangen = OriginalFunctions.TC(dt_Img.Rows(j).Item(3) * _TankaRitu, _HasuAdjustment)
                                            End If
                                            dt_Img.Rows(j).Item(3) = tangen
                                            kojiKei += tangen
                                        Else
                                            Exit For
                                        End If
                                    Next
                                    dt_Img.Rows(oyaRowIndex).Item(3) = kojiKei
                                Else
                                End If

                            End If

                        ' With _HimokuAri, index 2 pairs level 0 with level 1 as index 0 does.
                        Case 2  '2:工区施工計
                            If _HimokuAri = True Then
                                If dt_Img.Rows(i).Item(1) = 0 Then
                                    oyaRowIndex = i
                                    kojiKei = 0
                                    Dim tangen As Decimal
                                    For j As Integer = i + 1 To dt_Img.Rows.Count - 1
                                        If dt_Img.Rows(j).Item(1) = 1 Then
                                            If CDbl(_Header.WorkKubun) = 3 Then
                                                tangen = OriginalFunctions.RO(dt_Img.Rows(j).Item(3) * _TankaRitu, _HasuAdjustment)
                                            Else
                                                tangen = OriginalFunctions.TC(dt_Img.Rows(j).Item(3) * _TankaRitu, _HasuAdjustment)
                                            End If
                                            dt_Img.Rows(j).Item(3) = tangen
                                            kojiKei += tangen
                                        Else
                                            Exit For
                                        End If
                                    Next

                                    dt_Img.Rows(oyaRowIndex).Item(3) = kojiKei
                                    wkChoku += kojiKei
                                    kotaiPriKei += kojiKei

                                End If

                            Else

                                ' Without 項目 the level-1 rows are themselves the lines, so there
                                ' is no parent row to receive a group total.
                                If dt_Img.Rows(i).Item(1) = 1 Then
                                    oyaRowIndex = i
                                    kojiKei = 0
                                    Dim tangen As Decimal
                                    ' The scan starts at i, so the first level-1 row is scaled as
                                    ' well, and it covers only the consecutive level-1 rows from
                                    ' there.
                                    For j As Integer = i To dt_Img.Rows.Count - 1
                                        If dt_Img.Rows(j).Item(1) = 1 Then
                                            If CDbl(_Header.WorkKubun) = 3 Then
                                                tangen = OriginalFunctions.RO(dt_Img.Rows(j).Item(3) * _TankaRitu, _HasuAdjustment)
                                            Else
                                                tangen = OriginalFunctions.TC(dt_Img.Rows(j).Item(3) * _TankaRitu, _HasuAdjustment)
                                            End If
                                            dt_Img.Rows(j).Item(3) = tangen
                                            kojiKei += tangen
                                        Else
                                            Exit For
                                        End If
                                    Next
                                    ' No row receives this total; it goes only into wkChoku and
                                    ' kotaiPriKei.
                                    wkChoku += kojiKei
                                    kotaiPriKei += kojiKei

                                    ' This Exit For ends the outer row loop after the first run,
                                    ' so later rows keep their amounts and add nothing to the
                                    ' totals.
                                    Exit For
                                End If

                            End If

                    End Select

                Next

                ' Row 0, when it is level 0, is overwritten with the overall total even if it
                ' already received its own group total; an empty table has no row 0 to total.
                If dt_Img.Rows.Count > 0 AndAlso dt_Img.Rows(0).Item(1) = 0 Then
                    dt_Img.Rows(0).Item(3) = kotaiPriKei
                End If

            Catch ex As Exception
                ' After logging, the exception goes to the caller and no table is returned.
                Logger.WriteError(ex)
                Throw ex
            End Try

            Return dt_Img
        End Function

        ''' <summary>
        ''' Recomputes the displayed totals without scaling and shows them. Summed amounts are
        ''' grouped by level, and every summed child and parent amount is written back as text in
        ''' "#,##0" form. The rows are then renumbered, and column 6 is set to "0" unless it equals
        ''' UpdType. The result replaces the data in UtiwakeDataGridViewEx, and the grand total goes
        ''' to TyokuAllTextBoxEx.
        ''' </summary>
        Private Sub WorkTypeCalculation(ByVal UpdType As Integer)

            Dim vDetail As DataView
            vDetail = New DataView(_DetailData)
            vDetail.RowFilter = "DISPFLG = '1'"
            Dim dt_Img As DataTable
            dt_Img = vDetail.ToTable()

            Dim oyaRowIndex As Integer
            Dim no As Integer = 0
            Dim kotaiPriKei As Decimal = 0
            Dim kojiKei As Decimal = 0
            Dim kpkKei As Decimal = 0

            Try

                For i As Integer = 0 To dt_Img.Rows.Count - 1
                    Dim wk As Decimal
                    Select Case KosyuSuComboBoxEx.SelectedIndex
                        Case 0  '0:工事一式

                            If _HimokuAri = True Then '見積書に項目の記載がある場合

                                If dt_Img.Rows(i).Item(1) = 0 Then  '項目の場合
                                    oyaRowIndex = i
                                    kojiKei = 0
                                    For j As Integer = i + 1 To dt_Img.Rows.Count - 1
                                        If dt_Img.Rows(j).Item(1) = 1 Then   'ｸﾞﾙｰﾌﾟの場合
                                            wk = dt_Img.Rows(j).Item(3)
                                            kojiKei += wk
                                            ' Column 3 now holds formatted text while the exact
                                            ' Decimal stays in kojiKei; for example, 1234.6 is
                                            ' shown as 1,235 but 1234.6 is added to the total.
                                            dt_Img.Rows(j).Item(3) = wk.ToString("#,##0")
                                        Else
                                            Exit For
                                        End If
                                    Next
                                    ' The parent shows the unrounded sum formatted once, which can
                                    ' differ from the sum of the rounded child texts shown above
                                    ' it.
                                    dt_Img.Rows(oyaRowIndex).Item(3) = kojiKei.ToString("#,##0")
                                    kpkKei += kojiKei
                                    kotaiPriKei += kojiKei
                                End If

                            Else    '見積書に項目の記載がない場合

                                If dt_Img.Rows(i).Item(1) = 1 Then  'ｸﾞﾙｰﾌﾟの場合
                                    oyaRowIndex = i
                                    kojiKei = 0
                                    For j As Integer = i + 1 To dt_Img.Rows.Count - 1
                                        If dt_Img.Rows(j).Item(1) = 2 Then   '大項目の場合
                                            wk = dt_Img.Rows(j).Item(3)
                                            kojiKei += wk
                                            dt_Img.Rows(j).Item(3) = wk.ToString("#,##0")
                                        Else
                                            Exit For
                                        End If
                                    Next
                                    dt_Img.Rows(oyaRowIndex).Item(3) = kojiKei.ToString("#,##0")
                                    kpkKei += kojiKei
                                    kotaiPriKei += kojiKei
                                End If

                            End If

                        Case 1  '1:大工事一式施工計
                            ' Unlike CalcDetail2, index 1 here ignores _HimokuAri. A level-1 row
                            ' collects the level-3 rows up to the next level-1 row, passing over
                            ' any level-2 rows.
                            If dt_Img.Rows(i).Item(1) = 1 Then
                                oyaRowIndex = i
                                kojiKei = 0
                                For j As Integer = i + 1 To dt_Img.Rows.Count - 1
                                    If dt_Img.Rows(j).Item(1) = 3 Then
                                        wk = dt_Img.Rows(j).Item(3)
                                        kojiKei += wk
                                        dt_Img.Rows(j).Item(3) = wk.ToString("#,##0")
                                    Else
                                        If dt_Img.Rows(j).Item(1) = 1 Then
                                            Exit For
                                        End If
                                    End If
                                Next
                                dt_Img.Rows(oyaRowIndex).Item(3) = kojiKei.ToString("#,##0")
                                kpkKei += kojiKei
                                kotaiPriKei += kojiKei
                            ElseIf dt_Img.Rows(i).Item(1) = 2 Then
                                ' A level-2 row shows the total of its own level-3 rows, but that
                                ' total is not added to the grand total, because the level-1 pass
                                ' already counted those rows.
                                oyaRowIndex = i
                                kojiKei = 0
                                For j As Integer = i + 1 To dt_Img.Rows.Count - 1
                                    If dt_Img.Rows(j).Item(1) = 3 Then
                                        wk = dt_Img.Rows(j).Item(3)
                                        kojiKei += wk
                                        dt_Img.Rows(j).Item(3) = wk.ToString("#,##0")
                                    Else
                                        Exit For
                                    End If
                                Next
                                dt_Img.Rows(oyaRowIndex).Item(3) = kojiKei.ToString("#,##0")
                            End If

                        Case 2  '2:工区施工計
                            ' Without 項目 the level-1 rows are the lines themselves, as CalcDetail takes them.
                            If Not _HimokuAri AndAlso dt_Img.Rows(i).Item(1) = 1 Then
                                ' Each such row adds its own amount to the grand total, and
                                ' nothing ends the loop early, so every level-1 row counts here,
                                ' unlike in CalcDetail2.
                                wk = dt_Img.Rows(i).Item(3)
                                kotaiPriKei += wk
                                dt_Img.Rows(i).Item(3) = wk.ToString("#,##0")
                            ElseIf _HimokuAri AndAlso dt_Img.Rows(i).Item(1) = 0 Then
                                ' With 項目, the level-1 children are summed and formatted, but this
                                ' level-0 row is not given its group total. Only row 0, when it is
                                ' level 0, receives the grand total after the loop.
                                oyaRowIndex = i
                                kojiKei = 0
                                For j As Integer = i + 1 To dt_Img.Rows.Count - 1
                                    If dt_Img.Rows(j).Item(1) = 1 Then
                                        wk = dt_Img.Rows(j).Item(3)
                                        kojiKei += wk
                                        dt_Img.Rows(j).Item(3) = wk.ToString("#,##0")
                                    Else
                                        Exit For
                                    End If
                                Next
                                kpkKei += kojiKei
                                kotaiPriKei += kojiKei
                            End If

                    End Select

                    '行番号の採番
                    no += 1
                    ' Column 0 is renumbered 1, 2, 3 and so on in table order, counting every
                    ' displayed row whatever its level.
                    dt_Img.Rows(i).Item(0) = no

                    ' Column 6 keeps its value only when it equals UpdType; otherwise it is set to
                    ' "0". For example, with UpdType 2 a row holding 1 becomes "0" and a row
                    ' holding 2 keeps 2.
                    If Not dt_Img.Rows(i).Item(6) = UpdType Then
                        dt_Img.Rows(i).Item(6) = "0"
                    End If

                Next

                ' Row 0, when it is level 0, is overwritten with the grand total, replacing any
                ' group total it already shows.
                If dt_Img.Rows.Count > 0 AndAlso dt_Img.Rows(0).Item(1) = 0 Then
                    dt_Img.Rows(0).Item(3) = kotaiPriKei.ToString("#,##0")
                End If

                If Not dt_Img Is Nothing Then
                    ' Clearing DataSource first makes the grid drop its old binding before the new
                    ' copy is bound.
                    UtiwakeDataGridViewEx.DataSource = Nothing
                    UtiwakeDataGridViewEx.DataSource = dt_Img
                End If

                ' This is the same grand total that row 0 shows when row 0 is level 0.
                TyokuAllTextBoxEx.Text = kotaiPriKei.ToString("#,##0")

            Catch ex As Exception
                ' If the failure happens inside the row loop, the grid and the text box keep their
                ' previous contents.
                Logger.WriteError(ex)
                Throw ex
            End Try


        End Sub

        ''' <summary>
        ''' Inside MakeExcelReport this constant is hidden by the parameter of the same name, so
        ''' only the value passed in is used there.
        ''' </summary>
        Private Const MultiOutput As Boolean = False
        ''' <summary>
        ''' Name of the template sheet from which MakeExcelReport reads the report settings.
        ''' </summary>
        Private Const ConfigSheetName As String = "Config"

        ''' <summary>
        ''' エクセルでレポートを出力
        ''' </summary>
        Private Sub MakeExcelReport(ByVal reportData As DataSet, ByVal templateFileName As String, _
                                            ByVal outputFileName As String, ByVal MultiOutput As Boolean, Optional ByVal dList As ArrayList = Nothing)

            ' The settings are read before the Try, so a failure in ReadConfig reaches the caller
            ' without being logged here.
            Dim report As OutputReport = New OutputReport

            ' レポートの設定を読み込む
            report.ReadConfig(templateFileName, ConfigSheetName)

            ' 処理実行
            Try
                ' reportData fills the template and the result is written to outputFileName; dList
                ' and the MultiOutput flag are passed through unchanged.
                report.MultiExecuteWrite(reportData, outputFileName, templateFileName, dList, MultiOutput)

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

        End Sub

        ''' <summary>
        ''' Returns the tax rate stored as an integer in the code master under the code id set
        ''' below. Any failure is logged and yields 0, including text that Integer.Parse rejects,
        ''' such as a decimal value like 8.5.
        ''' </summary>
        Friend Function GetTaxRate() As Integer
            ' The return value is set to 0 first so that the Catch path, which assigns nothing,
            ' returns 0.
            GetTaxRate = 0
            Try
                Dim codeEntity As CodeDataEntity

                codeEntity = New CodeDataEntity()
                codeEntity.CodeId = "ZZA01014"

                GetTaxRate = Integer.Parse(GetCodeMasterDataToCode(codeEntity))
            Catch ex As Exception
                '取得出来ない場合は[0]を設定する。
                Logger.WriteError(ex)
            End Try
        End Function

    End Class


End Namespace
