' Loads one construction record for the current `_initData` and fills the form with it. It applies
' work-type and correction-rate defaults, builds a fresh `_Header` entity from row 0 of the
' record, and renders expense totals from the shared `_Expense` array into two group boxes.
' `_initData` selects the records, `_Expense` supplies every amount shown, and `_Header` is the
' result handed to the `CommonDocumentPrint` helpers. `_Expense` must already hold its entries
' before `GetConstractionDataMain` runs, because that method tests `_Expense(9)` to choose the
' lump-sum default. Every data fetch opens its own operator on the "local" connection inside a
' `Using` block, so the operator is disposed even when the query throws.
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Controls
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.DataOperators

Namespace Forms
    Partial Public Class C0080Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "인코지 작성"
#Region "Constに設定"
        '文字サイズ
#End Region
#Region "Private 変数"
#End Region
#Region "機能メソッド"
#Region "工事データの取得"
        ''' <summary>
        ''' Main load routine. Fetches the record, shows it in the controls, normalises the
        ''' correction-rate boxes, and then rebuilds `_Header`. Any failure in a conversion or a
        ''' helper call is logged and passed on to the caller. When that happens, the controls
        ''' already changed stay as they are and `_Header` may be only partly filled.
        ''' </summary>
        Private Sub GetConstractionDataMain()

            Try
                '工事データの取得
                Dim constractionDt As DataTable = Nothing
                ' May return a table with no rows, in which case the whole display and header step
                ' below is skipped and `_Header` keeps its previous value.
                constractionDt = GetConstractionData()

                If constractionDt IsNot Nothing AndAlso _
                constractionDt.Rows.Count > 0 Then
                    'データをコントロールに表示

                    DisplayData(Me, constractionDt, New Control() {TyokuKojiGroupBox, _
                                                                   KyotuTumiGroupBox, _
                                                                   KeihiHoseiGroupBox})
                    ' Defaults are set before the `Select Case` so that work type "4" can override
                    ' them. Every other work type ends with all selected, half cleared and the
                    ' image group hidden.
                    AllRadioButtonEx.Checked = True
                    HalfRadioButtonEx.Checked = False
                    ImageUpGroupBox.Visible = False

                    ' Work type "4" is the only case that shows the image group and switches to
                    ' the half option. A value outside "1" to "4" leaves the `KojiKbnTextBoxEx`
                    ' text as `DisplayData` set it.
                    Select Case (_initData.WorkKubun)
                        Case "1" '一般土木
                            KojiKbnTextBoxEx.Text = "一般土木"
                        Case "2" '治山・林道
                            KojiKbnTextBoxEx.Text = "治山・林道"
                        Case "3" '土地改良
                            KojiKbnTextBoxEx.Text = "土地改良"
                        Case "4" '上水道
                            KojiKbnTextBoxEx.Text = "上水道"
                            ImageUpGroupBox.Visible = True
                            HalfRadioButtonEx.Checked = True
                    End Select

                    ' The same rule holds for each correction-rate box here and below: empty or
                    ' non-numeric text is replaced by the default, and numeric text is kept.
                    ' `IsNumeric` also accepts forms such as "92.5", so a decimal entry survives
                    ' unchanged.
                    If CpcChokuTextBoxEx.Text.Equals(String.Empty) Then
                        '未入力なら「97」を表示する
                        CpcChokuTextBoxEx.Text = "97"
                    Else
                        If Not IsNumeric(CpcChokuTextBoxEx.Text) Then
                            '数字以外が入力されていたら「97」を表示する
                            CpcChokuTextBoxEx.Text = "97"
                        End If
                    End If
                    If CpcKasetuTextBoxEx.Text.Equals(String.Empty) Then
                        '未入力なら「90」を表示する
                        CpcKasetuTextBoxEx.Text = "90"
                    Else
                        If Not IsNumeric(CpcKasetuTextBoxEx.Text) Then
                            '数字以外が入力されていたら「90」を表示する
                            CpcKasetuTextBoxEx.Text = "90"
                        End If
                    End If
                    If CpcGenbaTextBoxEx.Text.Equals(String.Empty) Then
                        '未入力なら「90」を表示する
                        CpcGenbaTextBoxEx.Text = "90"
                    Else
                        If Not IsNumeric(CpcGenbaTextBoxEx.Text) Then
                            '数字以外が入力されていたら「90」を表示する
                            CpcGenbaTextBoxEx.Text = "90"
                        End If
                    End If

                    ' The general-management default depends on the ordering body code. For
                    ' example, a `hatyu` of "7" converts to 7, which is below 10, so the default
                    ' is "55", while "12" keeps "75". An empty or non-numeric `hatyu` makes `CInt`
                    ' throw, which aborts the load through the `Catch`.
                    Dim CpcIpan As String = "75"
                    If CInt(constractionDt.Rows(0).Item("hatyu").ToString) < 10 Then
                        CpcIpan = "55"
                    End If
                    If CpcIppanTextBoxEx.Text.Equals(String.Empty) Then
                        '未入力なら「75」(発注が10未満なら「55」)を表示する
                        CpcIppanTextBoxEx.Text = CpcIpan
                    Else
                        If Not IsNumeric(CpcIppanTextBoxEx.Text) Then
                            '数字以外が入力されていたら「75」(発注が10未満なら「55」)を表示する
                            CpcIppanTextBoxEx.Text = CpcIpan
                        End If
                    End If
                    '一括計上価格
                    If _Expense(9).TotalExpense <> 0 Then
                        ' A non-zero lump sum in `_Expense(9)` pre-fills 92 and highlights the box
                        ' and label so the user replaces it with the notified value.
                        ' `CommonTemporaryCosts` displays the same slot in its `LumpSum` column.
                        CpcLumpSumTextBoxEx.Text = "92"
                        CpcLumpSumTextBoxEx.BackColor = Color.Pink
                        CpcLumpLabelEx.ForeColor = Color.Red
                        CpcLumpLabelEx.Text = "一括計上価格がある場合は指名通知書等に記載の補正値を入力して下さい"
                    Else
                        CpcLumpSumTextBoxEx.Text = ""
                        ' `Nothing` here is `Color.Empty`, which returns the box to its default
                        ' background after a previous pink highlight.
                        CpcLumpSumTextBoxEx.BackColor = Nothing
                        CpcLumpLabelEx.Text = String.Empty
                    End If

                    ' The economy correction is always cleared on load and never taken from the
                    ' record.
                    CpcEconomyTextBoxEx.Text = ""

                    ' A `ja-JP` culture with its calendar switched to `JapaneseCalendar` makes
                    ' "gg" print the era name and "yy" the year within that era.
                    Dim culture As New System.Globalization.CultureInfo("ja-JP", True)
                    culture.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar

                    ' `CDate` throws if the column is null or not a date, which aborts the load.
                    Dim tanTekYmd As Date = CDate(constractionDt.Rows(0).Item("tan_tek_ymd"))
                    Dim tankaDate As String = tanTekYmd.ToString("ggyy年MM月dd日", culture)
                    ' The first year of an era can be formatted as "元年" instead of a number.
                    ' Replacing it keeps the two-digit form, so a first-year date reads "…01年…"
                    ' like every other year.
                    tankaDate = Replace(tankaDate, "元年", "01年")

                    TankaTekiyoTextBoxEx.Text = tankaDate

                    ' A new entity is created on every load, so no value from an earlier record
                    ' carries over into the header.
                    _Header = New DocumentPrintEntity

                    _Header.WorkKubun = constractionDt.Rows(0).Item("work_kbn").ToString
                    _Header.TypeNbr = constractionDt.Rows(0).Item("type_nbr").ToString
                    _Header.ConstructionNumber = constractionDt.Rows(0).Item("kouji_nbr").ToString
                    _Header.KojiName = constractionDt.Rows(0).Item("kouji_name").ToString
                    _Header.KojiPlace = constractionDt.Rows(0).Item("kouji_basyo").ToString
                    _Header.OrderOrgan = constractionDt.Rows(0).Item("hatyu").ToString

                    _Header.Kurai = constractionDt.Rows(0).Item("kurai").ToString
                    _Header.Kousyu = constractionDt.Rows(0).Item("kousyu").ToString
                    ' `CInt` and `CDec` on `ToString` of a null column receive an empty string and
                    ' throw. The numeric fields here therefore require those columns to hold
                    ' numbers, while the string fields accept nulls as empty text.
                    _Header.ExpensesCorrectionRate = CInt(constractionDt.Rows(0).Item("keihi_ritsu").ToString)
                    _Header.AreaCorrection = constractionDt.Rows(0).Item("tiku_hosei").ToString
                    _Header.ImageUp = constractionDt.Rows(0).Item("image_up").ToString
                    _Header.JikiHosei = CInt(constractionDt.Rows(0).Item("jiki_hosei").ToString)
                    _Header.TeichoHeight = CInt(constractionDt.Rows(0).Item("takasa").ToString)
                    _Header.SeaCorrection = constractionDt.Rows(0).Item("kaijyo_hosei").ToString
                    _Header.BeforPayRate = CInt(constractionDt.Rows(0).Item("maebarai").ToString)
                    _Header.Hosyo = constractionDt.Rows(0).Item("hosyou").ToString
                    _Header.FirstOrChange = constractionDt.Rows(0).Item("kouji_kbn").ToString
                    _Header.AreaCode = constractionDt.Rows(0).Item("tiku_code").ToString
                    _Header.AreaName = constractionDt.Rows(0).Item("tiku_name").ToString
                    ' Stored as the raw column text, separate from the era-formatted string shown
                    ' in `TankaTekiyoTextBoxEx`.
                    _Header.TanTekYmd = constractionDt.Rows(0).Item("tan_tek_ymd").ToString
                    _Header.PricePublications = constractionDt.Rows(0).Item("tan_tek_ymd2").ToString
                    _Header.MakeDate = constractionDt.Rows(0).Item("sakusei").ToString
                    _Header.ShohiZei = CInt(constractionDt.Rows(0).Item("shohi_zei").ToString)

                    _Header.CommonTemporaryCostsFirst = constractionDt.Rows(0).Item("kyo_hosei").ToString
                    _Header.ImageCorrectionFirst = constractionDt.Rows(0).Item("image_hosei").ToString
                    _Header.SiteManagementCosts = constractionDt.Rows(0).Item("gen_hosei").ToString
                    _Header.GeneralManagementCosts = constractionDt.Rows(0).Item("ipn_hosei").ToString
                    _Header.ConstractionCostsFirst = constractionDt.Rows(0).Item("kouji_kakaku").ToString
                    _Header.CommonTemporaryCostsChange = constractionDt.Rows(0).Item("kyo_hosei2").ToString
                    _Header.ImageCorrectionChange = constractionDt.Rows(0).Item("image_hosei2").ToString
                    _Header.SiteManagementCostsChange = constractionDt.Rows(0).Item("gen_hosei2").ToString
                    _Header.GeneralManagementCostsChange = constractionDt.Rows(0).Item("ipn_hosei2").ToString
                    _Header.ConstractionCostsChange = constractionDt.Rows(0).Item("kouji_kakaku2").ToString
                    _Header.PlanedMoney1 = CDec(constractionDt.Rows(0).Item("yotei_kingaku1").ToString)
                    _Header.ContractPrice1 = CDec(constractionDt.Rows(0).Item("rakusatu_kingaku1").ToString)
                    _Header.Remarks = constractionDt.Rows(0).Item("bikou").ToString
                    _Header.WeekCorrectionFirst = constractionDt.Rows(0).Item("shukyu_flag").ToString
                    _Header.WeekCorrectionChange = constractionDt.Rows(0).Item("shukyu_flag2").ToString
                    _Header.ProductivityYears = CInt(constractionDt.Rows(0).Item("productivity_years").ToString)
                    _Header.ExpensesAppliedYears = CInt(constractionDt.Rows(0).Item("costs_years").ToString)
                    _Header.MachineAppliedYears = CInt(constractionDt.Rows(0).Item("machine_years").ToString)
                    _Header.PrefecturesCode = constractionDt.Rows(0).Item("prefectures_code").ToString
                    _Header.IctFlagFirst = constractionDt.Rows(0).Item("ict_flag").ToString
                    _Header.IctFlagChange = constractionDt.Rows(0).Item("ict_flag2").ToString
                    _Header.HotsummerRateFirst = constractionDt.Rows(0).Item("hotsummer_rate").ToString
                    _Header.HotsummerRateChange = constractionDt.Rows(0).Item("hotsummer_rate2").ToString
                    _Header.OrderOrganName = constractionDt.Rows(0).Item("hatyu_name").ToString
                    _Header.KousyuName = constractionDt.Rows(0).Item("kousyu_name").ToString
                    _Header.TikuHoseiName = constractionDt.Rows(0).Item("tiku_hosei_name").ToString
                    _Header.ImageUpName = constractionDt.Rows(0).Item("image_up_name").ToString
                    _Header.HosyouName = constractionDt.Rows(0).Item("hosyou_name").ToString
                    _Header.SeaCorrectionName = constractionDt.Rows(0).Item("kaijyohosei_name").ToString

                    ' The connection name is set on the form and copied into the header before the
                    ' two helper calls, which receive only `_Header`.
                    MyBase.DatabaseConnectionName = "local"
                    _Header.DatabaseConnectionName = MyBase.DatabaseConnectionName
                    ' Both calls come after every header field is filled, so they see the complete
                    ' record.
                    CommonDocumentPrint.GetSyukyuHosei(_Header)
                    CommonDocumentPrint.GetIctRate(_Header)

                End If
                ' The table is released here because every value it held has already been copied
                ' into controls or `_Header`.
                constractionDt.Dispose()
                constractionDt = Nothing

            Catch ex As Exception
                ' Logged here and rethrown, so the caller also sees the failure.
                Logger.WriteError(ex)
                Throw ex
            End Try

        End Sub
        ''' <summary>
        ''' 工事データ取得
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetConstractionData() As DataTable
            Dim dataTable As DataTable = Nothing
            Try
                ' The operator is scoped to this call and disposed on leaving the `Using`,
                ' including when the query throws.
                Using ope As New DocumentPrintDataOperator("local")
                    Try
                        ' Passes the whole `_initData` to the operator, which decides the
                        ' selection from it.
                        dataTable = ope.GetConstructionData(_initData)

                    Catch ex As Exception
                        Throw ex

                    End Try

                End Using
            Catch ex As Exception
                ' Logs and rethrows errors from opening the operator as well as from the query.
                Logger.WriteError(ex)
                Throw ex
            End Try

            ' Returns `Nothing` only if the operator returned `Nothing`; callers test for both
            ' that and zero rows.
            Return dataTable

        End Function

        ''' <summary>
        ''' 明細書取得
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetDetailData() As DataTable
            Dim dataTable As DataTable = Nothing
            ' Unlike `GetConstractionData`, this fetch does not log. Errors reach the caller
            ' unlogged, after the operator has been disposed.
            Using ope As New DocumentPrintDataOperator("local")
                Try
                    dataTable = ope.GetDetailData(_initData)

                Catch ex As Exception
                    Throw ex

                End Try

            End Using

            Return dataTable

        End Function
        ''' <summary>
        ''' 工事内訳書取得
        ''' </summary>
        Private Function ConstructionBreakdownData() As DataTable
            Dim dataTable As DataTable = Nothing
            ' Uses a different operator class from the other fetches but the same "local"
            ' connection and `_initData` selection.
            Using ope As New C0210DataOperator("local")
                Try
                    dataTable = ope.GetConstructionBreakdownData(_initData)

                Catch ex As Exception
                    Throw ex
                End Try

            End Using

            Return dataTable

        End Function
        ''' <summary>
        ''' SetExpenseCategory
        ''' </summary>
        ''' <param name="DetailData"></param>
        ''' <remarks></remarks>
        Private Sub SetExpenseCategory(DetailData As DataTable)
            ' Builds a one-row table of amounts from `_Expense(0)` for the direct construction
            ' cost group box.
            Dim dt As New DataTable '表示用テーブル
            Dim SpreadColCnt As Integer = 10
            Dim ColMtx(SpreadColCnt) As Decimal '金額行の明細書の項目列の対応
            Try
                ' The columns are typed `String` because each amount is stored already formatted
                ' for display.
                dt.Columns.Add("Standard", GetType(String))
                dt.Columns.Add("DisposalEtc", GetType(String))
                dt.Columns.Add("CommonTemporaryEx", GetType(String))
                dt.Columns.Add("FieldManagementEx", GetType(String))
                dt.Columns.Add("GeneralManagementEx", GetType(String))
                dt.Columns.Add("ExpensesEx", GetType(String))
                dt.Columns.Add("PipeMaterial", GetType(String))
                dt.Columns.Add("FreeLoanMachineValuation", GetType(String))
                dt.Columns.Add("Supply", GetType(String)) '一般資材費
                dt.Columns.Add("Supply2", GetType(String))  '資材費(賃貸料除く)
                dt.Columns.Add("Supply3", GetType(String))  '資材費(単管・単材)

                Dim Row As DataRow
                Row = dt.NewRow()
                '直工事費
                Row("Standard") = _Expense(0).TotalExpense.ToString("#,##0")
                Row("DisposalEtc") = _Expense(0).DisposalCost.ToString("#,##0")
                Row("CommonTemporaryEx") = _Expense(0).CommonTemporaryEx.ToString("#,##0")
                Row("FieldManagementEx") = _Expense(0).SiteManagementCostsEx.ToString("#,##0")
                Row("GeneralManagementEx") = _Expense(0).EneralAdministrativeEx.ToString("#,##0")
                Row("ExpensesEx") = _Expense(0).ExpensesEx.ToString("#,##0")
                ' CombinedSlot is 10, so this adds the pipe material of _Expense(10) to _Expense(0).
                ' CommonTemporaryCosts reads the same slot, so _Expense must hold at least 11
                ' entries.
                Row("PipeMaterial") = (_Expense(0).PipeMaterialCost + _Expense(CombinedSlot).PipeMaterialCost).ToString("#,##0")
                ' This and the following supply columns come straight from `_Expense(0)` with no
                ' other slot added.
                Row("FreeLoanMachineValuation") = _Expense(0).FreeLoanMachine.ToString("#,##0")
                Row("Supply") = _Expense(0).SupplyCosts_General.ToString("#,##0")
                Row("Supply2") = _Expense(0).SupplyCosts_Digits.ToString("#,##0")
                Row("Supply3") = _Expense(0).SupplyCosts_PipeMateria.ToString("#,##0")

                dt.Rows.Add(Row)

                If dt IsNot Nothing AndAlso
                   dt.Rows.Count > 0 Then

                    ' Only `TyokuKojiGroupBox` is passed, so this row fills that box alone.
                    DisplayData(TyokuKojiGroupBox, dt, {})

                End If
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

        End Sub
        ''' <summary>
        ''' 共通仮設費
        ''' </summary>
        Private Sub CommonTemporaryCosts(DetailData As DataTable)
            ' Builds a one-row table for the common temporary cost group box. It mixes amounts
            ' from `_Expense(1)`, `_Expense(CombinedSlot)` and `_Expense(9)`.
            Dim dt As New DataTable

            Try
                dt.Columns.Add("BusinessLoss", GetType(String)) '計
                dt.Columns.Add("General", GetType(String)) '一般管理費
                dt.Columns.Add("Expense", GetType(String)) '経費
                dt.Columns.Add("Supplies", GetType(String))  '資材その他
                dt.Columns.Add("Other", GetType(String))
                dt.Columns.Add("disposal", GetType(String))
                dt.Columns.Add("SiteManagement", GetType(String)) '現場管理費
                dt.Columns.Add("Expense2", GetType(String)) '経費
                dt.Columns.Add("Supplies2", GetType(String))  '資材その他
                dt.Columns.Add("LumpSum", GetType(String))

                Dim Row As DataRow
                Row = dt.NewRow()
                ' The first four columns describe slot 1.
                Row("BusinessLoss") = _Expense(1).TotalExpense.ToString("#,##0")
                Row("General") = _Expense(1).EneralAdministrativeEx.ToString("#,##0")
                Row("Expense") = _Expense(1).ExpensesEx.ToString("#,##0")
                ' Supplies are shown as general supply cost plus free-loan machine value, added
                ' before formatting. For example, 1,000 and 250 display as "1,250".
                Row("Supplies") = (_Expense(1).SupplyCosts_General + _Expense(1).FreeLoanMachine).ToString("#,##0")

                ' These columns read the combined slot _Expense(10), which gathers slots 2 to 8.
                Row("Other") = _Expense(CombinedSlot).TotalExpense.ToString("#,##0")
                Row("disposal") = _Expense(CombinedSlot).DisposalCost.ToString("#,##0")
                Row("SiteManagement") = _Expense(CombinedSlot).SiteManagementCostsEx.ToString("#,##0")
                Row("Expense2") = _Expense(CombinedSlot).ExpensesEx.ToString("#,##0")
                ' Same supply-plus-machine sum as the `Supplies` column, taken from the combined
                ' slot.
                Row("Supplies2") = (_Expense(CombinedSlot).SupplyCosts_General + _Expense(CombinedSlot).FreeLoanMachine).ToString("#,##0")
                ' The slot tested in `GetConstractionDataMain` to decide the 92 lump-sum default.
                Row("LumpSum") = _Expense(9).TotalExpense.ToString("#,##0")

                dt.Rows.Add(Row)

                If dt IsNot Nothing AndAlso
                   dt.Rows.Count > 0 Then

                    ' Only `KyotuTumiGroupBox` receives this table; `SetExpenseCategory` fills the
                    ' other group box separately.
                    DisplayData(KyotuTumiGroupBox, dt, {})

                End If
            Catch ex As Exception
                ' Logged and rethrown, matching `SetExpenseCategory`.
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub

#End Region
#End Region
#End Region
    End Class

End Namespace
