' Builds the detail data for a printed cost statement from this form's entries.
' MakevUchiwakeDataDetail turns each source row of work type and amount into a print row. It
' spreads the amount over twelve columns, one full-width digit per column, adds a percentage of
' _SumChokohi, and pads the table to 29 rows. MakePrintDetal and MakePrintDetal2 both choose a
' _HasuAdjustment mode and fill the shared _Expense slots 0, 1, CombinedSlot and 9. Each then gets
' the detail table and direct-cost total from CalcDetail, finishes slot 0 and calls
' CalcDisposalCost and CalcExpense. MakePrintDetal reads the text boxes scaled by _TankaRitu,
' while MakePrintDetal2 re-processes values already held in _Expense and _saveExpense.
Imports System.Data.Common
Imports Tortalix.Standard
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Logging
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.Operation

Namespace Forms
Partial Public Class C0210Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    ''' <summary>
    ''' DetailData is changed by this method, because commas are stripped from each source KINGAKU
    ''' in place. Only DbException is caught, logged and rethrown, so any other error leaves the
    ''' method directly. An empty DetailData yields 29 blank rows.
    ''' </summary>
    Private Function MakevUchiwakeDataDetail(ByRef DetailData As DataTable) As DataTable
        Dim MakeData As New DataTable("KU_DETAILS")
        Try
            ' １レコード分作成数分を追加
            MakeData.Columns.Add("Indent", GetType(Integer))
            ' Kingaku1 through Kingaku12 each hold a single character of the amount. Kingaku1 is
            ' the twelfth from the right and Kingaku12 is the units digit, and these columns must
            ' stay in step with the twelve digit branches below.
            MakeData.Columns.Add("Himoku1", GetType(String))            '費用名称
            MakeData.Columns.Add("Kingaku1", GetType(String))           '金額
            MakeData.Columns.Add("Kingaku2", GetType(String))           '金額
            MakeData.Columns.Add("Kingaku3", GetType(String))           '金額
            MakeData.Columns.Add("Kingaku4", GetType(String))           '金額
            MakeData.Columns.Add("Kingaku5", GetType(String))           '金額
            MakeData.Columns.Add("Kingaku6", GetType(String))           '金額
            MakeData.Columns.Add("Kingaku7", GetType(String))           '金額
            MakeData.Columns.Add("Kingaku8", GetType(String))           '金額
            MakeData.Columns.Add("Kingaku9", GetType(String))           '金額
            MakeData.Columns.Add("Kingaku10", GetType(String))          '金額
            MakeData.Columns.Add("Kingaku11", GetType(String))          '金額
            MakeData.Columns.Add("Kingaku12", GetType(String))          '金額
            MakeData.Columns.Add("Rate", GetType(String))
            For Each Row As DataRow In DetailData.Rows
                Dim NewRow As DataRow = MakeData.NewRow
                NewRow("Indent") = "0"
                NewRow("Himoku1") = Row("KOSHU")                                    '工種
                '金額を表示
                Row("KINGAKU") = Replace(Row("KINGAKU"), ",", "")
                ' Commas were just removed, so the length counts only digits and any sign. Column
                ' Kingaku k is filled only when the amount is long enough to reach it, taking the
                ' character at offset Length-(13-k). For example, 1234567 (length 7) puts 1 in
                ' Kingaku6 through 7 in Kingaku12 and leaves Kingaku1 to Kingaku5 empty.
                ' Characters beyond the twelfth from the right are dropped.
                If Row("KINGAKU").ToString.Length > 11 Then
                    ' Each digit gets a leading apostrophe and is widened to its full-width form
                    ' by StrConv with VbStrConv.Wide.
                    NewRow("Kingaku1") = "'" & StrConv(Tortalix.Standard.CommonFunctions.Substring(Row("KINGAKU"), Row("KINGAKU").ToString.Length - 12, 1), VbStrConv.Wide)
                Else
                    ' Columns to the left of the amount's leading digit stay empty rather than
                    ' showing zeros.
                    NewRow("Kingaku1") = ""
                End If
                If Row("KINGAKU").ToString.Length > 10 Then
                    NewRow("Kingaku2") = "'" & StrConv(Tortalix.Standard.CommonFunctions.Substring(Row("KINGAKU"), Row("KINGAKU").ToString.Length - 11, 1), VbStrConv.Wide)
                Else
                    NewRow("Kingaku2") = ""
                End If
                If Row("KINGAKU").ToString.Length > 9 Then
                    NewRow("Kingaku3") = "'" & StrConv(Tortalix.Standard.CommonFunctions.Substring(Row("KINGAKU"), Row("KINGAKU").ToString.Length - 10, 1), VbStrConv.Wide)
                Else
                    NewRow("Kingaku3") = ""
                End If
                If Row("KINGAKU").ToString.Length > 8 Then
                    NewRow("Kingaku4") = "'" & StrConv(Tortalix.Standard.CommonFunctions.Substring(Row("KINGAKU"), Row("KINGAKU").ToString.Length - 9, 1), VbStrConv.Wide)
                Else
                    NewRow("Kingaku4") = ""
                End If
                If Row("KINGAKU").ToString.Length > 7 Then
                    NewRow("Kingaku5") = "'" & StrConv(Tortalix.Standard.CommonFunctions.Substring(Row("KINGAKU"), Row("KINGAKU").ToString.Length - 8, 1), VbStrConv.Wide)
                Else
                    NewRow("Kingaku5") = ""
                End If
                If Row("KINGAKU").ToString.Length > 6 Then
                    NewRow("Kingaku6") = "'" & StrConv(Tortalix.Standard.CommonFunctions.Substring(Row("KINGAKU"), Row("KINGAKU").ToString.Length - 7, 1), VbStrConv.Wide)
                Else
                    NewRow("Kingaku6") = ""
                End If
                If Row("KINGAKU").ToString.Length > 5 Then
                    NewRow("Kingaku7") = "'" & StrConv(Tortalix.Standard.CommonFunctions.Substring(Row("KINGAKU"), Row("KINGAKU").ToString.Length - 6, 1), VbStrConv.Wide)
                Else
                    NewRow("Kingaku7") = ""
                End If
                If Row("KINGAKU").ToString.Length > 4 Then
                    NewRow("Kingaku8") = "'" & StrConv(Tortalix.Standard.CommonFunctions.Substring(Row("KINGAKU"), Row("KINGAKU").ToString.Length - 5, 1), VbStrConv.Wide)
                Else
                    NewRow("Kingaku8") = ""
                End If
                If Row("KINGAKU").ToString.Length > 3 Then
                    NewRow("Kingaku9") = "'" & StrConv(Tortalix.Standard.CommonFunctions.Substring(Row("KINGAKU"), Row("KINGAKU").ToString.Length - 4, 1), VbStrConv.Wide)
                Else
                    NewRow("Kingaku9") = ""
                End If
                If Row("KINGAKU").ToString.Length > 2 Then
                    NewRow("Kingaku10") = "'" & StrConv(Tortalix.Standard.CommonFunctions.Substring(Row("KINGAKU"), Row("KINGAKU").ToString.Length - 3, 1), VbStrConv.Wide)
                Else
                    NewRow("Kingaku10") = ""
                End If
                If Row("KINGAKU").ToString.Length > 1 Then
                    NewRow("Kingaku11") = "'" & StrConv(Tortalix.Standard.CommonFunctions.Substring(Row("KINGAKU"), Row("KINGAKU").ToString.Length - 2, 1), VbStrConv.Wide)
                Else
                    NewRow("Kingaku11") = ""
                End If
                If Row("KINGAKU").ToString.Length > 0 Then
                    ' Kingaku12 is the units digit, so an empty KINGAKU leaves all twelve columns
                    ' blank.
                    NewRow("Kingaku12") = "'" & StrConv(Tortalix.Standard.CommonFunctions.Substring(Row("KINGAKU"), Row("KINGAKU").ToString.Length - 1, 1), VbStrConv.Wide)
                Else
                    NewRow("Kingaku12") = ""
                End If
                ' Rows with NO of 100 or less get a percentage of _SumChokohi, and higher NO
                ' values get an empty Rate. Example: KINGAKU 250000 with _SumChokohi 1000000 gives
                ' 25, which is formatted as 25.00 and then widened with a leading apostrophe.
                If Row("NO") < 101 Then
                    ' Row("KINGAKU") now holds the comma-stripped value, so the late-bound
                    ' division can convert it to a number.
                    Dim wkRate As Double = (Row("KINGAKU") / _SumChokohi) * 100
                    ' The "##0.00" format always shows at least one integer digit and two
                    ' decimals, so 0.5 becomes 0.50.
                    Dim wkRateS As String = "'" & StrConv(wkRate.ToString("##0.00"), VbStrConv.Wide)
                    NewRow("Rate") = wkRateS
                Else
                    NewRow("Rate") = ""
                End If
                MakeData.Rows.Add(NewRow)
            Next
            'ダミーデータ追加
            If MakeData.Rows.Count < 29 Then
                ' The upper bound is evaluated once when the loop starts, so rows added inside it
                ' do not shorten the loop. For example, 20 data rows get exactly 9 blank rows, and
                ' tables of 29 or more rows are left as they are.
                For i As Integer = 1 To 29 - MakeData.Rows.Count
                    Dim NewRow As DataRow = MakeData.NewRow
                    NewRow("Indent") = "0"
                    NewRow("Himoku1") = ""
                    NewRow("Kingaku1") = ""
                    NewRow("Kingaku2") = ""
                    NewRow("Kingaku3") = ""
                    NewRow("Kingaku4") = ""
                    NewRow("Kingaku5") = ""
                    NewRow("Kingaku6") = ""
                    NewRow("Kingaku7") = ""
                    NewRow("Kingaku8") = ""
                    NewRow("Kingaku9") = ""
                    NewRow("Kingaku10") = ""
                    NewRow("Kingaku11") = ""
                    NewRow("Kingaku12") = ""
                    NewRow("Rate") = ""
                    MakeData.Rows.Add(NewRow)
                Next
            End If
        Catch DBEx As DbException
            Call Logger.WriteError(DBEx)
            Throw DBEx
        End Try
        Return MakeData
    End Function

    ''' <summary>
    ''' Returns True unless CalcDetail reports a zero direct-cost total, and data receives the table
    ''' CalcDetail builds. Each amount is read from a text box with CDbl, multiplied by _TankaRitu
    ''' and passed through OriginalFunctions.TC with the chosen _HasuAdjustment. CDbl throws on
    ''' blank or non-numeric text, and the Catch logs that error and rethrows it.
    ''' </summary>
    Private Function MakePrintDetal(ByRef data As DataTable) As Boolean
        MakePrintDetal = True

        Try
            ' For the Suidou and Katei work kinds, when the header's HasuAdjustment flag is set
            ' and TankaHiritsu equals 1, the mode is fixed at -2. The jump to SKP_1 then skips the
            ' combo box entirely.
            If _Header.WorkKubun = WorkKbnEnum.Suidou OrElse _Header.WorkKubun = WorkKbnEnum.Katei Then
                If _Header.HasuAdjustment = True AndAlso _Header.TankaHiritsu = 1 Then
                    _HasuAdjustment = -2
                    GoTo SKP_1
                End If
            End If
            '端数調整区分設定
            Select Case DirectCast(Me.KosyuLevelComboBoxEx, ComboBoxEx).SelectedValue
                ' Combo values other than 0, 1 or 2 match no Case, so _HasuAdjustment keeps
                ' whatever value it held before this call.
                Case 0
                    _HasuAdjustment = 1    '切り上げ
                Case 1
                    _HasuAdjustment = -1   '切り下げ
                Case 2
                    _HasuAdjustment = -2   '四捨五入
            End Select
' Both paths meet here with _HasuAdjustment decided, and every amount below in this method is
' processed with it.
SKP_1:
            '直接費　明細
            '処分費
            _Expense(0).DisposalCost = OriginalFunctions.TC(CDbl(TyokuSyobunTextBoxEx.Text) * _TankaRitu, _HasuAdjustment)
            '共通仮設費(含む運搬費)
            _Expense(0).CommonTemporaryEx = OriginalFunctions.TC(CDbl(TyokuKyotuKaGaiTextBoxEx.Text) * _TankaRitu, _HasuAdjustment)
            '現場管理費
            _Expense(0).SiteManagementCostsEx = OriginalFunctions.TC(CDbl(TyokuKyotuGenGaiTextBoxEx.Text) * _TankaRitu, _HasuAdjustment)
            '一般管理費等
            _Expense(0).EneralAdministrativeEx = OriginalFunctions.TC(CDbl(TyokuGenIppanGaiLabelExTextBoxEx.Text) * _TankaRitu, _HasuAdjustment)
            '経費
            _Expense(0).ExpensesEx = OriginalFunctions.TC(CDbl(TyokuKeihiGaiTextBoxEx.Text) * _TankaRitu, _HasuAdjustment)
            '管材料費(資材運搬費を含む)
            _Expense(0).PipeMaterialCost = OriginalFunctions.TC(CDbl(TyokuKanzaiTextBoxEx.Text) * _TankaRitu, _HasuAdjustment)
            '無償貸与機械使用料
            _Expense(0).FreeLoanMachine = OriginalFunctions.TC(CDbl(TyokuMusyoTaiyoKikaiTextBoxEx.Text) * _TankaRitu, _HasuAdjustment)
            '一般資材費
            _Expense(0).SupplyCosts_General = OriginalFunctions.TC(CDbl(TyokuSikyuTextBoxEx.Text) * _TankaRitu, _HasuAdjustment)       '資材値増調整額を含む
            'ゲ－ジ管
            _Expense(0).SupplyCosts_Digits = OriginalFunctions.TC(CDbl(TyokuSikyuKetaTextBoxEx.Text) * _TankaRitu, _HasuAdjustment)
            '管材料
            _Expense(0).SupplyCosts_PipeMateria = OriginalFunctions.TC(CDbl(TyokunSikyuHikariTextBoxEx.Text) * _TankaRitu, _HasuAdjustment)

            ' Each of the seven other items is passed through TC separately before summing. The
            ' total is therefore the sum of the processed items, not the processed sum.
            Dim wkTotalExpense As Decimal
            'その他　明細
            '運搬費
            wkTotalExpense = OriginalFunctions.TC(CDbl(OtherUnpanTextBoxEx.Text) * _TankaRitu, _HasuAdjustment) +
                             OriginalFunctions.TC(CDbl(OtherJyunbiTextBoxEx.Text) * _TankaRitu, _HasuAdjustment) +
                             OriginalFunctions.TC(CDbl(OtherGijyutuTextBoxEx.Text) * _TankaRitu, _HasuAdjustment) +
                             OriginalFunctions.TC(CDbl(OtherEkimuTextBoxEx.Text) * _TankaRitu, _HasuAdjustment) +
                             OriginalFunctions.TC(CDbl(OtherAnzenTextBoxEx.Text) * _TankaRitu, _HasuAdjustment) +
                             OriginalFunctions.TC(CDbl(OtherEizenTextBoxEx.Text) * _TankaRitu, _HasuAdjustment) +
                             OriginalFunctions.TC(CDbl(OtherGenKaizenTextBoxEx.Text) * _TankaRitu, _HasuAdjustment)
            ' _Expense(CombinedSlot).TotalExpense is assigned the same sum again further down.
            _Expense(CombinedSlot).TotalExpense = wkTotalExpense
            ' Slot 1's ExpensesEx and EneralAdministrativeEx are set before its Standard so that
            ' the subtraction uses the new values. Its CommonTemporaryEx and SiteManagementCostsEx
            ' are not assigned here, so Standard subtracts whatever they already hold.
            _Expense(1).ExpensesEx = OriginalFunctions.TC(CDbl(JigyoKeihiGaiTextBoxEx.Text) * _TankaRitu, _HasuAdjustment)
            _Expense(1).SupplyCosts_General = OriginalFunctions.TC(CDbl(JigyoSikyuSonTextBoxEx.Text) * _TankaRitu, _HasuAdjustment)
            _Expense(1).EneralAdministrativeEx = OriginalFunctions.TC(CDbl(JigyoGenGaiTextBoxEx.Text) * _TankaRitu, _HasuAdjustment)
            _Expense(1).Standard = OriginalFunctions.TC(CDbl(JigyoSonBouTextBoxEx.Text) * _TankaRitu, _HasuAdjustment) - _Expense(1).CommonTemporaryEx - _
                                    _Expense(1).SiteManagementCostsEx - _Expense(1).ExpensesEx - _Expense(1).EneralAdministrativeEx
            ' The combined slot's parts are set before its Standard is derived from them, so these
            ' assignments must stay above that line.
            _Expense(CombinedSlot).DisposalCost = OriginalFunctions.TC(CDbl(OtherSyobunTextBoxEx.Text) * _TankaRitu, _HasuAdjustment)
            _Expense(CombinedSlot).SiteManagementCostsEx = OriginalFunctions.TC(CDbl(OtherGenGaiTextBoxEx.Text) * _TankaRitu, _HasuAdjustment)   '現場管理費等を含む
            _Expense(CombinedSlot).ExpensesEx = OriginalFunctions.TC(CDbl(OtherKeihiGaiTextBoxEx.Text) * _TankaRitu, _HasuAdjustment)   '経費等を含む
            _Expense(CombinedSlot).SupplyCosts_General = OriginalFunctions.TC(CDbl(OtherSikyuTextBoxEx.Text) * _TankaRitu, _HasuAdjustment)   '資材費を含む
            _Expense(CombinedSlot).TotalExpense = wkTotalExpense
            ' Standard is the remainder of the other-items total after disposal, site management,
            ' expenses and general administration. EneralAdministrativeEx of the combined slot is not
            ' assigned here.
            _Expense(CombinedSlot).Standard = wkTotalExpense - (_Expense(CombinedSlot).DisposalCost + _Expense(CombinedSlot).SiteManagementCostsEx + _
                                            _Expense(CombinedSlot).ExpensesEx + _Expense(CombinedSlot).EneralAdministrativeEx)
            ' Slot 9 receives only a TotalExpense here, taken from the lump-sum text box.
            _Expense(9).TotalExpense = OriginalFunctions.TC(CDbl(OtherIkkatuKeijoTextBoxEx.Text) * _TankaRitu, _HasuAdjustment)
            Dim total As Decimal
            ' CalcDetail returns the detail table and fills total, which drives slot 0 below.
            data = CalcDetail(total)
            ' A zero total shows a warning and returns False. The _Expense values written above
            ' stay in place.
            If total = 0 Then
                MsgBox("直接工事費が設定されていません。", MsgBoxStyle.Exclamation)
                MakePrintDetal = False
                Exit Function
            End If
            _Expense(0).TotalExpense = total
            ' Slot 0's Standard is what remains of the total after its five listed components. For
            ' example, total 1000000 minus disposal 50000, common temporary 100000, site
            ' management 200000, general administration 150000 and expenses 0 gives 500000.
            ' PipeMaterialCost, FreeLoanMachine and the three SupplyCosts fields are not
            ' subtracted.
            _Expense(0).Standard = total - (_Expense(0).DisposalCost + _Expense(0).CommonTemporaryEx + _Expense(0).SiteManagementCostsEx + _Expense(0).EneralAdministrativeEx + _Expense(0).ExpensesEx)
            ' CalcDisposalCost and CalcExpense are called only after slot 0's TotalExpense and
            ' Standard are set, and CalcExpense receives the table from CalcDetail.
            CalcDisposalCost()
            CalcExpense(data)

        Catch ex As Exception
            Call Logger.WriteError(ex)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Follows the same outline as MakePrintDetal, but reads no text boxes and applies no
    ''' _TankaRitu. Values already in _Expense and _saveExpense are passed through
    ''' OriginalFunctions.TC with the chosen _HasuAdjustment and written into _Expense. The
    ''' Suidou/Katei override is not applied, so the mode comes only from the combo box, or stays as
    ''' before when no Case matches. Returns False only when CalcDetail gives a zero total.
    ''' </summary>
    Private Function MakePrintDetal2(ByRef data As DataTable) As Boolean
        MakePrintDetal2 = True

        Try
            Dim wkTotalExpense As Decimal
            '端数調整区分設定
            Select Case DirectCast(Me.KosyuLevelComboBoxEx, ComboBoxEx).SelectedValue
                Case 0
                    _HasuAdjustment = 1    '切り上げ
                Case 1
                    _HasuAdjustment = -1   '切り下げ
                Case 2
                    _HasuAdjustment = -2   '四捨五入
            End Select
            ' Slot 0 fields are processed in place, so each result replaces its own input.
            _Expense(0).DisposalCost = OriginalFunctions.TC(_Expense(0).DisposalCost, _HasuAdjustment)
            _Expense(0).CommonTemporaryEx = OriginalFunctions.TC(_Expense(0).CommonTemporaryEx, _HasuAdjustment)
            _Expense(0).SiteManagementCostsEx = OriginalFunctions.TC(_Expense(0).SiteManagementCostsEx, _HasuAdjustment)
            _Expense(0).EneralAdministrativeEx = OriginalFunctions.TC(_Expense(0).EneralAdministrativeEx, _HasuAdjustment)
            _Expense(0).ExpensesEx = OriginalFunctions.TC(_Expense(0).ExpensesEx, _HasuAdjustment)
            '管材料費(資材運搬費を含む)
            _Expense(0).PipeMaterialCost = OriginalFunctions.TC(_Expense(0).PipeMaterialCost, _HasuAdjustment)
            '無償貸与機械使用料
            _Expense(0).FreeLoanMachine = OriginalFunctions.TC(_Expense(0).FreeLoanMachine, _HasuAdjustment)
            '一般資材費
            _Expense(0).SupplyCosts_General = OriginalFunctions.TC(_Expense(0).SupplyCosts_General, _HasuAdjustment)       '資材値増調整額を含む
            'ゲ－ジ管
            _Expense(0).SupplyCosts_Digits = OriginalFunctions.TC(_Expense(0).SupplyCosts_Digits, _HasuAdjustment)
            '管材料
            _Expense(0).SupplyCosts_PipeMateria = OriginalFunctions.TC(_Expense(0).SupplyCosts_PipeMateria, _HasuAdjustment)
            '事業損失防止施設(1)
            _Expense(1).ExpensesEx = OriginalFunctions.TC(_Expense(1).ExpensesEx, _HasuAdjustment)
            _Expense(1).SupplyCosts_General = OriginalFunctions.TC(_Expense(1).SupplyCosts_General, _HasuAdjustment)
            ' Slot 1's Standard below starts from its processed TotalExpense. It subtracts
            ' CommonTemporaryEx and SiteManagementCostsEx, which this method leaves unprocessed,
            ' and the just-processed ExpensesEx and EneralAdministrativeEx.
            _Expense(1).EneralAdministrativeEx = OriginalFunctions.TC(_Expense(1).EneralAdministrativeEx, _HasuAdjustment)
            '標準
            _Expense(1).Standard = OriginalFunctions.TC(_Expense(1).TotalExpense, _HasuAdjustment) - _Expense(1).CommonTemporaryEx - _
                                    _Expense(1).SiteManagementCostsEx - _Expense(1).ExpensesEx - _Expense(1).EneralAdministrativeEx
            '運搬費計
            'すべてが入力されている物とする
            wkTotalExpense = OriginalFunctions.TC(_Expense(2).TotalExpense, _HasuAdjustment) +
                             OriginalFunctions.TC(_Expense(3).TotalExpense, _HasuAdjustment) +
                             OriginalFunctions.TC(_Expense(4).TotalExpense, _HasuAdjustment) +
                             OriginalFunctions.TC(_Expense(5).TotalExpense, _HasuAdjustment) +
                             OriginalFunctions.TC(_Expense(6).TotalExpense, _HasuAdjustment) +
                             OriginalFunctions.TC(_Expense(7).TotalExpense, _HasuAdjustment) +
                             OriginalFunctions.TC(_Expense(8).TotalExpense, _HasuAdjustment)
            ' Slots 2 through 8 each contribute their TotalExpense, processed one by one, and the
            ' sum becomes the combined slot's total.
            _Expense(CombinedSlot).TotalExpense = wkTotalExpense                        '運搬費計

            ' DisposalCost is taken from _Expense itself, while the next three fields and slot 9
            ' come from _saveExpense. The combined slot's EneralAdministrativeEx is not set in
            ' this method, yet it is subtracted in Standard.
            _Expense(CombinedSlot).DisposalCost = OriginalFunctions.TC(_Expense(CombinedSlot).DisposalCost, _HasuAdjustment)    '処分費
            _Expense(CombinedSlot).SiteManagementCostsEx = OriginalFunctions.TC(_saveExpense(CombinedSlot).SiteManagementCostsEx, _HasuAdjustment)   '現場管理費等を含む
            _Expense(CombinedSlot).ExpensesEx = OriginalFunctions.TC(_saveExpense(CombinedSlot).ExpensesEx, _HasuAdjustment)   '経費等を含む
            _Expense(CombinedSlot).SupplyCosts_General = OriginalFunctions.TC(_saveExpense(CombinedSlot).SupplyCosts_General, _HasuAdjustment)   '資材費を含む
            _Expense(CombinedSlot).Standard = _Expense(CombinedSlot).TotalExpense - (_Expense(CombinedSlot).DisposalCost + _Expense(CombinedSlot).SiteManagementCostsEx + _
                                        _Expense(CombinedSlot).ExpensesEx + _Expense(CombinedSlot).EneralAdministrativeEx)
            '一括計上分
            _Expense(9).TotalExpense = OriginalFunctions.TC(_saveExpense(9).TotalExpense, _HasuAdjustment)
            Dim total As Decimal
            ' As in MakePrintDetal, a zero total from CalcDetail stops with a warning after the
            ' _Expense fields above have already been overwritten.
            data = CalcDetail(total)
            If total = 0 Then
                MsgBox("直接工事費が設定されていません。", MsgBoxStyle.Exclamation)
                MakePrintDetal2 = False
                Exit Function
            End If
            _Expense(0).TotalExpense = total
            ' Slot 0's TotalExpense and Standard are derived as in MakePrintDetal before
            ' CalcDisposalCost and CalcExpense run.
            _Expense(0).Standard = total - (_Expense(0).DisposalCost + _Expense(0).CommonTemporaryEx + _Expense(0).SiteManagementCostsEx + _Expense(0).EneralAdministrativeEx + _Expense(0).ExpensesEx)
            CalcDisposalCost()
            CalcExpense(data)

        Catch ex As Exception
            Call Logger.WriteError(ex)
            Throw ex
        End Try
    End Function
End Class
End Namespace
