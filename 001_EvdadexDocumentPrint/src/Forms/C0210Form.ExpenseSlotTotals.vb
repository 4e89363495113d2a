' Totals estimate detail rows into two parallel arrays of expense slots, _Expense and
' _saveExpense, which are fields of C0210Form. SumDisposalCost first names and zeroes the slots of
' the chosen group. It then walks DetailData once, adding each row's amount through
' OriginalFunctions helpers and sorting work 6 rows into breakdown fields by the characters of
' keihi_kbn. Afterwards the non-direct group folds slots 2 to 8 into CombinedSlot, a rounding pass
' may run on the other slots, and the direct group updates KosyuSuComboBoxEx. Row order in
' DetailData matters, because the slot a row feeds comes from the latest work 1 row before it.
Imports System.Environment
Imports Tortalix.Standard
Imports Tortalix.Standard.Logging
Imports Evdadex
Imports Evdadex.Common
Imports Evdadex.Common.CommonDefinition
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.Operation

Namespace Forms
Partial Public Class C0210Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    ''' <summary>
    ''' Totals the detail rows into _Expense and _saveExpense. KyotuKbn 0 fills the direct works
    ''' slot 0; any other value clears slots 1 to CombinedSlot, but amounts are added only for 0
    ''' and 1. For direct works it also sets KosyuSuComboBoxEx from the work numbers found.
    ''' </summary>
    Private Sub SumDisposalCost(ByVal DetailData As DataTable, ByVal ConstData As DataTable, ByVal KyotuKbn As Integer)
        Dim rowDetailData As DataRow = Nothing
        Dim KeihiNo As Integer = 0
        Dim kousyutbl0 As Integer = 0
        ' FlgKosyu stays 1 and is passed to every RO call in the work 6 breakdown below.
        Dim FlgKosyu As Integer = 1

        ' _TankaRitu is a form field. A zero is stored back as 1, so the later checks for
        ' _TankaRitu = 1 pass when it was zero, and the change persists after this call.
        If _TankaRitu = 0 Then
            _TankaRitu = 1
        End If
        Try
            ' Each call resets only the slots of its own group, so totals left in the other
            ' group's slots by an earlier call stay in both arrays.
            If KyotuKbn = 0 Then
                _Expense(0).KoshuName = "直接工事費"
                _saveExpense(0).KoshuName = "直接工事費"
                ' Direct works use slot 0 only; this call leaves slots 1 to CombinedSlot as they
                ' are.
                For i As Integer = 0 To 0
                    _Expense(i).TotalExpense = 0
                    _Expense(i).Standard = 0
                    _Expense(i).DisposalCost = 0
                    _Expense(i).CommonTemporaryEx = 0
                    _Expense(i).SiteManagementCostsEx = 0
                    _Expense(i).ExpensesEx = 0
                    _Expense(i).OnSiteCosts = 0
                    _Expense(i).PipeMaterialCost = 0
                    _Expense(i).EneralAdministrativeEx = 0
                    _Expense(i).FreeLoanMachine = 0
                    _Expense(i).SupplyCosts_General = 0
                    _Expense(i).SupplyCosts_Digits = 0
                    _Expense(i).SupplyCosts_PipeMateria = 0

                    _saveExpense(i).TotalExpense = 0
                    _saveExpense(i).Standard = 0
                    _saveExpense(i).DisposalCost = 0
                    _saveExpense(i).CommonTemporaryEx = 0
                    _saveExpense(i).SiteManagementCostsEx = 0
                    _saveExpense(i).ExpensesEx = 0
                    _saveExpense(i).OnSiteCosts = 0
                    _saveExpense(i).PipeMaterialCost = 0
                    _saveExpense(i).EneralAdministrativeEx = 0
                    _saveExpense(i).FreeLoanMachine = 0
                    _saveExpense(i).SupplyCosts_General = 0
                    _saveExpense(i).SupplyCosts_Digits = 0
                    _saveExpense(i).SupplyCosts_PipeMateria = 0
                Next
            Else
                ' These slot indexes match the KeihiNo values the row loop picks from meisyo, so a
                ' slot name added here needs a matching Case there.
                _Expense(1).KoshuName = "事業損失防止施設費"
                _Expense(2).KoshuName = "運搬費"
                _Expense(3).KoshuName = "準備費"
                _Expense(4).KoshuName = "技術管理費"
                _Expense(5).KoshuName = "役務費"
                _Expense(6).KoshuName = "安全費"
                _Expense(7).KoshuName = "営繕費"
                _Expense(8).KoshuName = "現場環境改善費"
                _Expense(9).KoshuName = "一括計上価格"
                ' CombinedSlot is the index of the slot that gathers slots 2 to 8.
                _Expense(CombinedSlot).KoshuName = "準備費～現場環境改善費"

                _saveExpense(1).KoshuName = "事業損失防止施設費"
                _saveExpense(2).KoshuName = "運搬費"
                _saveExpense(3).KoshuName = "準備費"
                _saveExpense(4).KoshuName = "技術管理費"
                _saveExpense(5).KoshuName = "役務費"
                _saveExpense(6).KoshuName = "安全費"
                _saveExpense(7).KoshuName = "営繕費"
                _saveExpense(8).KoshuName = "現場環境改善費"
                _saveExpense(9).KoshuName = "一括計上価格"
                _saveExpense(CombinedSlot).KoshuName = "準備費～現場環境改善費"

                ' The combined slot is cleared here too, before the totals below add
                ' into it.
                For i As Integer = 1 To CombinedSlot
                    _Expense(i).TotalExpense = 0
                    _Expense(i).Standard = 0
                    _Expense(i).DisposalCost = 0
                    _Expense(i).CommonTemporaryEx = 0
                    _Expense(i).SiteManagementCostsEx = 0
                    _Expense(i).ExpensesEx = 0
                    _Expense(i).OnSiteCosts = 0
                    _Expense(i).PipeMaterialCost = 0
                    _Expense(i).EneralAdministrativeEx = 0
                    _Expense(i).FreeLoanMachine = 0
                    _Expense(i).SupplyCosts_General = 0
                    _Expense(i).SupplyCosts_Digits = 0
                    _Expense(i).SupplyCosts_PipeMateria = 0

                    _saveExpense(i).TotalExpense = 0
                    _saveExpense(i).Standard = 0
                    _saveExpense(i).DisposalCost = 0
                    _saveExpense(i).CommonTemporaryEx = 0
                    _saveExpense(i).SiteManagementCostsEx = 0
                    _saveExpense(i).ExpensesEx = 0
                    _saveExpense(i).OnSiteCosts = 0
                    _saveExpense(i).PipeMaterialCost = 0
                    _saveExpense(i).EneralAdministrativeEx = 0
                    _saveExpense(i).FreeLoanMachine = 0
                    _saveExpense(i).SupplyCosts_General = 0
                    _saveExpense(i).SupplyCosts_Digits = 0
                    _saveExpense(i).SupplyCosts_PipeMateria = 0
                Next
            End If

            ' Defaults select work number 1 and combination "11". With HasuCheckBoxEx1 ticked and
            ' _TankaRitu 1, a land improvement estimate switches to "13" and work 3 for both
            ' groups. An ordinary estimate switches to "12" with work 2 for direct works, while
            ' the other group stays on work 1.
            Dim lngKosyuNo As Integer = 1 ' DirectWorksSeq
            Dim kousyutbl As Integer = 1
            Dim taiwaKumiawase As String = "11"
            If HasuCheckBoxEx1.Checked AndAlso _TankaRitu = 1 Then
                ' WorkKubun is compared as a string, so the enum is first turned into its decimal
                ' digits with ToString("D").
                If _initData.WorkKubun = CInt(EstimateDivisions.LandImprovement).ToString("D") Then
                    taiwaKumiawase = "13"
                    lngKosyuNo = 3
                    kousyutbl = 3
                ElseIf _initData.WorkKubun = CInt(EstimateDivisions.Ordinary).ToString("D") Then
                    taiwaKumiawase = "12"
                    lngKosyuNo = 2
                    kousyutbl = 1
                End If
            End If

            ' kousyutbl6 keeps the highest work number from 1 to 5 seen among direct-work rows and
            ' stays 0 when none is found. Together with kousyutbl0 it only feeds the combo box
            ' choice at the end.
            Dim kousyutbl6 As Integer = 0


            ' kousyu_nbr must convert to a number for CDbl and CInt, and keihi_kbn, syubetsu_nbr
            ' and suryo1 are converted implicitly to String and Double, so these columns need
            ' convertible values.
            For Each rowDetailData In DetailData.Rows
                Dim strKeihiKbn As String = rowDetailData("keihi_kbn")
                ' Only work 1 rows set KeihiNo. Later rows of other works reuse the last value,
                ' starting from 0, so a work 6 row lands in the slot of the work 1 row above it.
                If CDbl(rowDetailData("kousyu_nbr").ToString) = 1 Then
                    Dim KosyuSBT As String = String.Empty
                    If KyotuKbn = 0 Then
                        KosyuSBT = "直接工事費"
                        KeihiNo = 0
                        If kousyutbl6 < 1 Then
                            kousyutbl6 = 1
                        End If
                    Else
                        ' For the non-direct group the slot comes from meisyo: three spellings map
                        ' to slot 1 and two names to slot 9, and for example "運搬費" gives 2. A name
                        ' matching no Case leaves KeihiNo as it was for the previous row.
                        KosyuSBT = rowDetailData("meisyo").ToString

                        Select Case KosyuSBT
                            Case "事業損失防止費", "事業損失防止施設費", "事業損失施設防止費"
                                KeihiNo = 1
                            Case "運搬費"
                                KeihiNo = 2
                            Case "準備費"
                                KeihiNo = 3
                            Case "技術管理費"
                                KeihiNo = 4
                            Case "役務費"
                                KeihiNo = 5
                            Case "安全費"
                                KeihiNo = 6
                            Case "営繕費"
                                KeihiNo = 7
                            Case "現場環境改善費"
                                KeihiNo = 8
                            Case "一括計上価格", "業務委託料"
                                KeihiNo = 9
                        End Select
                    End If

                    ' A work 1 row adds its kingaku only when 1 is also the selected work number.
                    ' For direct works that number is lngKosyuNo, so an ordinary estimate with the
                    ' box ticked (lngKosyuNo 2) adds nothing here. For group 1 it is kousyutbl.
                    ' _Expense receives Function_TP and _saveExpense receives Function_MuP of the
                    ' same amount and combination.
                    If KyotuKbn = 0 AndAlso CInt(rowDetailData("kousyu_nbr")) = lngKosyuNo Then
                        _Expense(KeihiNo).TotalExpense += OriginalFunctions.Function_TP(taiwaKumiawase, rowDetailData("kingaku"))
                        _saveExpense(KeihiNo).TotalExpense += OriginalFunctions.Function_MuP(taiwaKumiawase, rowDetailData("kingaku"))
                    ElseIf KyotuKbn = 1 AndAlso CInt(rowDetailData("kousyu_nbr")) = kousyutbl Then
                        _Expense(KeihiNo).TotalExpense += OriginalFunctions.Function_TP(taiwaKumiawase, rowDetailData("kingaku"))
                        _saveExpense(KeihiNo).TotalExpense += OriginalFunctions.Function_MuP(taiwaKumiawase, rowDetailData("kingaku"))
                    End If
                Else
                    ' kousyutbl0 only records that some direct-work row has work 0, which shifts
                    ' the combo box mapping at the end.
                    If KyotuKbn = 0 AndAlso CInt(rowDetailData("kousyu_nbr")) = 0 Then
                        kousyutbl0 = 1 'undefine work
                    End If
                    ' Work numbers 2 to 5 raise kousyutbl6 to the largest seen, and work 6 or
                    ' higher is ignored. For example, rows with works 1, 4 and 3 leave it at 4.
                    If KyotuKbn = 0 AndAlso CInt(rowDetailData("kousyu_nbr")) > 1 AndAlso
                    CInt(rowDetailData("kousyu_nbr")) < 6 AndAlso kousyutbl6 < CInt(rowDetailData("kousyu_nbr")) Then
                        kousyutbl6 = CInt(rowDetailData("kousyu_nbr"))
                    End If
                    ' Rows of the selected work add to TotalExpense as above, into the slot
                    ' carried over from the last work 1 row.
                    If KyotuKbn = 0 AndAlso CInt(rowDetailData("kousyu_nbr")) = lngKosyuNo Then
                        _Expense(KeihiNo).TotalExpense += OriginalFunctions.Function_TP(taiwaKumiawase, rowDetailData("kingaku"))
                        _saveExpense(KeihiNo).TotalExpense += OriginalFunctions.Function_MuP(taiwaKumiawase, rowDetailData("kingaku"))
                    ElseIf KyotuKbn = 1 AndAlso CInt(rowDetailData("kousyu_nbr")) = kousyutbl Then
                        _Expense(KeihiNo).TotalExpense += OriginalFunctions.Function_TP(taiwaKumiawase, rowDetailData("kingaku"))
                        _saveExpense(KeihiNo).TotalExpense += OriginalFunctions.Function_MuP(taiwaKumiawase, rowDetailData("kingaku"))
                    Else
                        ' Work 6 rows are split by keihi_kbn: each of its first eight characters
                        ' is taken separately, and the first one picks the breakdown field. The
                        ' loop adds these amounts, rounded through RO with FlgKosyu, to _Expense
                        ' only, not to _saveExpense.
                        If CDbl(rowDetailData("kousyu_nbr").ToString) = 6 Then
                            Dim depth1 As String = Tortalix.Standard.CommonFunctions.Substring(strKeihiKbn, 0, 1)
                            Dim depth2 As String = Tortalix.Standard.CommonFunctions.Substring(strKeihiKbn, 1, 1)
                            Dim depth3 As String = Tortalix.Standard.CommonFunctions.Substring(strKeihiKbn, 2, 1)
                            Dim depth4 As String = Tortalix.Standard.CommonFunctions.Substring(strKeihiKbn, 3, 1)
                            Dim depth5 As String = Tortalix.Standard.CommonFunctions.Substring(strKeihiKbn, 4, 1)
                            Dim depth6 As String = Tortalix.Standard.CommonFunctions.Substring(strKeihiKbn, 5, 1)
                            Dim depth7 As String = Tortalix.Standard.CommonFunctions.Substring(strKeihiKbn, 6, 1)
                            Dim depth8 As String = Tortalix.Standard.CommonFunctions.Substring(strKeihiKbn, 7, 1)

                            ' A first character of 1 adds nothing in this Select and is handled
                            ' after it. The values 2, 3 and 5 each map to one field, while 4 and 6
                            ' go by the second character, and any pair not listed adds nothing.
                            Select Case depth1
                                Case "1"
                                Case "2"
                                    _Expense(KeihiNo).DisposalCost += OriginalFunctions.RO(rowDetailData("kingaku"), FlgKosyu)
                                Case "3"
                                    _Expense(KeihiNo).PipeMaterialCost += OriginalFunctions.RO(rowDetailData("kingaku"), FlgKosyu)
                                Case "4"
                                    Select Case depth2
                                        Case "1"
                                            _Expense(KeihiNo).CommonTemporaryEx += OriginalFunctions.RO(rowDetailData("kingaku"), FlgKosyu)
                                        Case "2"
                                            _Expense(KeihiNo).SiteManagementCostsEx += OriginalFunctions.RO(rowDetailData("kingaku"), FlgKosyu)
                                        Case "3"
                                            _Expense(KeihiNo).ExpensesEx += OriginalFunctions.RO(rowDetailData("kingaku"), FlgKosyu)
                                        Case "4"
                                    End Select
                                Case "5"
                                    _Expense(KeihiNo).FreeLoanMachine += OriginalFunctions.RO(rowDetailData("kingaku"), FlgKosyu)
                                Case "6"
                                    Select Case depth2
                                        Case "5"
                                            _Expense(KeihiNo).SupplyCosts_General += OriginalFunctions.RO(rowDetailData("kingaku"), FlgKosyu)
                                        Case "6"
                                            _Expense(KeihiNo).SupplyCosts_PipeMateria += OriginalFunctions.RO(rowDetailData("kingaku"), FlgKosyu)
                                    End Select
                                ' For a first character of 7 the three tests are independent, so
                                ' one row can add to several fields. For example, keihi_kbn
                                ' "70111101" meets all three and adds its amount once to
                                ' SupplyCosts_Digits and twice to EneralAdministrativeEx.
                                Case "7"
                                    If depth8 = "1" Then
                                        _Expense(KeihiNo).SupplyCosts_Digits += OriginalFunctions.RO(rowDetailData("kingaku"), FlgKosyu)
                                    End If
                                    If depth2 = "0" And depth5 = "1" And depth6 = "1" Then
                                        _Expense(KeihiNo).EneralAdministrativeEx += OriginalFunctions.RO(rowDetailData("kingaku"), FlgKosyu)
                                    End If
                                    If depth2 = "0" And depth3 = "1" And depth4 = "1" And depth5 = "1" And depth8 = "1" Then
                                        _Expense(KeihiNo).EneralAdministrativeEx += OriginalFunctions.RO(rowDetailData("kingaku"), FlgKosyu)
                                    End If

                            End Select
                            ' Rows whose first character is 1 and whose syubetsu_nbr starts with U
                            ' or T after trimming are looked up in ConstData by that code and by
                            ' the row's taiwa_kumiawase. SumConstructionBreakdown2 is called only
                            ' when at least one row matches, and it receives the slot, ConstData,
                            ' suryo1 and the matching rows.
                            If depth1 = "1" Then
                                Dim strSyubetu_Nbr As String = rowDetailData("syubetsu_nbr")
                                Dim dblSuryo1 As Double = rowDetailData("suryo1")
                                ' The blank check must come first, because Substring(0, 1) on an
                                ' empty trimmed string would throw.
                                If Not strSyubetu_Nbr.Trim.Equals(String.Empty) Then
                                    If Tortalix.Standard.CommonFunctions.MatchingValues(strSyubetu_Nbr.Trim.Substring(0, 1), {"U", "T"}) Then
                                        Dim dv_ut As DataView
                                        dv_ut = New DataView(ConstData)
                                        ' Single quotes are doubled so each value stays a valid
                                        ' string literal inside the RowFilter expression.
                                        dv_ut.RowFilter = "common_code = '" & rowDetailData("syubetsu_nbr").ToString.Replace("'", "''") & "' AND hed_taiwa_kumiawase = '" & rowDetailData("taiwa_kumiawase").ToString.Replace("'", "''") & "'"
                                        Dim dt_ut As DataTable = dv_ut.ToTable()
                                        If dt_ut.Rows.Count > 0 Then
                                            SumConstructionBreakdown2(KeihiNo, ConstData, dblSuryo1, dt_ut)
                                        End If
                                    End If

                                End If
                            End If
                        End If
                    End If
                End If
            Next

            ' Slots 2 to 8 are added into the combined slot; slots 1 and 9 stay
            ' separate.
            If KyotuKbn = 1 Then
                ' TotalExpense is folded from each array into itself. The breakdown fields of the
                ' combined _saveExpense slot are taken from _Expense instead, because the loop's
                ' own breakdown additions went only to _Expense. Slots 2 to 8 keep their own
                ' values after being added, and Standard is not folded.
                For i = 2 To 8
                    _Expense(CombinedSlot).TotalExpense += _Expense(i).TotalExpense
                    _Expense(CombinedSlot).DisposalCost += _Expense(i).DisposalCost
                    _Expense(CombinedSlot).PipeMaterialCost += _Expense(i).PipeMaterialCost
                    _Expense(CombinedSlot).CommonTemporaryEx += _Expense(i).CommonTemporaryEx
                    _Expense(CombinedSlot).SiteManagementCostsEx += _Expense(i).SiteManagementCostsEx
                    _Expense(CombinedSlot).ExpensesEx += _Expense(i).ExpensesEx
                    _Expense(CombinedSlot).EneralAdministrativeEx += _Expense(i).EneralAdministrativeEx
                    _Expense(CombinedSlot).FreeLoanMachine += _Expense(i).FreeLoanMachine
                    _Expense(CombinedSlot).SupplyCosts_General += _Expense(i).SupplyCosts_General
                    _Expense(CombinedSlot).SupplyCosts_PipeMateria += _Expense(i).SupplyCosts_PipeMateria
                    _Expense(CombinedSlot).SupplyCosts_Digits += _Expense(i).SupplyCosts_Digits

                    _saveExpense(CombinedSlot).TotalExpense += _saveExpense(i).TotalExpense
                    _saveExpense(CombinedSlot).DisposalCost += _Expense(i).DisposalCost
                    _saveExpense(CombinedSlot).PipeMaterialCost += _Expense(i).PipeMaterialCost
                    _saveExpense(CombinedSlot).CommonTemporaryEx += _Expense(i).CommonTemporaryEx
                    _saveExpense(CombinedSlot).SiteManagementCostsEx += _Expense(i).SiteManagementCostsEx
                    _saveExpense(CombinedSlot).ExpensesEx += _Expense(i).ExpensesEx
                    _saveExpense(CombinedSlot).EneralAdministrativeEx += _Expense(i).EneralAdministrativeEx
                    _saveExpense(CombinedSlot).FreeLoanMachine += _Expense(i).FreeLoanMachine
                    _saveExpense(CombinedSlot).SupplyCosts_General += _Expense(i).SupplyCosts_General
                    _saveExpense(CombinedSlot).SupplyCosts_PipeMateria += _Expense(i).SupplyCosts_PipeMateria
                    _saveExpense(CombinedSlot).SupplyCosts_Digits += _Expense(i).SupplyCosts_Digits
                Next
            End If

            ' This rounding pass runs for land improvement estimates with the box ticked and
            ' _TankaRitu 1, whatever KyotuKbn is. With KyotuKbn 0 it therefore also re-rounds
            ' slots 1 and 9 up to CombinedSlot as an earlier call left them. Without this pass,
            ' Standard keeps the 0 set when the slot was cleared.
            If HasuCheckBoxEx1.Checked And _TankaRitu = 1 AndAlso _initData.WorkKubun = Definition.DocumentPrintDefinition.WorkKbn.LandImprovement.ToString("D") Then
                For i As Integer = 0 To CombinedSlot
                    ' Slots 2 to 8 are skipped because their amounts are already included in the
                    ' combined slot.
                    If (i < 2) OrElse (i > 8) Then
                        ' Each _Expense field goes through RO with -2. Standard is then what
                        ' remains of the rounded TotalExpense after disposal, pipe material,
                        ' common temporary, site management and expenses, while the
                        ' administrative, free loan machine and supply fields are not subtracted.
                        ' For example, a total of 1000 with disposal 200, pipe material 100 and
                        ' the rest 0 gives Standard 700.
                        _Expense(i).TotalExpense = OriginalFunctions.RO(_Expense(i).TotalExpense, -2)
                        _Expense(i).DisposalCost = OriginalFunctions.RO(_Expense(i).DisposalCost, -2)
                        _Expense(i).PipeMaterialCost = OriginalFunctions.RO(_Expense(i).PipeMaterialCost, -2)
                        _Expense(i).CommonTemporaryEx = OriginalFunctions.RO(_Expense(i).CommonTemporaryEx, -2)
                        _Expense(i).SiteManagementCostsEx = OriginalFunctions.RO(_Expense(i).SiteManagementCostsEx, -2)
                        _Expense(i).ExpensesEx = OriginalFunctions.RO(_Expense(i).ExpensesEx, -2)
                        _Expense(i).EneralAdministrativeEx = OriginalFunctions.RO(_Expense(i).EneralAdministrativeEx, -2)
                        _Expense(i).FreeLoanMachine = OriginalFunctions.RO(_Expense(i).FreeLoanMachine, -2)
                        _Expense(i).SupplyCosts_General = OriginalFunctions.RO(_Expense(i).SupplyCosts_General, -2)
                        _Expense(i).SupplyCosts_PipeMateria = OriginalFunctions.RO(_Expense(i).SupplyCosts_PipeMateria, -2)
                        _Expense(i).SupplyCosts_Digits = OriginalFunctions.RO(_Expense(i).SupplyCosts_Digits, -2)
                        _Expense(i).Standard = _Expense(i).TotalExpense - _Expense(i).DisposalCost - _Expense(i).PipeMaterialCost - _Expense(i).CommonTemporaryEx - _Expense(i).SiteManagementCostsEx - _Expense(i).ExpensesEx


                        ' _saveExpense is rebuilt from the rounded _Expense values through RO with
                        ' 1, which replaces the Function_MuP totals it gathered in the loop. Its
                        ' Standard uses the same subtraction.
                        _saveExpense(i).TotalExpense = OriginalFunctions.RO(_Expense(i).TotalExpense, 1)
                        _saveExpense(i).DisposalCost = OriginalFunctions.RO(_Expense(i).DisposalCost, 1)
                        _saveExpense(i).PipeMaterialCost = OriginalFunctions.RO(_Expense(i).PipeMaterialCost, 1)
                        _saveExpense(i).CommonTemporaryEx = OriginalFunctions.RO(_Expense(i).CommonTemporaryEx, 1)
                        _saveExpense(i).SiteManagementCostsEx = OriginalFunctions.RO(_Expense(i).SiteManagementCostsEx, 1)
                        _saveExpense(i).ExpensesEx = OriginalFunctions.RO(_Expense(i).ExpensesEx, 1)
                        _saveExpense(i).EneralAdministrativeEx = OriginalFunctions.RO(_Expense(i).EneralAdministrativeEx, 1)
                        _saveExpense(i).FreeLoanMachine = OriginalFunctions.RO(_Expense(i).FreeLoanMachine, 1)
                        _saveExpense(i).SupplyCosts_General = OriginalFunctions.RO(_Expense(i).SupplyCosts_General, 1)
                        _saveExpense(i).SupplyCosts_PipeMateria = OriginalFunctions.RO(_Expense(i).SupplyCosts_PipeMateria, 1)
                        _saveExpense(i).SupplyCosts_Digits = OriginalFunctions.RO(_Expense(i).SupplyCosts_Digits, 1)
                        _saveExpense(i).Standard = _saveExpense(i).TotalExpense - _saveExpense(i).DisposalCost - _saveExpense(i).PipeMaterialCost - _saveExpense(i).CommonTemporaryEx - _saveExpense(i).SiteManagementCostsEx - _saveExpense(i).ExpensesEx
                    End If
                Next
            End If

            ' For direct works the combo box changes only when its current value, parsed as an
            ' integer, is at least kousyutbl6. The new value then follows kousyutbl6, or
            ' kousyutbl6 - 1 when a work 0 row was seen. For example, a current value of "3" with
            ' works up to 2 and no work 0 row gives "2", and with a work 0 row it gives "1".
            If KyotuKbn = 0 AndAlso Tortalix.Standard.Utilities.Parse.ToInteger(KosyuSuComboBoxEx.SelectedValue, False) >= kousyutbl6 Then
                If kousyutbl0 = 0 Then
                    Select Case kousyutbl6
                        Case 1
                            ' Each choice sets SelectedIndex and SelectedValue as a pair: index 2
                            ' for "1", 0 for "2" and 1 for "3". The list's item order must keep
                            ' that mapping.
                            KosyuSuComboBoxEx.SelectedIndex = 2
                            KosyuSuComboBoxEx.SelectedValue = "1"
                        Case 2
                            KosyuSuComboBoxEx.SelectedIndex = 0
                            KosyuSuComboBoxEx.SelectedValue = "2"
                        ' A kousyutbl6 of 0, meaning no direct-work row of work 1 to 5, lands here
                        ' together with 3 to 5 and gives "3".
                        Case Else
                            KosyuSuComboBoxEx.SelectedIndex = 1
                            KosyuSuComboBoxEx.SelectedValue = "3"
                    End Select
                Else
                    ' After the subtraction, a highest work of 1 or 2 gives "1", 3 gives "2", and
                    ' 4, 5 or none (0 - 1 = -1) gives "3".
                    Select Case kousyutbl6 - 1
                        Case 0, 1
                            KosyuSuComboBoxEx.SelectedIndex = 2
                            KosyuSuComboBoxEx.SelectedValue = "1"
                        Case 2
                            KosyuSuComboBoxEx.SelectedIndex = 0
                            KosyuSuComboBoxEx.SelectedValue = "2"
                        Case Else
                            KosyuSuComboBoxEx.SelectedIndex = 1
                            KosyuSuComboBoxEx.SelectedValue = "3"
                    End Select
                End If
            End If
        Catch ex As Exception
            ' The error is logged and thrown on to the caller. Amounts added before the failure
            ' stay in both arrays, because nothing restores them.
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

End Class

End Namespace
