' Computes the cost breakdown for a construction estimate and writes it to Excel estimate reports.
' PrintStandardValue and PrintSurveyStandardPrice first validate input, then pick a writer based
' on _YoteiKakaku. Each writer gets template and output paths from SetReportPath, builds a header
' table, fills the cost arrays, adds a detail table and hands the DataSet to MakeExcelReport
' before opening the file. CalcDisposalCost takes one slot pNumber and walks the chain of rate
' steps in a fixed order, each step feeding the next: common temporary, site environment, site
' management, general administration, guarantee, then construction price. It shares state with the
' other members through form-level arrays indexed by that slot and through _Header, _initData and
' _Expense.
Imports Evdadex.Common
Imports Evdadex.Common.Utilities
Imports Evdadex.Common.DataOperators
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.Operation.OriginalFunctions
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Entities

Imports Tortalix.Standard.Utilities
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Logging

Namespace Forms
Partial Public Class C0080Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "定数の定義....."
#End Region

#Region "変数の定義....."
#End Region

#Region "処理概要....経費の配分計算をする."
    ''' <summary>
    ''' 
    ''' 経費の配分計算をする.....
    ''' </summary>
    ''' <param name="pExpense">経費情報(配列)</param>
    ''' <param name="pNumber">配列位置</param>
    Private Sub CalcDisposalCost(ByVal pExpense() As ExpenseCategory, ByVal pNumber As Integer)

        ' Each rate step below replaces datent with a fresh entity, so this first instance is
        ' never passed to CalcExpenseRatio.
        Dim datent As New DocumentPrintEntity              '単価ビジネスエンティティ

        ' Any exception is logged and rethrown. Leaving the Using block on an exception disposes
        ' ratedo without reaching Commit.
        Try
            ' Commit is reached only after the last step (the construction price call) has
            ' returned. A failure in any earlier step skips it.
            Using ratedo As New ExpenseRateDataOperator("local")
                '単価データオペレータ
                ratedo.BeginTransaction()

                ' *********************************
                ' *  共通費
                ' *********************************
                '共通補償費の計算

                '直接工事費の計上
                _SumChokohi(pNumber) = pExpense(0).TotalExpense
                '事業損失防止施設費の計上
                _SumJigyoSon(pNumber) = pExpense(1).TotalExpense

                '補償費（営繕・準委託）
                _SumSyobunhi(pNumber) = pExpense(0).DisposalCost

                '諸物件費（賃貸器機）
                Dim d_kasan(pNumber) As Decimal
                ' CombinedSlot is 10, so this reads pExpense(10). The expense array must hold indices
                ' 0 through 10, because index 9 is also read in the work price step.
                d_kasan(pNumber) = pExpense(CombinedSlot).DisposalCost

                '２１年度制度改正メモ：借上機械に伴う共通仮設費の積算
                If _initData.WorkKubun = EstimateDivisions.Maintenance.ToString("D") Then
                    ' 機械保全作業の場合
                    _KyotuSyobun(pNumber) = _SumChokohi(pNumber) - _SumSyobunhi(pNumber) + _SumJigyoSon(pNumber) _
                                        - TC(pExpense(0).PipeMaterialCost / 2, 1) + pExpense(0).FreeLoanMachine _
                                        + pExpense(0).SupplyCosts_General + (pExpense(0).SupplyCosts_PipeMateria / 2) _
                                        + pExpense(1).FreeLoanMachine + pExpense(1).SupplyCosts_General _
                                        - pExpense(0).CommonTemporaryEx - pExpense(0).SiteManagementCostsEx _
                                        - pExpense(0).ExpensesEx - pExpense(1).CommonTemporaryEx _
                                        - pExpense(1).SiteManagementCostsEx - pExpense(1).ExpensesEx

                Else
                    ' 機械保全作業以外の場合
                    _KyotuSyobun(pNumber) = _SumChokohi(pNumber) - _SumSyobunhi(pNumber) + _SumJigyoSon(pNumber) _
                                        + _Expense(0).FreeLoanMachine + _Expense(0).SupplyCosts_General _
                                        + _Expense(0).SupplyCosts_PipeMateria + _Expense(1).FreeLoanMachine + _Expense(1).SupplyCosts_General _
                                        - _Expense(0).CommonTemporaryEx - _Expense(0).SiteManagementCostsEx _
                                        - _Expense(0).ExpensesEx - _Expense(1).CommonTemporaryEx _
                                        - _Expense(1).SiteManagementCostsEx - _Expense(1).ExpensesEx
                End If

                '当初機関の場合の諸物件補償係費の計算
                If _Header.OrderOrgan = "11" Or _Header.OrderOrgan = "12" Then
                    '水道局
                    If _SumSyobunhi(pNumber) + d_kasan(pNumber) <= 3 * _KyotuSyobun(pNumber) / 97 Then
                        ' Water bureau organs ("11", "12"): the compensation expense keeps the
                        ' actual compensation plus d_kasan while that sum is at most 3/97 of
                        ' _KyotuSyobun. For example, with _KyotuSyobun 9,700,000 the limit is
                        ' 300,000, so a sum of 250,000 is kept as is.
                        _SyobunKeihi(pNumber) = _SumSyobunhi(pNumber) + d_kasan(pNumber)
                    Else
                        ' Above the limit, the expense becomes 3/97 of the base, passed through TC
                        ' and then Int. With a base of 9,700,000 and a sum of 400,000, it becomes
                        ' 300,000.
                        _SyobunKeihi(pNumber) = Int(TC(3 * _KyotuSyobun(pNumber) / 97, 1))
                    End If
                Else
                    '下水道局、関連事業
                    If (_SumSyobunhi(pNumber) + d_kasan(pNumber)) / (_KyotuSyobun(pNumber) + _SumSyobunhi(pNumber) + d_kasan(pNumber)) <= 0.03 Then
                        ' Other organs test the share of compensation in base plus compensation
                        ' against 3%. For example, 250,000 / (9,700,000 + 250,000) is about 2.5%,
                        ' so the 250,000 is kept. With 400,000 the share is about 3.96%, so the
                        ' next branch gives Int(10,100,000 × 0.03) = 303,000.
                        _SyobunKeihi(pNumber) = _SumSyobunhi(pNumber) + d_kasan(pNumber)
                    Else
                        ' Int：小数点以下の端数を処理（実数以下を切り捨てる）
                        _SyobunKeihi(pNumber) = Int((_KyotuSyobun(pNumber) + _SumSyobunhi(pNumber) + d_kasan(pNumber)) * 0.03)
                    End If
                End If
                ' Whichever organ branch ran, the compensation expense is then capped at
                ' 30,000,000.
                If _SyobunKeihi(pNumber) > 30000000 Then
                    _SyobunKeihi(pNumber) = 30000000
                End If
                ' The common temporary target is the base plus the capped compensation expense,
                ' not the raw compensation.
                _KyotuKasetu(pNumber) = _KyotuSyobun(pNumber) + _SyobunKeihi(pNumber)

                ' Each rate step uses the same pattern: a fresh entity, FirstOrChange "1", the
                ' same amount as both money and rate target, and a category code. Here the code is
                ' "1"; later steps use "4", "2" and "3".
                Const Cost1 As String = "1"

                ' A new entity per call keeps CostRate and Costs from an earlier category from
                ' carrying into this one.
                datent = New DocumentPrintEntity

                datent.FirstOrChange = "1"
                datent.TargetAmountForMoney = _KyotuKasetu(pNumber)
                datent.TargetAmountForRate = datent.TargetAmountForMoney
                CommonDocumentPrint.CalcExpenseRatio(_Header, datent, Cost1, datent.TargetAmountForRate, 0)
                ' The rate is read back from the entity as Double and the amount from Costs. Both
                ' are stored under pNumber for later steps and the report.
                _Kyotu_Hiritu(pNumber) = CDbl(datent.CostRate)
                _Kyotu_Ritubun(pNumber) = datent.Costs

                ' *********************************
                ' *  現場環境改善費
                ' *********************************
                '現場環境改善要件が有りの場合、現場環境改善費の率分を計算する。
                If ImageUpComboBoxEx.SelectedValue = "0" Then
                    ' With ImageUpComboBoxEx at "0", the site environment rate and amount are
                    ' zeroed and _GenbaKankyo is not recomputed for this slot.
                    _Genba_Hiritu(pNumber) = 0
                    _Genba_Ritubun(pNumber) = 0
                Else
                    ' Maintenance work with HalfRadioButtonEx checked subtracts half the pipe
                    ' material cost and adds half its supply cost. Otherwise the pipe supply cost
                    ' is added in full and the material cost is not subtracted.
                    If _initData.WorkKubun = EstimateDivisions.Maintenance.ToString("D") AndAlso HalfRadioButtonEx.Checked = True Then
                        '機械保全作業かつ労働対策を実施する場合
                        _GenbaKankyo(pNumber) = _SumChokohi(pNumber) - pExpense(0).DisposalCost _
                                                                    - pExpense(0).CommonTemporaryEx _
                                                                    - pExpense(0).SiteManagementCostsEx _
                                                                    - pExpense(0).ExpensesEx _
                                                                    - (pExpense(0).PipeMaterialCost / 2) _
                                                                    + (pExpense(0).SupplyCosts_PipeMateria / 2) _
                                                                    + pExpense(0).FreeLoanMachine _
                                                                    + pExpense(0).SupplyCosts_General
                    Else
                        'それ以外の場合
                        ' *  現場環境改善費 = 	「直接工事費」－ 「補償費」－「共通仮設費（率比例分）」
                        ' * 　　　　　　　　　　　　　－「現場管理費（率計上分）」－「一般管理費等（率計上分）」
                        ' * 　　　　　　　　　　　　　＋「機械経費（管関係）」＋「機械経費（賃貸器機）」＋「機械経費（営繕）」
                        _GenbaKankyo(pNumber) = _SumChokohi(pNumber) - pExpense(0).DisposalCost _
                                                        - pExpense(0).CommonTemporaryEx _
                                                        - pExpense(0).SiteManagementCostsEx _
                                                        - pExpense(0).ExpensesEx _
                                                        + pExpense(0).SupplyCosts_PipeMateria _
                                                        + pExpense(0).FreeLoanMachine _
                                                        + pExpense(0).SupplyCosts_General '課題管理番号553　ここから

                    End If

                    ' Category "4" turns the site environment target into a rate and an amount in
                    ' the same way as category "1".
                    Const Cost4 As String = "4"

                    datent = New DocumentPrintEntity

                    datent.FirstOrChange = "1"
                    datent.TargetAmountForMoney = _GenbaKankyo(pNumber)
                    datent.TargetAmountForRate = datent.TargetAmountForMoney
                    CommonDocumentPrint.CalcExpenseRatio(_Header, datent, Cost4, datent.TargetAmountForRate, 0)
                    _Genba_Hiritu(pNumber) = CDbl(datent.CostRate)
                    _Genba_Ritubun(pNumber) = datent.Costs

                End If

                ' Sums the TotalExpense of pExpense(1) and the CombinedSlot entry.
                ' pExpense(1).TotalExpense was also stored in _SumJigyoSon above.
                Dim sum_expense_kasan As Decimal
                sum_expense_kasan = 0
                '   *諸物件費（賃貸機器）(11)　諸物件費（賃貸機器）(12)（和事務）
                sum_expense_kasan = pExpense(1).TotalExpense + pExpense(CombinedSlot).TotalExpense

                ' *********************************
                ' *  共通費（計）
                ' *********************************
                If ImageUpComboBoxEx.SelectedValue = "0" Then
                    ' When the value is "0", _Genba_Ritubun was zeroed above, so both branches
                    ' give the same total for that case.
                    _SumKyotuhi(pNumber) = sum_expense_kasan + _Kyotu_Ritubun(pNumber) '課題管理番号448
                Else
                    _SumKyotuhi(pNumber) = sum_expense_kasan + _Kyotu_Ritubun(pNumber) + _Genba_Ritubun(pNumber) '課題管理番号448
                End If

                ' *********************************
                ' *  純工事費
                ' *********************************
                _JunKojihi(pNumber) = _SumChokohi(pNumber) + _SumKyotuhi(pNumber)

                ' *********************************
                ' *  現場管理費
                ' *********************************
                '経費の工事価格との比較

                Dim kasansum As Decimal
                ' Collects the "Ex" site management, expense and general administration amounts of
                ' categories 0 to 8. These are subtracted from the site management target below.
                kasansum = 0

                '===============一般管理費に計上するもの
                Dim ipanhi As Decimal
                ' Collects only the expense and general administration "Ex" amounts. This total is
                ' subtracted from the general administration target, so site management "Ex"
                ' amounts stay in that base.
                ipanhi = 0

                '===============工事原価に計上するもの
                Dim genbahi As Decimal
                ' Machine costs of categories 0 to 8 are added back into the site management
                ' target.
                genbahi = 0

                '▲工事価格から減じるもの
                Dim kojikakakusub As Decimal
                ' Only maintenance work makes this nonzero: half of _Expense(0) pipe material plus
                ' pipe supply cost. This line and the non-maintenance _KyotuSyobun branch read the
                ' _Expense field, not pExpense, so they follow the parameter only because the
                ' writers here pass _Expense.
                kojikakakusub = 0

                ' Only categories 0 to 8 are summed. Index 9 is used only in the work price step,
                ' and index 10 is reached through CombinedSlot.
                For k As Integer = 0 To 8
                    ' 現場管理費、一般管理費等
                    kasansum = kasansum + pExpense(k).SiteManagementCostsEx + pExpense(k).ExpensesEx + pExpense(k).EneralAdministrativeEx

                    ' 一般管理費（共通）のために追記
                    ipanhi = ipanhi + pExpense(k).ExpensesEx + pExpense(k).EneralAdministrativeEx

                    '機械経費（賃貸機器）、機械経費（営繕）、機械経費（積雪）、機械経費（管関係）
                    genbahi = genbahi + pExpense(k).FreeLoanMachine + pExpense(k).SupplyCosts_General + pExpense(k).SupplyCosts_Digits + pExpense(k).SupplyCosts_PipeMateria
                Next

                '台船損料
                If _initData.WorkKubun = EstimateDivisions.Maintenance.ToString("D") Then
                    '機械保全作業の場合
                    kojikakakusub = kojikakakusub + (_Expense(0).PipeMaterialCost + _Expense(0).SupplyCosts_PipeMateria) / 2
                Else
                    '機械保全作業以外の場合
                    kojikakakusub = 0
                End If

                '************************現場管理費
                _GenbaKanri(pNumber) = _JunKojihi(pNumber) - _SumSyobunhi(pNumber) - d_kasan(pNumber) + _SyobunKeihi(pNumber) - kasansum + genbahi - kojikakakusub

                ' *********************************
                ' * '現場管理費（率）
                ' *********************************
                Const Cost2 As String = "2"

                ' Category "2" gets the site management target computed just above. For example,
                ' _JunKojihi 20,000,000, compensation 400,000, d_kasan 0, _SyobunKeihi 303,000,
                ' kasansum 500,000, genbahi 200,000 and no pipe deduction give 20,000,000 −
                ' 400,000 + 303,000 − 500,000 + 200,000 = 19,603,000.
                datent = New DocumentPrintEntity

                datent.FirstOrChange = "1"
                datent.TargetAmountForMoney = _GenbaKanri(pNumber)
                datent.TargetAmountForRate = datent.TargetAmountForMoney
                CommonDocumentPrint.CalcExpenseRatio(_Header, datent, Cost2, datent.TargetAmountForRate, 0)
                _GenKanri_Hiritu(pNumber) = CDbl(datent.CostRate)
                _GenKanri_Ritubun(pNumber) = datent.Costs

                ' *********************************
                ' *  工事原価
                ' *********************************
                _KojiGenka(pNumber) = _JunKojihi(pNumber) + _GenKanri_Ritubun(pNumber)

                ' *********************************
                ' *  一般管理費等
                ' *********************************
                _IpanKanrihi(pNumber) = _KojiGenka(pNumber) - _SumSyobunhi(pNumber) - d_kasan(pNumber) + _SyobunKeihi(pNumber) - ipanhi

                ' *********************************
                ' *  一般管理費等（率）
                ' *********************************
                Const Cost3 As String = "3"
                ' Category "3" gets the general administration target, which is _KojiGenka less
                ' compensation and d_kasan, plus the capped compensation expense, minus ipanhi.
                datent = New DocumentPrintEntity

                datent.FirstOrChange = "1"
                datent.TargetAmountForMoney = _IpanKanrihi(pNumber)
                datent.TargetAmountForRate = datent.TargetAmountForMoney
                CommonDocumentPrint.CalcExpenseRatio(_Header, datent, Cost3, datent.TargetAmountForRate, 0)
                _Ipan_Hiritu(pNumber) = CDbl(datent.CostRate)
                _Ipan_Ritubun(pNumber) = datent.Costs


                ' *********************************
                ' *  保証費
                ' *********************************
                Dim hosyohiRate As Decimal = 0
                ' hosyohiRate and hosyohiName start at zero and empty and are read back after
                ' GetHosyohi. The guarantee amount itself comes from the return value, based on
                ' _IpanKanrihi.
                Dim hosyohiName As String = String.Empty
                _Keiyaku_Ritubun(pNumber) = CommonDocumentPrint.GetHosyohi(_Header, _IpanKanrihi(pNumber), hosyohiRate, hosyohiName, "local")
                ' _KeiyakuName is one shared field, not an array, so the last slot calculated sets
                ' the name shown.
                _KeiyakuName = hosyohiName
                _Keiyaku_Hiritu(pNumber) = CDbl(hosyohiRate)


                ' *********************************
                ' *  工事価格計算
                ' *********************************

                CommonDocumentPrint.IPankanrihikeisan(_Header, _KojiGenka(pNumber), _Ipan_Ritubun(pNumber), _Keiyaku_Ritubun(pNumber), _Ipan_Cyosei(pNumber), _KojiKakaku(pNumber), 0, pExpense(9).TotalExpense)

                ' The preceding IPankanrihikeisan call gets the cost, general administration and
                ' guarantee amounts and pExpense(9).TotalExpense, and receives the adjustment and
                ' construction price slots for pNumber.
                ratedo.Commit()

            End Using

        Catch ex As Exception
            ' Passes the error up after logging, so the calling writer does not build a report
            ' from a half-filled slot.
            Logger.WriteError(ex)
            Throw ex

        End Try

    End Sub
#End Region

#Region "処理概要....標準単価表を作成する.."
    ''' <summary>
    ''' 
    ''' 標準単価表を作成する.....
    ''' </summary>
    Private Sub PrintStandardValue()
        ' Only ArgumentException is caught and logged here. Other exceptions leave this method
        ' unlogged at this level.
        Try
            '入力チェック処理
            If InputPrintInformation() Then
                ' InputPrintInformation returns True when errors were found, so no report is
                ' built.
                Exit Sub
            End If

            ' A positive _YoteiKakaku selects the inverse-calculation writer. SetReportPath checks
            ' the same field to pick template E0005 over E0001, so the detail layout and the
            ' template agree.
            If _YoteiKakaku > 0 Then
                '帳票出力処理
                WritePrintStandardValue1()
            Else
                '帳票出力処理
                WritePrintStandardValue()
            End If


        Catch ex As System.ArgumentException
            Logger.WriteError(ex)
            Throw ex

        End Try

    End Sub
#End Region

#Region "処理概要....調査基準価格での標準単価表を作成する.."
    ''' <summary>
    ''' 
    ''' 標準単価表を作成する.....
    ''' </summary>
    Private Sub PrintSurveyStandardPrice()
        ' Same flow as PrintStandardValue, but for the survey base price reports.
        Try
            '入力チェック処理
            If InputPrintInformation() Then
                Exit Sub
            End If

            ' The survey variant also branches on _YoteiKakaku; SetReportPath uses it to choose
            ' E0006 or E0002.
            If _YoteiKakaku > 0 Then
                '帳票出力処理
                WriteSurveyStandardPrice1()
            Else
                '帳票出力処理
                WriteSurveyStandardPrice()
            End If


        Catch ex As System.ArgumentException
            Logger.WriteError(ex)
            Throw ex

        End Try

    End Sub
#End Region

#Region "処理概要....入力チェック処理."
    ''' <summary>
    ''' 
    ''' 入力チェック処理.....
    ''' </summary>
    Private Function InputPrintInformation() As Boolean
        ' True means errors exist, which is the reverse of a success flag. Callers stop printing
        ' on True.
        Dim blnRtn As Boolean = False
        Try
            '入力チェック処理
            Me.ClearInputError(Me)
            ' Required-field errors come from CheckRequired. RelationCheck gets the same list
            ' ByRef so it can append to it.
            Dim inputerror As InputErrors

            inputerror = Me.CheckRequired(Me)

            RelationCheck(inputerror)

            ' Any error shows the error screen; otherwise the screen is closed so errors from an
            ' earlier attempt do not stay on display.
            If inputerror.Count > 0 Then

                blnRtn = True

                'エラーが存在する場合はエラー画面にエラーを表示
                InputErrorScreen.Display(inputerror, Me, False)
            Else
                '（2018.02.08）標準単価を右クリックから印刷する場合はエラーメッセージは表示しない.
                InputErrorScreen.Close()
            End If

        Catch ex As System.ArgumentException
            ' The ArgumentException is logged and not rethrown. If it happens before blnRtn is
            ' set, False is returned and printing goes ahead.
            Logger.WriteError(ex)
        End Try

        Return blnRtn

    End Function
#End Region

#Region "相関チェックをする."
    ''' <summary>
    ''' 
    ''' 相関チェックをする...
    ''' </summary>
    Private Sub RelationCheck(ByRef inputerror As InputErrors)

        If IsNumeric(SyouhiZeiTextBoxEx.Text) = False Then
        End If

        If IsNumeric(MaeKinRituTextBoxEx.Text) = False Then
        End If

        If IsNumeric(JikiHoseiTextBoxEx.Text) = False Then
        End If

        If IsNumeric(TeityoTakasaTextBoxEx.Text) = False Then
        End If

        If IsNumeric(KyotuKasetuTouTextBoxEx.Text) = False Then
        End If

        If IsNumeric(GenbaKanriTouTextBoxEx.Text) = False Then
        End If

        If IsNumeric(ImageUpKeiTouTextBoxEx.Text) = False Then
        End If

        If IsNumeric(IppanKanriTouTextBoxEx.Text) = False Then
        End If

        If IsNumeric(YoteiKakakuTextBoxEx.Text) = False Then
        End If

    End Sub
#End Region

#Region "処理概要....標準単価表帳票出力処理.."
    ''' <summary>
    ''' 
    ''' 標準単価表帳票を出力する.....
    ''' </summary>
    Private Sub WritePrintStandardValue()
        ' The DataSet holds two tables, header then detail, in the order they are added, and is
        ' handed to MakeExcelReport.
        Dim ds As New System.Data.DataSet
        ' This DataTable is replaced by MakeStandardValueTitle's result before first use.
        Dim dt As New System.Data.DataTable
        Try

            ' Passed to MakeExcelReport empty.
            Dim dList As New System.Collections.ArrayList

            '-------------------------------------------------------------------------------
            'Excelファイルを読み込む
            '-------------------------------------------------------------------------------
            '２てきめん
            Dim inputfile As String = String.Empty
            Dim outputfile As String = String.Empty
            ' ReportKbn 0 selects the standard estimate templates. The paths stay empty if the
            ' code master lookup returns no rows.
            SetReportPath(inputfile, outputfile, ReportKbn:=0)
            '-------------------------------------------------------------------------------
            'ヘッダデータ群を作成する
            '-------------------------------------------------------------------------------
            dt = MakeStandardValueTitle(_Header)
            ' The header table goes into the DataSet first; the detail table is added after the
            ' costs are calculated.
            ds.Tables.Add(dt)

            '２てきめん
            '-------------------------------------------------------------------------------
            '価格を取得する...
            '-------------------------------------------------------------------------------
            MakePrintDetal()
            ' Runs after MakePrintDetal and fills the index-0 slots of the cost arrays before the
            ' detail table is built.
            CalcDisposalCost(_Expense, 0)
            ' Built only after CalcDisposalCost has filled slot 0.
            dt = MakeStandardValueDetail()
            ds.Tables.Add(dt)

            '２てきめん
            MakeExcelReport(ds, inputfile, outputfile, False, dList)
            '-------------------------------------------------------------------------------
            'Excelファイルを開く
            '-------------------------------------------------------------------------------
            OutputReport.FileOpen(outputfile)

            'メモリ解放処理
            ds.Dispose()

        Catch ex As System.ArgumentException
            ' Only ArgumentException is logged and rethrown here; other exceptions pass through
            ' without logging at this level.
            Logger.WriteError(ex)
            Throw ex

        End Try

    End Sub

    ''' <summary>
    ''' 
    ''' 標準単価表帳票を出力する.....
    ''' </summary>
    Private Sub WritePrintStandardValue1()
        Dim ds As New System.Data.DataSet
        Dim dt As New System.Data.DataTable
        Try

            Dim dList As New System.Collections.ArrayList

            '-------------------------------------------------------------------------------
            'Excelファイルを読み込む
            '-------------------------------------------------------------------------------
            '２てきめん
            Dim inputfile As String = String.Empty
            Dim outputfile As String = String.Empty
            ' The same ReportKbn 0 is used, but with a positive _YoteiKakaku it resolves to
            ' template E0005.
            SetReportPath(inputfile, outputfile, ReportKbn:=0)
            '-------------------------------------------------------------------------------
            'ヘッダデータ群を作成する
            '-------------------------------------------------------------------------------
            dt = MakeStandardValueTitle1(_Header)
            ' Uses the "1" header builder, which matches the E0005 template chosen for a positive
            ' _YoteiKakaku.
            ds.Tables.Add(dt)

            '２てきめん
            '-------------------------------------------------------------------------------
            '価格を取得する...
            '-------------------------------------------------------------------------------
            MakePrintDetal()

            '挿入
            Dim directmin As Decimal = InverseCalculationDirectMin()

            ' Direct supply work uses the minimum as the maximum and skips the second inverse
            ' calculation. Here WorkKubun is compared numerically, whereas CalcDisposalCost
            ' compares strings.
            Dim directmax As Decimal = 0
            If CDbl(_initData.WorkKubun) = EstimateDivisions.DirectSupply Then
                directmax = directmin
            Else
                directmax = InverseCalculationDirectMax(directmin)
            End If
            ' Both recalculations run before MakeStandardValueDetail1 builds the detail table.
            RecalculationMin(directmin)
            RecalculationMax(directmax)

            ' Built after both recalculations.
            dt = MakeStandardValueDetail1()
            ds.Tables.Add(dt)

            '２てきめん
            MakeExcelReport(ds, inputfile, outputfile, False, dList)
            '-------------------------------------------------------------------------------
            'Excelファイルを開く
            '-------------------------------------------------------------------------------
            OutputReport.FileOpen(outputfile)

            'メモリ解放処理
            ds.Dispose()

        Catch ex As System.ArgumentException
            Logger.WriteError(ex)
            Throw ex

        End Try

    End Sub


#End Region

#Region "処理概要....単価表帳票出力処理.."
    ''' <summary>
    ''' 
    ''' 単価表帳票を出力する.....
    ''' </summary>
    Private Sub WriteSurveyStandardPrice()
        Dim ds As New System.Data.DataSet
        Dim dt As New System.Data.DataTable
        Try

            ' Passed to MakeExcelReport empty, as in the other writers.
            Dim dList As New System.Collections.ArrayList

            '-------------------------------------------------------------------------------
            'Excelファイルを読み込む
            '-------------------------------------------------------------------------------
            '２てきめん
            Dim inputfile As String = String.Empty
            Dim outputfile As String = String.Empty
            ' ReportKbn 1 selects the survey base price templates and the output name suffix.
            SetReportPath(inputfile, outputfile, ReportKbn:=1)
            '-------------------------------------------------------------------------------
            'ヘッダデータ群を作成する
            '-------------------------------------------------------------------------------
            dt = MakeSurveyStandardPriceHeader(_Header)
            ds.Tables.Add(dt)

            '２てきめん
            '-------------------------------------------------------------------------------
            '価格を取得する...
            '-------------------------------------------------------------------------------
            MakePrintDetal()
            ' As in the standard writer, slot 0 is calculated before the detail table is built.
            CalcDisposalCost(_Expense, 0)
            ' Built from the slot-0 results just calculated.
            dt = MakeSurveyStandardPriceDetail()
            ds.Tables.Add(dt)

            '２てきめん
            MakeExcelReport(ds, inputfile, outputfile, False, dList)
            '-------------------------------------------------------------------------------
            'Excelファイルを開く
            '-------------------------------------------------------------------------------
            OutputReport.FileOpen(outputfile)

            'メモリ解放処理
            ds.Dispose()

        Catch ex As System.ArgumentException
            Logger.WriteError(ex)
            Throw ex

        End Try

    End Sub

    ''' <summary>
    ''' 
    ''' 単価表帳票を出力する.....
    ''' </summary>
    Private Sub WriteSurveyStandardPrice1()
        Dim ds As New System.Data.DataSet
        Dim dt As New System.Data.DataTable
        Try

            Dim dList As New System.Collections.ArrayList

            '-------------------------------------------------------------------------------
            'Excelファイルを読み込む
            '-------------------------------------------------------------------------------
            '２てきめん
            Dim inputfile As String = String.Empty
            Dim outputfile As String = String.Empty
            ' ReportKbn 1 with a positive _YoteiKakaku resolves to template E0006.
            SetReportPath(inputfile, outputfile, ReportKbn:=1)
            '-------------------------------------------------------------------------------
            'ヘッダデータ群を作成する
            '-------------------------------------------------------------------------------
            dt = MakeSurveyStandardPriceHeader1(_Header)
            ' Uses the "1" survey header builder, which matches the E0006 template.
            ds.Tables.Add(dt)

            '２てきめん
            '-------------------------------------------------------------------------------
            '価格を取得する...
            '-------------------------------------------------------------------------------
            MakePrintDetal()

            '挿入
            Dim directmin As Decimal = InverseCalculationDirectMin()

            ' Unlike WritePrintStandardValue1, this calls InverseCalculationDirectMax for every
            ' work division, including direct supply.
            Dim directmax As Decimal = InverseCalculationDirectMax(directmin)
            ' Both recalculations run before MakeSurveyStandardPriceDetail1 builds the detail
            ' table.
            RecalculationMin(directmin)
            RecalculationMax(directmax)


            ' Built after both recalculations.
            dt = MakeSurveyStandardPriceDetail1()
            ds.Tables.Add(dt)

            '２てきめん
            MakeExcelReport(ds, inputfile, outputfile, False, dList)
            '-------------------------------------------------------------------------------
            'Excelファイルを開く
            '-------------------------------------------------------------------------------
            OutputReport.FileOpen(outputfile)

            'メモリ解放処理
            ds.Dispose()

        Catch ex As System.ArgumentException
            Logger.WriteError(ex)
            Throw ex

        End Try

    End Sub

#End Region

#Region "処理概要....レポートパス取得処理.."
    ''' <summary>
    ''' 
    ''' レポートパス取得処理.....
    ''' </summary>
    Private Sub SetReportPath(ByRef inputfile As String, _
                              ByRef outputfile As String, _
                              ByVal ReportKbn As Integer _
                              )
        ' Holds the output name: construction number plus a suffix that differs only between
        ' ReportKbn 0 and 1.
        Dim OutputSheetName As String   '「_」の前の文字を格納
        Try
            Dim dt As System.Data.DataTable
            ' Only checks that the code master returned any rows; row contents are not read. With
            ' no rows, or with a ReportKbn other than 0 or 1, both paths keep the caller's values.
            dt = GetReportPath()
            If Not dt Is Nothing Then
                If dt.Rows.Count > 0 Then

                    ' Case 0 picks E0005 or E0001, and case 1 picks E0006 or E0002, depending on
                    ' whether _YoteiKakaku is positive.
                    Select Case ReportKbn
                        Case 0
                            '通常標準単価
                            '１ページにまとまったパターン
                            If _YoteiKakaku > 0 Then

                                'With kjushohyo型に出力する
                                OutputSheetName = _initData.ConstructionNumber + "_工事見積書"

                                ' Template E0005 is for a positive _YoteiKakaku; the output name
                                ' is the same in both branches.
                                inputfile = MakeReportTemplatePath("E0005_ReportTemplate.xlsx")
                                outputfile = MakeOutputReportDirectory(_initData.ConstructionNumber, OutputSheetName)

                            Else
                                'With kjushohyo型に出力する
                                OutputSheetName = _initData.ConstructionNumber + "_工事見積書"

                                inputfile = MakeReportTemplatePath("E0001_ReportTemplate.xlsx")
                                outputfile = MakeOutputReportDirectory(_initData.ConstructionNumber, OutputSheetName)

                            End If

                        ' Survey reports get the "（調査基準価格）" suffix in both branches, so only the
                        ' template differs.
                        Case 1
                            '調査基準価格の場合
                            If _YoteiKakaku > 0 Then
                                'With kjushohyo型に出力する
                                OutputSheetName = _initData.ConstructionNumber + "_工事見積書（調査基準価格）"

                                inputfile = MakeReportTemplatePath("E0006_ReportTemplate.xlsx")
                                outputfile = MakeOutputReportDirectory(_initData.ConstructionNumber, OutputSheetName)
                            Else

                                'Without kjushohyo型に出力する
                                OutputSheetName = _initData.ConstructionNumber + "_工事見積書（調査基準価格）"

                                ' Template E0002 is for a _YoteiKakaku of zero or less.
                                inputfile = MakeReportTemplatePath("E0002_ReportTemplate.xlsx")

                                outputfile = MakeOutputReportDirectory(_initData.ConstructionNumber, OutputSheetName)
                            End If
                    End Select

                End If
            End If
        Catch ex As Exception
            ' Failures are logged and rethrown, so the writer stops before MakeExcelReport.
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

#End Region

#Region "処理概要....レポートパス取得する処理.."

    ''' <summary>
    ''' 
    ''' レポートパス取得する処理.....
    ''' </summary>
    ''' <returns></returns>
    Private Function GetReportPath() As System.Data.DataTable
        Dim dt As System.Data.DataTable = Nothing
        Try
            Using dataOpe As New CodeDataMasterDataOperator("local")
                ' Reads code "ZZA03002", sub-code "02". The operator is disposed when the Using
                ' block ends, and Nothing is returned if the lookup yields nothing.
                dt = GetCodeMasterDataList(dataOpe, "ZZA03002", "02")
            End Using
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
        Return dt
    End Function

#End Region

#Region "処理概要....EXCELレポート作成処理.."

    ''' <summary>
    ''' 
    ''' EXCELレポート作成処理.....
    ''' </summary>
    ''' <param name="reportData"></param>
    ''' <param name="templateFileName"></param>
    ''' <param name="outputFileName"></param>
    Private Sub MakeExcelReport(ByVal reportData As DataSet, _
                                ByVal templateFileName As String, _
                                ByVal outputFileName As String, _
                                ByVal MultiOutput As Boolean, _
                                Optional ByVal dList As System.Collections.ArrayList = Nothing)

        'Excelレポートクラスのインスタンス化
        Dim objOutReport As New OutputReport

        'コンフィグシート読込
        objOutReport.ReadConfig(templateFileName, ConfigSheetName)

        ' ReadConfig runs before this Try, so a failure reading the config sheet is not logged
        ' here.
        Try
            'データ書込
            objOutReport.MultiExecuteWrite(reportData, outputFileName, templateFileName, dList, MultiOutput)
        Catch ex As Exception
            ' Write failures are logged and rethrown, so the caller does not open a file that was
            ' never written.
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub


#End Region

#Region "処理概要....標準単価タイトルを作成する.."
    ''' <summary>
    ''' 
    ''' 標準単価タイトルを作成する.....
    ''' </summary>
    ''' <param name="ent">ヘッダ情報エンティティ</param>
    ''' <returns>データテーブル</returns>
    Private Function MakeStandardValueTitle(ByVal ent As DocumentPrintEntity) As System.Data.DataTable
        ' One-row table named "M_HEADER" with fourteen String columns, filled from the header
        ' entity and form controls.
        Dim dt As New System.Data.DataTable("M_HEADER")

        Try

            'データテーブル項目
            dt.Columns.Add("Title", GetType(String))
            dt.Columns.Add("Tousyo", GetType(String))
            dt.Columns.Add("KojiNo", GetType(String))
            dt.Columns.Add("KojiName", GetType(String))
            dt.Columns.Add("KojiBasho", GetType(String))
            dt.Columns.Add("Hacchu", GetType(String))
            dt.Columns.Add("Kousyu", GetType(String))
            dt.Columns.Add("Area", GetType(String))
            dt.Columns.Add("AreaHosei", GetType(String))
            dt.Columns.Add("Kaizen", GetType(String))
            dt.Columns.Add("Maebarai", GetType(String))
            dt.Columns.Add("HosyoHi", GetType(String))
            dt.Columns.Add("TanTekYmd", GetType(String))
            dt.Columns.Add("SeaTran", GetType(String))

            ' KojiNo below gets a leading apostrophe. Tousyo comes from the combo box's selected
            ' item rather than the entity.
            Dim dr As System.Data.DataRow = dt.NewRow()

            'タイトル
            dr("Title") = "工　事　見　積　書"

            '当初機関の名称を引当てる
            dr("Tousyo") = TosyoHenkoComboBoxEx.SelectedItem

            '工事No
            dr("KojiNo") = "'" & ent.ConstructionNumber.ToString

            '工事名
            dr("KojiName") = ent.KojiName.ToString
            '工事場所
            dr("KojiBasho") = ent.KojiPlace.ToString
            '発注機関
            dr("Hacchu") = ent.OrderOrganName.ToString
            '工種
            dr("Kousyu") = ent.KousyuName.ToString
            '地区
            dr("Area") = ent.AreaName.ToString

            '地区係数
            dr("AreaHosei") = ent.TikuHoseiName.ToString
            '改善要件
            dr("Kaizen") = ent.ImageUpName.ToString

            '前金払い
            dr("Maebarai") = ent.BeforPayRate.ToString

            '保証費
            dr("HosyoHi") = ent.HosyouName.ToString

            '作成日付
            dr("TanTekYmd") = ChangeWareki(ent.TanTekYmd.ToString)


            ' SeaCorrectionName is assigned directly, without the ToString used for the other
            ' fields.
            dr("SeaTran") = ent.SeaCorrectionName

            ' Only this single row is added.
            dt.Rows.Add(dr)

        Catch ex As System.ArgumentException
            ' Only ArgumentException is logged and rethrown here.
            Logger.WriteError(ex)
            Throw ex
        End Try

        ' The table is returned with its single row to the writer, which adds it to the DataSet
        ' first.
        Return dt

    End Function

#End Region

End Class
End Namespace
