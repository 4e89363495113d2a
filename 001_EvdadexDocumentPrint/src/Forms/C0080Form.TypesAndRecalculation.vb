' Recomputes the minimum and maximum cost columns of an estimate, going from direct construction
' cost through common temporary cost, site office cost, site management cost and general
' administrative cost to the guarantee cost. RecalculationMin runs the chain on _MinExpense and
' writes slot 1 of the form's shared result arrays. RecalculationMax runs the same chain on
' _MaxExpense and writes slot 2. Both also read _Expense, _Header, _initData and two controls.
' Each rate step hands an amount to CommonDocumentPrint.CalcExpenseRatio in a fresh
' DocumentPrintEntity and reads CostRate and Costs back, so each step relies on the slots filled
' before it. Private structures hold combo box fill settings, per-category expense figures and
' estimate section keys.
Imports Evdadex.Common
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Operation
Imports System.Windows.Forms
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Logging

Namespace Forms
Partial Public Class C0080Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "項目定数"

#End Region

#Region "メンバ変数"

    '起動帳票情報

    '基本情報(見積書)
    '経費情報

#End Region

    ''' <summary>
    ''' コンボボックスEXに値を追加する引数
    ''' </summary>
    ''' <remarks>追加するコンボボックスEXにコンボボックスEX名と、セットするパラメータとして必要な値と表示値</remarks>
    Private Structure ComboboxListTargets
        '追加するコンボボックスEX
        Public TargetControl As ComboBoxEx
        'セットするパラメータとして必要な値と表示値
        Public IsInsertBlank As Boolean
        Public FirstValue As String
        Public FirstDisplay As String

        ''' <summary>
        ''' Only the target control is required; the other arguments default to False and empty
        ''' strings, so a caller can pass just the control.
        ''' </summary>
        Public Sub New(ByRef pTargetControl As ComboBoxEx, Optional ByVal pIsInsertBlank As Boolean = False,
                       Optional ByVal pFirstValue As String = "", Optional ByVal pFirstDisplay As String = "")
            ' Each argument is copied into the field of the same meaning, so a default-constructed
            ' value has Nothing as its control.
            Me.TargetControl = pTargetControl
            Me.IsInsertBlank = pIsInsertBlank
            Me.FirstValue = pFirstValue
            Me.FirstDisplay = pFirstDisplay
        End Sub
    End Structure

#Region "経費情報"

    ''' <summary>
    ''' 経費情報を格納する構造体
    ''' </summary>
    Private Structure ExpenseCategory
        '工種名
        Public KoshuName As String
        '計
        Public TotalExpense As Decimal
        '規定
        Public Standard As Decimal
        '産廃費
        Public DisposalCost As Decimal
        '共通仮設費
        Public CommonTemporaryEx As Decimal
        '現場管理費
        Public SiteManagementCostsEx As Decimal
        '経費
        Public ExpensesEx As Decimal
        '現場費
        Public OnSiteCosts As Decimal
        'パイプ材料
        Public PipeMaterialCost As Decimal
        '一般管理費
        Public EneralAdministrativeEx As Decimal
        '無償貸与機械
        Public FreeLoanMachine As Decimal
        '支給費（一般）
        Public SupplyCosts_General As Decimal
        '支給費（資材）
        Public SupplyCosts_Digits As Decimal
        '支給費（資材パイプ材料）
        Public SupplyCosts_PipeMateria As Decimal
    End Structure

#End Region

#Region "帳票情報"

    ''' <summary>
    ''' Holds only constant section keys for the estimate layout (header, details, right header,
    ''' left and right footer) and no instance data.
    ''' </summary>
    Private Structure Mitsumori
        'ヘッダー
        Public Const Head As String = "M_HEADER"
        '明細
        Public Const Detail As String = "M_DETAILS"
        '右側（ヘッダー）
        Public Const HeaderRight As String = "M_HEADERRIGHT"
        '左側（フッダー）
        Public Const FooterLeft As String = "M_FOOTERLEFT"
        '右側（フッダー）
        Public Const FooterRight As String = "M_FOOTERRIGHT"
    End Structure

#End Region

    ''' <summary>
    ''' 一括係数(直接工事費、共通仮設費)変更イベント
    ''' </summary>
    ''' <param name="pChokuMax">直接工事費計 最大</param>
    Private Sub RecalculationMax(pChokuMax As Decimal)
        Try
            ' A data operator on the "local" connection is opened and a transaction begun around
            ' the whole calculation; the Using block disposes it on every exit, including when an
            ' exception propagates.
            Using dataOp As New DataOperators.ExpenseRateDataOperator("local")
                dataOp.BeginTransaction()

                '「直接工事費 計」の計算
                Dim Kasandaka As Decimal = 0

                ' Kasandaka is the part of category 0's total above its standard amount. Example:
                ' total 1,200,000, standard 1,000,000 and pChokuMax 5,000,000 give _SumChokohi(2)
                ' = 5,200,000.
                Kasandaka = _Expense(0).TotalExpense - _Expense(0).Standard

                Dim Kasandaka2 = _Expense(1).TotalExpense - _Expense(1).Standard

                Dim Kasandaka3 = _Expense(CombinedSlot).TotalExpense - _Expense(CombinedSlot).Standard

                ' Slot 2 of every result array holds the maximum figures, and RecalculationMin
                ' writes the same arrays at slot 1, so the two methods do not overwrite each
                ' other's results.
                _SumChokohi(2) = pChokuMax + Kasandaka
                _SumJigyoSon(2) = Me._MaxExpense(1).TotalExpense
                _SumSyobunhi(2) = Me._MaxExpense(0).DisposalCost

                ' Max is the combined slot's disposal cost; wherever the disposal total is used
                ' below, it is _SumSyobunhi(2) + Max.
                Dim Max = (Me._MaxExpense(CombinedSlot).DisposalCost)
                ' For WorkCategoryA, half the pipe material cost is subtracted and half the
                ' supplied pipe material is added, each halved value passed through TC with 1.
                ' Other work categories add the supplied pipe material in full and leave pipe
                ' material cost out.
                If _initData.WorkKubun = EstimateDivisions.WorkCategoryA.ToString("D") Then
                    ' Base for the disposal limit: direct cost minus disposal, plus the category 1
                    ' total, plus free-loan machines and general supplies of categories 0 and 1,
                    ' minus the common temporary, site management and expense amounts of those two
                    ' categories.
                    _KyotuSyobun(2) = CDec(_SumChokohi(2) - _SumSyobunhi(2) + _SumJigyoSon(2) -
                    TC(_MaxExpense(0).PipeMaterialCost / 2I, 1) + TC(_MaxExpense(0).SupplyCosts_PipeMateria / 2I, 1) + _MaxExpense(0).FreeLoanMachine + _MaxExpense(0).SupplyCosts_General + _MaxExpense(1).FreeLoanMachine + _MaxExpense(1).SupplyCosts_General -
                    _MaxExpense(0).CommonTemporaryEx - _MaxExpense(0).SiteManagementCostsEx - _MaxExpense(0).ExpensesEx -
                    _MaxExpense(1).CommonTemporaryEx - _MaxExpense(1).SiteManagementCostsEx - _MaxExpense(1).ExpensesEx
                )
                Else
                    _KyotuSyobun(2) = CDec(_SumChokohi(2) - _SumSyobunhi(2) + _SumJigyoSon(2) +
                    _MaxExpense(0).SupplyCosts_PipeMateria + _MaxExpense(0).FreeLoanMachine + _MaxExpense(0).SupplyCosts_General + _MaxExpense(1).FreeLoanMachine + _MaxExpense(1).SupplyCosts_General -
                    _MaxExpense(0).CommonTemporaryEx - _MaxExpense(0).SiteManagementCostsEx - _MaxExpense(0).ExpensesEx -
                    _MaxExpense(1).CommonTemporaryEx - _MaxExpense(1).SiteManagementCostsEx - _MaxExpense(1).ExpensesEx
                )
                End If

                ' For organs "11" and "12" the disposal x may be at most 3% of (base K + x), and x
                ' <= 0.03(K + x) rearranges to x <= 3K/97. Example: K = 970,000 and x = 50,000
                ' give a limit of 30,000, so TC(30,000, 1) is kept.
                If _Header.OrderOrgan = "11" Or _Header.OrderOrgan = "12" Then
                    If (_SumSyobunhi(2) + Max) <= 3 * _KyotuSyobun(2) / 97 Then
                        _SyobunKeihi(2) = _SumSyobunhi(2) + Max
                    Else
                        _SyobunKeihi(2) = TC(3 * _KyotuSyobun(2) / 97, 1)
                    End If
                Else
                    ' Other organs make the same 3% test as a Double ratio, but the capped value
                    ' is (K + x) * 0.03. The same K = 970,000 and x = 50,000 give 30,600 rather
                    ' than 30,000. If K + x is zero, the Decimal division throws.
                    If CDbl((_SumSyobunhi(2) + Max) / (_KyotuSyobun(2) + _SumSyobunhi(2) + Max)) <= 0.03 Then
                        _SyobunKeihi(2) = _SumSyobunhi(2) + Max
                    Else
                        _SyobunKeihi(2) = CDec(TC(CDbl(_KyotuSyobun(2) + _SumSyobunhi(2) + Max) * 0.03, 1))
                    End If
                End If

                ' Whichever branch ran, the disposal allowance is finally held to 30,000,000.
                If _SyobunKeihi(2) > 30000000 Then
                    _SyobunKeihi(2) = 30000000
                End If

                ' The common temporary base is the disposal-free base plus the allowed disposal,
                ' not the raw disposal.
                _KyotuKasetu(2) = _KyotuSyobun(2) + _SyobunKeihi(2)
                Dim entity As New DocumentPrintEntity
                entity.FirstOrChange = "1"
                entity.TargetAmountForMoney = _KyotuKasetu(2)
                entity.TargetAmountForRate = entity.TargetAmountForMoney
                ' Kind "1" asks for the common temporary rate; the rate and the rate-based amount
                ' are read back from the entity, so the entity must be new for each call.
                CommonDocumentPrint.CalcExpenseRatio(_Header, entity, "1", entity.TargetAmountForRate, 0)
                _Kyotu_Hiritu(2) = CDbl(entity.CostRate)
                _Kyotu_Ritubun(2) = entity.Costs

                '加算率「現場事務所」の計算
                If ImageUpComboBoxEx.SelectedValue = "0" Then
                    ' When the combo's selected value is "0", the site office rate and amount
                    ' become zero, and a later check with the same condition leaves the amount out
                    ' of the total.
                    _Genba_Hiritu(2) = 0
                    _Genba_Ritubun(2) = 0
                Else
                    ' The halved pipe-material terms apply only when the work category is A and
                    ' HalfRadioButtonEx is checked; otherwise the supplied pipe material is added
                    ' in full.
                    If _initData.WorkKubun = EstimateDivisions.WorkCategoryA.ToString("D") AndAlso HalfRadioButtonEx.Checked Then
                        _GenbaKankyo(2) = CDec(_SumChokohi(2) - _MaxExpense(0).DisposalCost - _MaxExpense(0).CommonTemporaryEx - _MaxExpense(0).SiteManagementCostsEx - _MaxExpense(0).ExpensesEx -
                        TC(_MaxExpense(0).PipeMaterialCost / 2I, 1) + TC(_MaxExpense(0).SupplyCosts_PipeMateria / 2I, 1) + _MaxExpense(0).FreeLoanMachine + _MaxExpense(0).SupplyCosts_General)

                    Else
                        _GenbaKankyo(2) = CDec(_SumChokohi(2) - _MaxExpense(0).DisposalCost - _MaxExpense(0).CommonTemporaryEx - _MaxExpense(0).SiteManagementCostsEx - _MaxExpense(0).ExpensesEx +
                    _MaxExpense(0).SupplyCosts_PipeMateria + _MaxExpense(0).FreeLoanMachine + _MaxExpense(0).SupplyCosts_General)

                    End If
                    entity = New DocumentPrintEntity
                    entity.FirstOrChange = "1"
                    entity.TargetAmountForMoney = _GenbaKankyo(2)
                    entity.TargetAmountForRate = entity.TargetAmountForMoney
                    ' Kind "4" gives the site office rate for _GenbaKankyo(2), which only category
                    ' 0's deductions reduce.
                    CommonDocumentPrint.CalcExpenseRatio(_Header, entity, "4", entity.TargetAmountForRate, 0)
                    _Genba_Hiritu(2) = CDbl(entity.CostRate)
                    _Genba_Ritubun(2) = entity.Costs
                End If

                '加算額の計算
                Dim Kasanchokohi As Decimal = 0
                ' The category 1 total and the combined slot's total are added directly to the
                ' common costs, outside any rate calculation.
                Kasanchokohi = _MaxExpense(1).TotalExpense + _MaxExpense(CombinedSlot).TotalExpense
                If ImageUpComboBoxEx.SelectedValue = "0" Then
                    _SumKyotuhi(2) = Kasanchokohi + _Kyotu_Ritubun(2)
                Else
                    _SumKyotuhi(2) = Kasanchokohi + _Kyotu_Ritubun(2) + _Genba_Ritubun(2)
                End If

                ' The net construction cost is direct cost plus all common costs; the site
                ' management and general administrative steps below build on it.
                _JunKojihi(2) = _SumChokohi(2) + _SumKyotuhi(2)

                ' 諸経費更新
                Dim sum_IppangaiJyutaku As Decimal = 0
                Dim sum_genbakanri As Decimal = 0
                Dim sum_kyotu_sizai As Decimal = 0
                Dim sum_haiki As Decimal = 0

                ' Sums nine categories, 0 to 8, so _MaxExpense needs at least nine entries;
                ' _Expense(9) is read at the end, so _Expense needs at least ten.
                For i As Integer = 0 To 8
                    sum_genbakanri += Me._MaxExpense(i).SiteManagementCostsEx + Me._MaxExpense(i).ExpensesEx + Me._MaxExpense(i).EneralAdministrativeEx
                    sum_IppangaiJyutaku += Me._MaxExpense(i).ExpensesEx + Me._MaxExpense(i).EneralAdministrativeEx
                    sum_kyotu_sizai += Me._MaxExpense(i).FreeLoanMachine + Me._MaxExpense(i).SupplyCosts_General + Me._MaxExpense(i).SupplyCosts_Digits + Me._MaxExpense(i).SupplyCosts_PipeMateria
                Next
                If _initData.WorkKubun = EstimateDivisions.WorkCategoryA.ToString("D") Then
                    ' The disposal deduction is taken from _Expense(0), not _MaxExpense(0), so the
                    ' min and max calculations subtract the same amount here. Unlike the site
                    ' office step, it does not depend on HalfRadioButtonEx.
                    sum_haiki = TC(Me._Expense(0).PipeMaterialCost / 2I, 1) + TC(Me._Expense(0).SupplyCosts_PipeMateria / 2I, 1)
                Else
                    sum_haiki = 0
                End If
                ' Raw disposal is swapped for the allowed disposal. Example: raw 50,000 (40,000 +
                ' Max 10,000) and allowed 30,000 lower the base by 20,000. Per-category
                ' management, expense and administrative amounts are removed, and supplied
                ' materials are added back.
                _GenbaKanri(2) = _JunKojihi(2) - _SumSyobunhi(2) - Max + _SyobunKeihi(2) - sum_genbakanri + sum_kyotu_sizai - sum_haiki

                '現場管理費_割合、現場管理費_率分の計算
                entity = New DocumentPrintEntity
                entity.FirstOrChange = "1"
                entity.TargetAmountForMoney = _GenbaKanri(2)
                entity.TargetAmountForRate = entity.TargetAmountForMoney
                ' Kind "2" gives the site management rate; its Costs amount is added to the net
                ' construction cost to form the construction cost.
                CommonDocumentPrint.CalcExpenseRatio(_Header, entity, "2", entity.TargetAmountForRate, 0)
                _GenKanri_Hiritu(2) = CDbl(entity.CostRate)
                _GenKanri_Ritubun(2) = entity.Costs


                '工事原価
                _KojiGenka(2) = _JunKojihi(2) + _GenKanri_Ritubun(2)

                '一般管理費等
                _IpanKanrihi(2) = _KojiGenka(2) - _SumSyobunhi(2) - Max + Me._SyobunKeihi(2) - sum_IppangaiJyutaku

                '一般管理費等_割合、一般管理費等_率分の計算
                entity = New DocumentPrintEntity
                entity.FirstOrChange = "1"
                entity.TargetAmountForMoney = _IpanKanrihi(2)
                entity.TargetAmountForRate = entity.TargetAmountForMoney
                ' Kind "3" gives the general administrative rate for a base built like the site
                ' management base: construction cost with the disposal swap, minus each category's
                ' expense and administrative amounts.
                CommonDocumentPrint.CalcExpenseRatio(_Header, entity, "3", entity.TargetAmountForRate, 0)
                _Ipan_Hiritu(2) = CDbl(entity.CostRate)
                _Ipan_Ritubun(2) = entity.Costs

                '共通保証費(率分)
                Dim keiyaku_hiritu As Decimal
                Dim supplyCostsFeeKbn As String = String.Empty
                ' keiyaku_hiritu starts at 0 and is read back as the guarantee rate after
                ' GetHosyohi. The guarantee amount, the construction cost, the administrative
                ' amount and _Expense(9).TotalExpense then go to IPankanrihikeisan with the slot-2
                ' adjustment and price entries.
                _Keiyaku_Ritubun(2) = CommonDocumentPrint.GetHosyohi(_Header, _IpanKanrihi(2), keiyaku_hiritu, supplyCostsFeeKbn, "local")
                _Keiyaku_Hiritu(2) = CDbl(keiyaku_hiritu)

                ' 最大値セット用に使うため
                CommonDocumentPrint.IPankanrihikeisan(_Header, _KojiGenka(2), _Ipan_Ritubun(2), _Keiyaku_Ritubun(2), _Ipan_Cyosei(2), _KojiKakaku(2), 0, _Expense(9).TotalExpense)

            End Using
        Catch ex As Exception
            ' Any failure is logged and then rethrown, so the caller sees the exception and the
            ' result arrays may be only partly updated.
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 一括係数(直接工事費、共通仮設費)変更イベント
    ''' </summary>
    ''' <param name="pChokuMin">直接工事費計 最小</param>
    Private Sub RecalculationMin(pChokuMin As Decimal)
        Try
            ' Same "local" data operator and transaction as in the maximum calculation, disposed
            ' when the Using block ends.
            Using dataOp As New DataOperators.ExpenseRateDataOperator("local")
                dataOp.BeginTransaction()

                '「直接工事費 計」の計算
                Dim Kasandaka As Decimal = 0

                ' Uses the same category 0 excess over standard as the maximum calculation; only
                ' the minimum direct cost passed in differs.
                Kasandaka = _Expense(0).TotalExpense - _Expense(0).Standard

                Dim Kasandaka2 = _Expense(1).TotalExpense - _Expense(1).Standard

                Dim Kasandaka3 = _Expense(CombinedSlot).TotalExpense - _Expense(CombinedSlot).Standard

                ' Slot 1 holds the minimum figures and takes its category amounts from
                ' _MinExpense.
                _SumChokohi(1) = pChokuMin + Kasandaka
                _SumJigyoSon(1) = Me._MinExpense(1).TotalExpense
                _SumSyobunhi(1) = Me._MinExpense(0).DisposalCost

                ' Min is the combined slot's disposal cost in the minimum data and is added to
                ' category 0's disposal throughout, just as Max is in the maximum calculation.
                Dim Min = (Me._MinExpense(CombinedSlot).DisposalCost)
                If _initData.WorkKubun = EstimateDivisions.WorkCategoryA.ToString("D") Then
                    _KyotuSyobun(1) = CDec(_SumChokohi(1) - _SumSyobunhi(1) + _SumJigyoSon(1) -
                    TC(_MinExpense(0).PipeMaterialCost / 2I, 1) + TC(_MinExpense(0).SupplyCosts_PipeMateria / 2I, 1) + _MinExpense(0).FreeLoanMachine + _MinExpense(0).SupplyCosts_General + _MinExpense(1).FreeLoanMachine + _MinExpense(1).SupplyCosts_General -
                    _MinExpense(0).CommonTemporaryEx - _MinExpense(0).SiteManagementCostsEx - _MinExpense(0).ExpensesEx -
                    _MinExpense(1).CommonTemporaryEx - _MinExpense(1).SiteManagementCostsEx - _MinExpense(1).ExpensesEx
                )
                Else
                    _KyotuSyobun(1) = CDec(_SumChokohi(1) - _SumSyobunhi(1) + _SumJigyoSon(1) +
                    _MinExpense(0).SupplyCosts_PipeMateria + _MinExpense(0).FreeLoanMachine + _MinExpense(0).SupplyCosts_General + _MinExpense(1).FreeLoanMachine + _MinExpense(1).SupplyCosts_General -
                    _MinExpense(0).CommonTemporaryEx - _MinExpense(0).SiteManagementCostsEx - _MinExpense(0).ExpensesEx -
                    _MinExpense(1).CommonTemporaryEx - _MinExpense(1).SiteManagementCostsEx - _MinExpense(1).ExpensesEx
                )
                End If

                ' Same 3/97 limit as for the maximum. Example: a base of 485,000 with disposal
                ' 20,000 gives a limit of 15,000, so TC(15,000, 1) is kept.
                If _Header.OrderOrgan = "11" Or _Header.OrderOrgan = "12" Then
                    If (_SumSyobunhi(1) + Min) <= 3 * _KyotuSyobun(1) / 97 Then
                        _SyobunKeihi(1) = _SumSyobunhi(1) + Min
                    Else
                        _SyobunKeihi(1) = TC(3 * _KyotuSyobun(1) / 97, 1)
                    End If
                Else
                    ' Same Double ratio test as for the maximum; a zero sum of base and disposal
                    ' makes the Decimal division throw.
                    If CDbl((_SumSyobunhi(1) + Min) / (_KyotuSyobun(1) + _SumSyobunhi(1) + Min)) <= 0.03 Then
                        _SyobunKeihi(1) = _SumSyobunhi(1) + Min
                    Else
                        _SyobunKeihi(1) = CDec(TC(CDbl(_KyotuSyobun(1) + _SumSyobunhi(1) + Min) * 0.03, 1))
                    End If
                End If

                ' The minimum disposal allowance has the same 30,000,000 ceiling.
                If _SyobunKeihi(1) > 30000000 Then
                    _SyobunKeihi(1) = 30000000
                End If

                ' The slot 1 common temporary base again uses the allowed disposal rather than the
                ' raw disposal.
                _KyotuKasetu(1) = _KyotuSyobun(1) + _SyobunKeihi(1)
                Dim entity As New DocumentPrintEntity
                entity.FirstOrChange = "1"
                entity.TargetAmountForMoney = _KyotuKasetu(1)
                entity.TargetAmountForRate = entity.TargetAmountForMoney
                ' Kind "1" again; slot 1 gets its own rate and amount from a new entity.
                CommonDocumentPrint.CalcExpenseRatio(_Header, entity, "1", entity.TargetAmountForRate, 0)
                _Kyotu_Hiritu(1) = CDbl(entity.CostRate)
                _Kyotu_Ritubun(1) = entity.Costs

                '加算率「現場事務所」の計算
                If ImageUpComboBoxEx.SelectedValue = "0" Then
                    ' Uses the same combo condition as the maximum, so the two slots never
                    ' disagree on whether the site office applies.
                    _Genba_Hiritu(1) = 0
                    _Genba_Ritubun(1) = 0
                Else
                    ' Same WorkCategoryA and HalfRadioButtonEx condition, applied to category 0 of
                    ' the minimum data.
                    If _initData.WorkKubun = EstimateDivisions.WorkCategoryA.ToString("D") AndAlso HalfRadioButtonEx.Checked Then
                        _GenbaKankyo(1) = CDec(_SumChokohi(1) - _MinExpense(0).DisposalCost - _MinExpense(0).CommonTemporaryEx - _MinExpense(0).SiteManagementCostsEx - _MinExpense(0).ExpensesEx -
                        TC(_MinExpense(0).PipeMaterialCost / 2I, 1) + TC(_MinExpense(0).SupplyCosts_PipeMateria / 2I, 1) + _MinExpense(0).FreeLoanMachine + _MinExpense(0).SupplyCosts_General)

                    Else
                        _GenbaKankyo(1) = CDec(_SumChokohi(1) - _MinExpense(0).DisposalCost - _MinExpense(0).CommonTemporaryEx - _MinExpense(0).SiteManagementCostsEx - _MinExpense(0).ExpensesEx +
                    _MinExpense(0).SupplyCosts_PipeMateria + _MinExpense(0).FreeLoanMachine + _MinExpense(0).SupplyCosts_General)

                    End If
                    entity = New DocumentPrintEntity
                    entity.FirstOrChange = "1"
                    entity.TargetAmountForMoney = _GenbaKankyo(1)
                    entity.TargetAmountForRate = entity.TargetAmountForMoney
                    ' Kind "4" site office rate for the minimum base.
                    CommonDocumentPrint.CalcExpenseRatio(_Header, entity, "4", entity.TargetAmountForRate, 0)
                    _Genba_Hiritu(1) = CDbl(entity.CostRate)
                    _Genba_Ritubun(1) = entity.Costs
                End If

                '加算額の計算
                Dim Kasanchokohi As Decimal = 0
                ' Direct additions come from category 1 and the combined slot of the minimum data.
                Kasanchokohi = _MinExpense(1).TotalExpense + _MinExpense(CombinedSlot).TotalExpense
                If ImageUpComboBoxEx.SelectedValue = "0" Then
                    _SumKyotuhi(1) = Kasanchokohi + _Kyotu_Ritubun(1)
                Else
                    _SumKyotuhi(1) = Kasanchokohi + _Kyotu_Ritubun(1) + _Genba_Ritubun(1)
                End If

                ' Net construction cost for slot 1; the later steps build on it in the same order
                ' as for slot 2.
                _JunKojihi(1) = _SumChokohi(1) + _SumKyotuhi(1)

                ' 諸経費更新
                Dim sum_IppangaiJyutaku As Decimal = 0
                Dim sum_genbakanri As Decimal = 0
                Dim sum_kyotu_sizai As Decimal = 0
                Dim sum_haiki As Decimal = 0

                ' Loops over categories 0 to 8 of _MinExpense, with the same per-category sums as
                ' the maximum calculation.
                For i As Integer = 0 To 8
                    sum_genbakanri += Me._MinExpense(i).SiteManagementCostsEx + Me._MinExpense(i).ExpensesEx + Me._MinExpense(i).EneralAdministrativeEx
                    sum_IppangaiJyutaku += Me._MinExpense(i).ExpensesEx + Me._MinExpense(i).EneralAdministrativeEx
                    sum_kyotu_sizai += Me._MinExpense(i).FreeLoanMachine + Me._MinExpense(i).SupplyCosts_General + Me._MinExpense(i).SupplyCosts_Digits + Me._MinExpense(i).SupplyCosts_PipeMateria
                Next
                If _initData.WorkKubun = EstimateDivisions.WorkCategoryA.ToString("D") Then
                    ' Again taken from _Expense(0), so this deduction is the same for minimum and
                    ' maximum.
                    sum_haiki = TC(Me._Expense(0).PipeMaterialCost / 2I, 1) + TC(Me._Expense(0).SupplyCosts_PipeMateria / 2I, 1)
                Else
                    sum_haiki = 0
                End If
                ' Same disposal swap and category adjustments as for slot 2, using Min in place of
                ' Max.
                _GenbaKanri(1) = _JunKojihi(1) - _SumSyobunhi(1) - Min + _SyobunKeihi(1) - sum_genbakanri + sum_kyotu_sizai - sum_haiki

                '現場管理費_割合、現場管理費_率分の計算
                entity = New DocumentPrintEntity
                entity.FirstOrChange = "1"
                entity.TargetAmountForMoney = _GenbaKanri(1)
                entity.TargetAmountForRate = entity.TargetAmountForMoney
                ' Kind "2" site management rate for the minimum base.
                CommonDocumentPrint.CalcExpenseRatio(_Header, entity, "2", entity.TargetAmountForRate, 0)
                _GenKanri_Hiritu(1) = CDbl(entity.CostRate)
                _GenKanri_Ritubun(1) = entity.Costs


                '工事原価
                _KojiGenka(1) = _JunKojihi(1) + _GenKanri_Ritubun(1)

                '一般管理費等
                _IpanKanrihi(1) = _KojiGenka(1) - _SumSyobunhi(1) - Min + _SyobunKeihi(1) - sum_IppangaiJyutaku

                '一般管理費等_割合、一般管理費等_率分の計算
                entity = New DocumentPrintEntity
                entity.FirstOrChange = "1"
                entity.TargetAmountForMoney = _IpanKanrihi(1)
                entity.TargetAmountForRate = entity.TargetAmountForMoney
                ' Kind "3" general administrative rate for the minimum base.
                CommonDocumentPrint.CalcExpenseRatio(_Header, entity, "3", entity.TargetAmountForRate, 0)
                _Ipan_Hiritu(1) = CDbl(entity.CostRate)
                _Ipan_Ritubun(1) = entity.Costs
                '共通保証費(率分)
                Dim keiyaku_hiritu As Decimal
                Dim supplyCostsFeeKbn As String = String.Empty
                ' The guarantee rate is read back from keiyaku_hiritu after GetHosyohi.
                ' IPankanrihikeisan then receives slot 1 values together with the same
                ' _Expense(9).TotalExpense as the maximum calculation.
                _Keiyaku_Ritubun(1) = CommonDocumentPrint.GetHosyohi(_Header, _IpanKanrihi(1), keiyaku_hiritu, supplyCostsFeeKbn, "local")
                _Keiyaku_Hiritu(1) = CDbl(keiyaku_hiritu)

                ' 最大値セット用に使うため
                CommonDocumentPrint.IPankanrihikeisan(_Header, _KojiGenka(1), _Ipan_Ritubun(1), _Keiyaku_Ritubun(1), _Ipan_Cyosei(1), _KojiKakaku(1), 0, _Expense(9).TotalExpense)
            End Using
        Catch ex As Exception
            ' Logged and rethrown exactly as in the maximum calculation.
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The handler body is empty, so a text change in CpcLumpSumTextBoxEx does nothing through this
    ''' method.
    ''' </summary>
    Private Sub CpcLumpSumTextBoxEx_TextChanged(sender As Object, e As EventArgs) Handles CpcLumpSumTextBoxEx.TextChanged

    End Sub

    ''' <summary>
    ''' Also empty; a text change in CpcGenbaTextBoxEx runs no code here.
    ''' </summary>
    Private Sub CpcGenbaTextBoxEx_TextChanged(sender As Object, e As EventArgs) Handles CpcGenbaTextBoxEx.TextChanged

    End Sub
End Class
End Namespace
