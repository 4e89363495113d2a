' Builds the data tables behind the construction breakdown report, and copies cost-rate rows and
' estimate lines into entities or tables. SelectUchiwakeReportMain runs
' SelectDirectConstructionCostsReport twice, first with _initData.ChangeTableOfCommon = 2 (the
' common-temporary-cost table) and then with 1 (the main breakdown). Each pass appends a title, a
' detail and a header table to reportData in that order. The shared ChangeTableOfCommon value
' picks the title text and which summary rows MakeUchiwakeDataDetail adds, so it must be set
' before each pass. Syokeihikeisan separately derives the construction cost and the adjusted
' expense amount.
Imports Evdadex.Common.DocumentPrint
Imports Tortalix.Standard.Logging
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Operation

Namespace Utility
Partial Public Class PrintGeneralReport
    Implements IDisposable

#Region "Properties"

#Region "Private Properties"

#End Region

#Region "Public Properties"

    'Evdadex.DocumentPrint.Entities.DocumentPrintEntity

#End Region

#End Region

#Region "Private Method"

    ''' <summary>
    ''' Copies the expense-rate columns of the first row of data into ent. A table with no rows
    ''' makes Rows(0) throw; the error is logged and rethrown.
    ''' </summary>
    Private Sub SetExpensesRateToEntity(data As DataTable,
                                        ByRef ent As ExpenseRateEntity)
        Try
            ' Values are assigned without conversion, so a DBNull or a type that does not match
            ' the entity property fails here and is reported by the Catch below.
            ent.SmallestTargetMoney = data.Rows(0).Item("smallest_target_money")
            ent.MaximumValue = data.Rows(0).Item("maximum_value")
            ent.VariableA = data.Rows(0).Item("variable_a")
            ent.VariableB = data.Rows(0).Item("variable_b")
            ent.VariableC = data.Rows(0).Item("variable_c")
            ent.MimiumValue = data.Rows(0).Item("mimium_value")
            ent.BiggesTargetMoney = data.Rows(0).Item("biggest_target_money")
            ent.VariableUa = data.Rows(0).Item("variable_ua")
            ent.VariableUb = data.Rows(0).Item("variable_ub")
            ent.VariableLa = data.Rows(0).Item("variable_la")
            ent.VariableLb = data.Rows(0).Item("variable_lb")
            ent.CalculationMethod = data.Rows(0).Item("calculation_method")

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Reads the revision fields (correction factor, calculation method, two condition value and
    ''' mark pairs) from the first row as strings. A DBNull becomes an empty string rather than an
    ''' error.
    ''' </summary>
    Private Sub SetExpensesRateReVisionToEntity(data As DataTable,
                                                ByRef ent As ExpenseRateEntity)

        Try
            ent.CorrectionFactor = data.Rows(0).Item("correction_factor").ToString
            ent.CalculationMethod = data.Rows(0).Item("calculation_method").ToString
            ent.ConditionValue1 = data.Rows(0).Item("condition_value1").ToString
            ent.ConditionMark1 = data.Rows(0).Item("condition_mark1").ToString
            ent.ConditionValue2 = data.Rows(0).Item("condition_value2").ToString
            ent.ConditionMark2 = data.Rows(0).Item("condition_mark2").ToString
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

#End Region

#Region "Private Method to Set Mitumori Report"

    ''' <summary>
    ''' Appends one estimate line to data. The table must already have the eight named columns, or
    ''' the indexer throws and the error is logged and rethrown.
    ''' </summary>
    Private Sub SetMitumoriDetailData(ent As ConstructionEstimatesEntity,
                                      ByRef data As DataTable)
        Dim detailRow As DataRow = data.NewRow
        Try

            detailRow("Indent") = ent.Indent
            detailRow("Himoku1") = ent.Himoku1
            detailRow("Himoku2") = ent.Himoku2
            detailRow("Himoku3") = ent.Himoku3
            detailRow("Volume") = ent.Volume
            detailRow("Tani") = ent.Tani
            detailRow("Kingaku") = ent.Kingaku
            detailRow("Tekiyo") = ent.Tekiyo
            data.Rows.Add(detailRow)
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

#End Region

#Region "Sub SelectUchiwakeGeneral of Madori"

    ''' <summary>
    ''' Sets KOUZI (construction cost) and KeihiC (expense) so that KGENC + KeihiC + Hosyo equals
    ''' KOUZI. A usable stored cost is taken as it is; otherwise the sum is rounded through
    ''' OriginalFunctions.TC.
    ''' </summary>
    Public Sub Syokeihikeisan(entHeader As DocumentPrintEntity,
                              KGENC As Decimal,
                              Keihi As Decimal,
                              Hosyo As Decimal,
                              ByRef KeihiC As Decimal,
                              ByRef KOUZI As Decimal)
        Try

            Dim ShokeihiGaku As Decimal = Nothing
            '工事原価
            Dim KOUZI2 As Decimal = Nothing
            ' FirstOrChange = 1 uses the first-contract cost; any other value uses the change
            ' cost. The string is converted back to Decimal, so non-numeric text throws and is
            ' caught below.
            If entHeader.FirstOrChange = 1 Then
                ShokeihiGaku = entHeader.ConstractionCostsFirst.ToString
            Else
                ShokeihiGaku = entHeader.ConstractionCostsChange.ToString
            End If

            If ShokeihiGaku <> Nothing Then
                If IsNumeric(ShokeihiGaku) Then
                    '「消費税込み単価」は「共通仮設費積み上げの補正後の単価」(工事原価内訳明細書の共通仮設費率から求めた単価）なので 次の計算行を削ります
                    '「消費税込み単価」は「共通仮設費積み上げの補正後の単価」なのでそのままとする。
                    ShokeihiGaku = ShokeihiGaku
                End If
            End If

            ' This sum is the fallback total, used only when the stored cost leaves no positive
            ' expense.
            KOUZI2 = (KGENC + Keihi + Hosyo)
            ' Example: stored cost 1,500,000, KGENC 1,000,000, Hosyo 100,000 gives 400,000 > 0, so
            ' KOUZI = 1,500,000 and KeihiC = 400,000. A cost of zero, meaning none was stored,
            ' falls to the Else branch when KGENC and Hosyo are not negative.
            If ShokeihiGaku - KGENC - Hosyo > 0 Then
                KOUZI = ShokeihiGaku
                KeihiC = (KOUZI - Hosyo - KGENC)
            Else
                ' When WorkKubun is not 1, the expense plus Hosyo is passed through TC before the
                ' total is rebuilt. Hosyo is subtracted back out so that it is counted only once.
                If entHeader.WorkKubun.ToString <> 1 Then
                    Dim tempKeihi As Decimal = OriginalFunctions.TC(Keihi + Hosyo, -2) - Hosyo
                    KOUZI2 = (KGENC + tempKeihi + Hosyo)
                End If
                ' OrderOrgan must convert to an integer. Codes above 10 scale the total by 1,000;
                ' others scale it by 10,000 around the TC call.
                If CInt(entHeader.OrderOrgan.ToString) > 10 Then
                    KOUZI = OriginalFunctions.TC(KOUZI2 / 1000, 1) * 1000
                Else
                    KOUZI = OriginalFunctions.TC(KOUZI2 / 10000, 1) * 10000
                End If
                ' The expense is taken as the remainder, so any rounding of KOUZI ends up in
                ' KeihiC.
                KeihiC = (KOUZI - Hosyo - KGENC)
            End If
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The order matters. The common-temporary pass (2) runs first and can set
    ''' _commonTemporaryConstructionEx, and ChangeTableOfCommon is left at 1 afterwards. Only
    ''' ArgumentException is logged here; other exceptions pass through unlogged.
    ''' </summary>
    Private Sub SelectUchiwakeReportMain()

        Try
            _initData.ChangeTableOfCommon = 2
            SelectDirectConstructionCostsReport()
            _initData.ChangeTableOfCommon = 1
            SelectDirectConstructionCostsReport()
        Catch ex As ArgumentException
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Adds three tables to reportData for the current ChangeTableOfCommon value: the title, then
    ''' the detail rows, then the header.
    ''' </summary>
    Private Sub SelectDirectConstructionCostsReport()
        Try
            reportData.Tables.Add(MakeUchiwakeDataTitle(_entHeader))

            reportData.Tables.Add(MakeUchiwakeDataDetail(_entHeader))
            reportData.Tables.Add(SetUchiwakeDataHeader())
        Catch ex As ArgumentException
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub


    Private Function MakeUchiwakeDataTitle(entHeader As DocumentPrintEntity) As DataTable
        Dim titleData As New DataTable(SetTableName(1))
        Try
            titleData.Columns.Add("Title", GetType(String))
            titleData.Columns.Add("Tousyo", GetType(String))
            titleData.Columns.Add("KojiNo", GetType(String))
            titleData.Columns.Add("AreaName", GetType(String))
            titleData.Columns.Add("KojiName", GetType(String))
            titleData.Columns.Add("KojiPlace", GetType(String))
            titleData.Columns.Add("FirstOrChange", GetType(String))

            Dim titleRow As DataRow = titleData.NewRow
            ' A value of 1 gives the construction breakdown title; any other value gives the
            ' common-temporary-cost breakdown title.
            If _initData.ChangeTableOfCommon = 1 Then
                titleRow("Title") = "工　事　内　訳　書"
            Else
                titleRow("Title") = "共 通 仮 設 費 積 上 分 内 訳 書"
            End If
            titleRow("Tousyo") = SetFirstOrChange(entHeader)
            titleRow("KojiNo") = "'" + entHeader.ConstructionNumber.ToString
            titleRow("AreaName") = entHeader.AreaName.ToString
            titleRow("KojiName") = entHeader.KojiName.ToString
            titleRow("KojiPlace") = entHeader.KojiPlace.ToString
            ' First-contract reports leave this column blank; change reports show the Setumei
            ' text.
            If entHeader.FirstOrChange = 1 Then
                titleRow("FirstOrChange") = ""
            Else
                titleRow("FirstOrChange") = Setumei
            End If

            titleData.Rows.Add(titleRow)
        Catch ex As ArgumentException
            Logger.WriteError(ex)
            Throw ex
        End Try
        Return titleData
    End Function

    ''' <summary>
    ''' Builds the detail rows for one pass. The post-processing is chosen by the shared
    ''' ChangeTableOfCommon value. If GetDetailData returns nothing, the result holds only the
    ''' columns.
    ''' </summary>
    Private Function MakeUchiwakeDataDetail(entHeader As DocumentPrintEntity) As DataTable
        Dim uchiwakeData As New DataTable(SetTableName(2))
        Try
            Dim dtDetail As DataTable = Nothing
            SetUchiwakeDataColumn(uchiwakeData)
            dtDetail = GetDetailData()
            If dtDetail IsNot Nothing AndAlso dtDetail.Rows.Count > 0 Then
                For Each dtRow As DataRow In dtDetail.Rows
                    Dim detailEnt = New ConstructionDetailEntity
                    EditUchiwakeDetailData(dtRow, detailEnt)
                    SetUchiwakeDetailData(detailEnt, uchiwakeData)
                Next
                '共通仮設費積上
                ClearCommonTemporaryConstruction(_directConstructionCosts1, _commonTemporaryConstruction1, _reportDirectConstructionCosts1, _reportCommonTemporaryConstruction1)
                ' Together with the call above, this resets both numbered sets of direct and
                ' common-temporary cost fields before any recalculation reads them.
                ClearCommonTemporaryConstruction(_directConstructionCosts2, _commonTemporaryConstruction2, _reportDirectConstructionCosts2, _reportCommonTemporaryConstruction2)
                '■単価比率の再計算
                If _entHeader.TankaHiritsu <> 1D Then
                    ' Unit-price ratio recalculation runs only when TankaHiritsu differs from
                    ' exactly 1.
                    RecalculationUchiwakeDetailData(uchiwakeData)
                End If

                ' Fraction adjustment recalculates for both table kinds. The caller's
                ' ChangeTableOfCommon is saved and restored afterwards, so the branch below still
                ' sees the pass it was called for.
                If _entHeader.HasuAdjustment Then
                    Dim currentChangeTable = _initData.ChangeTableOfCommon
                    _initData.ChangeTableOfCommon = 1
                    RecalculationUchiwakeDetailData()
                    _initData.ChangeTableOfCommon = 2
                    RecalculationUchiwakeDetailData()
                    _initData.ChangeTableOfCommon = currentChangeTable
                End If

                ' The main breakdown gets a direct-cost total, expense rows and common temporary
                ' rows, then is re-sorted by Nbr. The other pass instead appends temporary-expense
                ' rows for sets 1 and 2 and their report variants.
                If _initData.ChangeTableOfCommon = 1 Then
                    SetUchiwakeTotalData(uchiwakeData)
                    SetChokuKeihiData(uchiwakeData)
                    MakeUchiwakeCommonTemporaryConstruction(uchiwakeData, entHeader)
                    SortUchiwakeData(uchiwakeData)
                Else
                    SetKasetuKeihiData(1, _commonTemporaryConstruction1, uchiwakeData)
                    SetKasetuKeihiData(2, _commonTemporaryConstruction2, uchiwakeData)
                    SetReportKasetuKeihiData(1, _reportCommonTemporaryConstruction1, uchiwakeData)
                    SetReportKasetuKeihiData(2, _reportCommonTemporaryConstruction2, uchiwakeData)
                End If
            ElseIf _initData.ChangeTableOfCommon = 2 Then
                ' This records that the common-temporary pass found no detail rows.
                _commonTemporaryConstructionEx = True
            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
        Return uchiwakeData
    End Function

    Private Sub SortUchiwakeData(ByRef data As DataTable)
        Dim dtResult As DataTable
        Dim dr As DataRow
        Try
            ' Select with a null filter returns every row ordered by Nbr ascending.
            Dim orderedData As DataRow() = CType(data.Select(Nothing, "Nbr ASC").Clone, DataRow())
            dtResult = New DataTable
            dtResult = data.Clone
            For Each dr In orderedData
                dtResult.ImportRow(dr)
            Next
            ' The rows are first copied into dtResult because clearing data detaches the selected
            ' rows from it. The sorted copies are then imported back into the same table object,
            ' which the caller still holds.
            data.Clear()
            For Each resultRow As DataRow In dtResult.Rows
                data.ImportRow(resultRow)
            Next
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    Private Sub MakeUchiwakeCommonTemporaryConstruction(ByRef data As DataTable,
                                                        entHeader As DocumentPrintEntity)
        Try
            ' Only the exact work-type string "081" takes the uniform-expense layout; every other
            ' value uses the normal layout.
            If entHeader.Kousyu.ToString = "081" Then
                MakeUchiwakeDataExpensesUniform(data, entHeader)
            Else
                MakeUchiwakeDataNormalIndustrialSpecies(data, entHeader)
            End If
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    Private Sub SetUchiwakeTotalData(ByRef data As DataTable)
        Dim totalDirect As ConstructionDetailEntity
        Try

            ' Reads the highest Nbr among the existing rows. A table with no rows leaves detail
            ' empty, so detail(0) throws.
            Dim detail = data.Select("Nbr= Max(Nbr)")
            _directConstructionDataCnt = CType(detail(0).Item("Nbr"), Integer)
            ' The total row takes the next number. For example, a highest Nbr of 12 gives Nbr 13,
            ' so the row sorts after all detail rows.
            totalDirect = New ConstructionDetailEntity With {.Indent = "1", _
                                                             .Nbr = _directConstructionDataCnt + 1, .KousyuNbr = 9, _
                                                             .Himoku1 = "直接工事費", _
                                                             .Himoku2 = "",
                                                             .Himoku3 = "", _
                                                             .Volume1 = 1.0, _
                                                             .Tani = "式", _
                                                             .Tanka1 = "", _
                                                             .Volume2 = "",
                                                             .Tanka2 = "", _
                                                             .Kingaku2 = "", _
                                                             .KeihiKbn = ""}
            ' Kingaku1 always comes from the KousyuNbr = 0 row. Kingaku2 is filled only for change
            ' reports (FirstOrChange = 2).
            totalDirect.Kingaku1 = SetTotalKingaku(data, "Kingaku1")
            If _entHeader.FirstOrChange = 2 Then
                totalDirect.Kingaku2 = SetTotalKingaku(data, "Kingaku2")
            End If
            totalDirect.Tekiyo1 = ""
            totalDirect.Tekiyo2 = ""

            totalDirect.Tekiyo3 = ""
            ' Tekiyo2 is overwritten with the supplied-goods note for amount set 1, and set 2 goes
            ' into Tekiyo3 only on change reports. Either note may be an empty string.
            totalDirect.Tekiyo2 = EditTekiyoSikyuHin(data, 1)
            If _entHeader.FirstOrChange = 2 Then
                totalDirect.Tekiyo3 = EditTekiyoSikyuHin(data, 2)
            End If
            SetUchiwakeDetailData(totalDirect, data)
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Sums SumKingaku1 or SumKingaku2, chosen by kbn, over rows whose KeihiKbn starts with "6",
    ''' and returns a note only when the sum is positive.
    ''' </summary>
    Private Function EditTekiyoSikyuHin(data As DataTable,
                                        kbn As Integer) As String
        Dim tekiyoSikyuHin As String = String.Empty
        Try
            Dim where As String = "KeihiKbn like '6%'"
            Dim sikyuHinGaku = data.Compute("Sum(SumKingaku" + kbn.ToString + ")", where)
            ' Compute returns DBNull when no row matches, and the result is then an empty string.
            If Not IsDBNull(sikyuHinGaku) Then
                Dim gaku As Decimal = Convert.ToDecimal(sikyuHinGaku)
                ' Example: a sum of 1234567 gives "支給品費1,234,567円含まず". A zero or negative sum
                ' gives an empty string.
                If gaku > 0 Then
                    tekiyoSikyuHin = "支給品費" + gaku.ToString("#,##0") + "円含まず"
                End If
            End If
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
        Return tekiyoSikyuHin
    End Function

    Private Function SetTotalKingaku(data As DataTable,
                                     columnName As String) As String
        Dim result As String = String.Empty
        Try
            Dim direct As DataRow() = Nothing
            ' Looks up the rows whose KousyuNbr is 0. If there are none, the result stays
            ' String.Empty.
            direct = data.Select("KousyuNbr=" & 0)
            If direct IsNot Nothing AndAlso direct.Count > 0 Then
                ' Each pass of the loop overwrites result, so with several matches the last row
                ' returned by Select supplies the value, as a string.
                For Each dirRow As DataRow In direct
                    result = dirRow(columnName).ToString
                Next
            End If
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
        Return result
    End Function

#End Region

End Class
End Namespace
