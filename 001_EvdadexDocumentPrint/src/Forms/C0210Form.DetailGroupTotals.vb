' Builds a display copy of the detail rows in which rated amounts roll up into their group header
' rows. CalcDetail keeps only rows whose DISPFLG is '1', reads column 1 as a row level and column
' 3 as an amount, and picks which levels are headers and which are children from the combo box
' index and _HimokuAri. Each child amount is multiplied by _TankaRitu, rounded with
' _HasuAdjustment, and written back. Each group sum goes to its header row, to the caller's
' wkChoku and to a grand total.
Option Strict Off
Option Explicit On

Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Tortalix.Standard.Controls
Imports Evdadex.Operation
Imports Evdadex.Common
Imports Tortalix.Standard.Data

Namespace Forms
Partial Public Class C0210Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "メンバー変数"

#End Region

#Region "数量集計計算"
    ''' <summary>
    ''' wkChoku is ByRef and is only added to, never reset here, so the caller gets its starting
    ''' value plus every group total counted in this call. Level-2 subtotals in index 1 are not
    ''' added to it.
    ''' </summary>
    Private Function CalcDetail(ByRef wkChoku As Decimal) As DataTable
        ' ToTable copies the filtered rows into a new table, so the amounts and totals written
        ' below change only the returned table and leave _DetailData as it was. Rows hidden by the
        ' filter are not counted and do not end a group.
        Dim dView As New DataView(_DetailData)
        dView.RowFilter = "DISPFLG = '1'"
        Dim dt As DataTable = dView.ToTable()
        Dim headerIndex As Integer
        Dim kihonkei As Decimal
        Dim grandTotal As Decimal
        Dim groupTotal As Decimal

        grandTotal = 0
        groupTotal = 0

        Try
            For idx As Integer = 0 To dt.Rows.Count - 1
                ' The index picks which levels act as headers and children. With _HimokuAri set,
                ' all three indexes do the same thing: level-0 headers sum their level-1 rows.
                Select Case KosyuSuComboBoxEx.SelectedIndex
                    Case 0
                        If _HimokuAri Then
                            ' Option Strict Off lets these Object cells be compared with integers
                            ' and multiplied by decimals through late binding. For example, with
                            ' _TankaRitu 1.1 and rows at levels 0,1,1,0,1 holding -,100,200,-,50,
                            ' rows 1 and 2 become 110 and 220 and row 0 gets 330. Row 4 becomes 55
                            ' and row 3 gets 55.
                            If dt.Rows(idx).Item(1) = 0 Then
                                ' headerIndex keeps the header row while the inner loop moves on,
                                ' and groupTotal restarts at zero for each header.
                                headerIndex = idx
                                groupTotal = 0
                                ' Only the unbroken run of level-1 rows right after the header are
                                ' children. The first row at any other level, including a deeper
                                ' one, ends the group, so such rows are neither rated nor summed.
                                For cntBase As Integer = idx + 1 To dt.Rows.Count - 1
                                    If dt.Rows(cntBase).Item(1) = 1 Then
                                        ' A WorkKubun of 3 selects RO and any other value selects
                                        ' TC. Both receive the rated amount and _HasuAdjustment.
                                        If _Header.WorkKubun = 3 Then
                                            kihonkei = OriginalFunctions.RO(dt.Rows(cntBase).Item(3) * _TankaRitu, _HasuAdjustment)
                                        Else
                                            kihonkei = OriginalFunctions.TC(dt.Rows(cntBase).Item(3) * _TankaRitu, _HasuAdjustment)
                                        End If
                                        dt.Rows(cntBase).Item(3) = kihonkei
                                        groupTotal += kihonkei
                                    Else
                                        Exit For
                                    End If
                                Next
                                dt.Rows(headerIndex).Item(3) = groupTotal
                                wkChoku += groupTotal
                                grandTotal += groupTotal
                            Else
                            End If
                        Else
                            ' Without _HimokuAri, level 1 becomes the header and its consecutive
                            ' level-2 rows become the children.
                            If dt.Rows(idx).Item(1) = 1 Then
                                headerIndex = idx
                                groupTotal = 0
                                For cntBase As Integer = idx + 1 To dt.Rows.Count - 1
                                    If dt.Rows(cntBase).Item(1) = 2 Then
                                        If _Header.WorkKubun = 3 Then
                                            kihonkei = OriginalFunctions.RO(dt.Rows(cntBase).Item(3) * _TankaRitu, _HasuAdjustment)
                                        Else
                                            kihonkei = OriginalFunctions.TC(dt.Rows(cntBase).Item(3) * _TankaRitu, _HasuAdjustment)
                                        End If
                                        dt.Rows(cntBase).Item(3) = kihonkei
                                        groupTotal += kihonkei
                                    Else
                                        Exit For
                                    End If
                                Next
                                dt.Rows(headerIndex).Item(3) = groupTotal
                                wkChoku += groupTotal
                                grandTotal += groupTotal
                            Else
                            End If
                        End If
                    Case 1
                        If _HimokuAri Then
                            If dt.Rows(idx).Item(1) = 0 Then
                                headerIndex = idx
                                groupTotal = 0
                                For cntBase As Integer = idx + 1 To dt.Rows.Count - 1
                                    If dt.Rows(cntBase).Item(1) = 1 Then
                                        If _Header.WorkKubun = 3 Then
                                            kihonkei = OriginalFunctions.RO(dt.Rows(cntBase).Item(3) * _TankaRitu, _HasuAdjustment)
                                        Else
                                            kihonkei = OriginalFunctions.TC(dt.Rows(cntBase).Item(3) * _TankaRitu, _HasuAdjustment)
                                        End If
                                        dt.Rows(cntBase).Item(3) = kihonkei
                                        groupTotal += kihonkei
                                    Else
                                        Exit For
                                    End If
                                Next
                                dt.Rows(headerIndex).Item(3) = groupTotal
                                wkChoku += groupTotal
                                grandTotal += groupTotal
                            Else
                            End If
                        Else
                            ' Here level-1 headers take their level-3 rows and pass over rows at
                            ' any level other than 1 instead of stopping, so only the next level-1
                            ' row closes the group. The level-3 rows are rated here, before the
                            ' outer loop reaches the level-2 rows between them.
                            If dt.Rows(idx).Item(1) = 1 Then
                                headerIndex = idx
                                groupTotal = 0
                                For cntBase As Integer = idx + 1 To dt.Rows.Count - 1
                                    If dt.Rows(cntBase).Item(1) = 3 Then
                                        If _Header.WorkKubun = 3 Then
                                            kihonkei = OriginalFunctions.RO(dt.Rows(cntBase).Item(3) * _TankaRitu, _HasuAdjustment)
                                        Else
                                            kihonkei = OriginalFunctions.TC(dt.Rows(cntBase).Item(3) * _TankaRitu, _HasuAdjustment)
                                        End If
                                        dt.Rows(cntBase).Item(3) = kihonkei
                                        groupTotal += kihonkei
                                    ElseIf dt.Rows(cntBase).Item(1) = 1 Then
                                        Exit For
                                    End If
                                Next
                                dt.Rows(headerIndex).Item(3) = groupTotal
                                wkChoku += groupTotal
                                grandTotal += groupTotal
                            ElseIf dt.Rows(idx).Item(1) = 2 Then
                                headerIndex = idx
                                groupTotal = 0
                                For cntBase As Integer = idx + 1 To dt.Rows.Count - 1
                                    If dt.Rows(cntBase).Item(1) = 3 Then
                                        ' No rate is applied again, because this value was already
                                        ' rated and written back when the level-1 header above
                                        ' this row was processed earlier in the outer loop.
                                        kihonkei = dt.Rows(cntBase).Item(3)
                                        groupTotal += kihonkei
                                    Else
                                        Exit For
                                    End If
                                Next
                                ' Level-2 subtotals sum the level-3 rows as the level-1 pass rated
                                ' them, and are not added to wkChoku or grandTotal, because those
                                ' rows were already counted in the enclosing level-1 total.
                                dt.Rows(headerIndex).Item(3) = groupTotal
                            Else
                            End If
                        End If
                    Case 2
                        If _HimokuAri Then
                            If dt.Rows(idx).Item(1) = 0 Then
                                headerIndex = idx
                                groupTotal = 0
                                For cntBase As Integer = idx + 1 To dt.Rows.Count - 1
                                    If dt.Rows(cntBase).Item(1) = 1 Then
                                        If _Header.WorkKubun = 3 Then
                                            kihonkei = OriginalFunctions.RO(dt.Rows(cntBase).Item(3) * _TankaRitu, _HasuAdjustment)
                                        Else
                                            kihonkei = OriginalFunctions.TC(dt.Rows(cntBase).Item(3) * _TankaRitu, _HasuAdjustment)
                                        End If
                                        dt.Rows(cntBase).Item(3) = kihonkei
                                        groupTotal += kihonkei
                                    Else
                                        Exit For
                                    End If
                                Next
                                dt.Rows(headerIndex).Item(3) = groupTotal
                                wkChoku += groupTotal
                                grandTotal += groupTotal
                            Else
                            End If
                        Else
                            If dt.Rows(idx).Item(1) = 1 Then
                                headerIndex = idx
                                groupTotal = 0
                                ' This scan starts at idx, so the header row itself is rated and
                                ' counted along with every level-1 row that directly follows it.
                                ' No row receives a group total in this branch.
                                For cntBase As Integer = idx To dt.Rows.Count - 1
                                    If dt.Rows(cntBase).Item(1) = 1 Then
                                        If _Header.WorkKubun = 3 Then
                                            kihonkei = OriginalFunctions.RO(dt.Rows(cntBase).Item(3) * _TankaRitu, _HasuAdjustment)
                                        Else
                                            kihonkei = OriginalFunctions.TC(dt.Rows(cntBase).Item(3) * _TankaRitu, _HasuAdjustment)
                                        End If
                                        dt.Rows(cntBase).Item(3) = kihonkei
                                        groupTotal += kihonkei
                                    Else
                                        Exit For
                                    End If
                                Next
                                wkChoku += groupTotal
                                grandTotal += groupTotal
                                ' This Exit For sits outside the inner loop, so it leaves the
                                ' outer idx loop. Only the first run of level-1 rows is processed,
                                ' and later rows keep their unrated amounts.
                                Exit For
                            Else
                            End If
                        End If
                End Select
            Next
            ' When row 0 is a level-0 header, its own group total is replaced by the sum of all
            ' groups counted above. In the example, 330 becomes 385. If the filter leaves no rows,
            ' reading row 0 raises an exception that the Catch logs and passes on.
            If dt.Rows(0).Item(1) = 0 Then
                dt.Rows(0).Item(3) = grandTotal
            End If
        Catch ex As Exception
            ' Any failure is logged and then rethrown, so the caller gets no partial table.
            Logger.WriteError(ex)
            Throw ex
        End Try

        Return dt
    End Function

#End Region


End Class
End Namespace
