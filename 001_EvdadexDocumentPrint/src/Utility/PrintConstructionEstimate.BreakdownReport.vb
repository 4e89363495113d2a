' Builds the breakdown report tables of a construction estimate and adds them to reportData.
' SelectUchiwakeReportMain runs SelectDirectConstructionCostsReport twice, first with
' _baseParameter.ChangeTableOfCommon set to 2 and then set to 1, clearing both sets of
' temporary-construction fields before each pass. Each pass adds a title table and a detail table,
' recalculates and rounds the detail rows, and then takes one of two branches. Pass 1 appends the
' direct-cost total, expense and common-temporary rows and reorders the rows by Nbr; pass 2 adds
' the temporary-construction expense rows. Both passes then drop the flagged detail rows and add a
' header and footer, so the value of ChangeTableOfCommon at call time decides the table contents.
' Smaller helpers copy the first row of an expense-rate query into an ExpenseRateEntity.
Imports System.Runtime.CompilerServices
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Common.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Operation

Namespace Utility
    Partial Public Class PrintConstructionEstimate
        Implements IDisposable

#Region "変数定義"

#End Region

#Region "経費率 - 予定額を使わず、従来の計算方法で計算する。"
        ''' <summary>経費率検索(范囲)結果をEntityに詰める</summary>
        ''' <remarks>人力作成：2009/04/02</remarks>
        Private Sub SetExpensesRateToEntity(data As DataTable, ByRef ent As ExpenseRateEntity)

            ' Only the first row is read, so an empty table makes Rows(0) throw; the exception is
            ' logged and rethrown.
            Try
                ent.SmallestTargetMoney = data.Rows(0)("smallest_target_money")
                ent.MaximumValue = data.Rows(0)("maximum_value")
                ent.VariableA = data.Rows(0)("variable_a")
                ent.VariableB = data.Rows(0)("variable_b")
                ent.VariableC = data.Rows(0)("variable_c")
                ent.MimiumValue = data.Rows(0)("mimium_value")
                ent.BiggesTargetMoney = data.Rows(0)("biggest_target_money")
                ent.VariableUa = data.Rows(0)("variable_ua")
                ent.VariableUb = data.Rows(0)("variable_ub")
                ent.VariableLa = data.Rows(0)("variable_la")
                ent.VariableLb = data.Rows(0)("variable_lb")
                ent.CalculationMethod = data.Rows(0)("calculation_method")

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try

        End Sub

#End Region

#Region "経費率 - 予定額を使う"
        Private Sub SetExpensesRateReVisionToEntity(data As DataTable, ByRef ent As ExpenseRateEntity)

            Try

                ' Each value goes through ToString, so a DBNull column becomes an empty string
                ' instead of failing.
                ent.CorrectionFactor = data.Rows(0)("correction_factor").ToString()
                ent.CalculationMethod = data.Rows(0)("calculation_method").ToString()
                ent.ConditionValue1 = data.Rows(0)("condition_value1").ToString()
                ent.ConditionMark1 = data.Rows(0)("condition_mark1").ToString()
                ent.ConditionValue2 = data.Rows(0)("condition_value2").ToString()
                ent.ConditionMark2 = data.Rows(0)("condition_mark2").ToString()
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
        End Sub
#End Region

        ''' <summary>工事内訳書【中扉】詳細書積上分データ設定</summary>
        ''' <param name="ent">ConstructionEstimatesEntity</param>
        ''' <param name="data">詳細データテープル</param>
        ''' <remarks></remarks>
        Private Sub SetMitumoriDetailData(ent As ConstructionEstimatesEntity, ByRef data As DataTable)
            ' NewRow only takes the table's schema; the row joins the table at Rows.Add, and a
            ' missing column name throws before then.
            Dim row As DataRow = data.NewRow

            Try
                row("Indent") = ent.Indent
                row("Himoku1") = ent.Himoku1
                row("Himoku2") = ent.Himoku2
                row("Himoku3") = ent.Himoku3
                row("Volume") = ent.Volume
                row("Tani") = ent.Tani
                row("Kingaku") = ent.Kingaku
                row("Tekiyo") = ent.Tekiyo
                data.Rows.Add(row)

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
        End Sub

#Region "内訳書工事分"

        ''' <summary>
        ''' Only ArgumentException is logged here; any other exception from either pass propagates
        ''' without being logged in this method.
        ''' </summary>
        Friend Sub SelectUchiwakeReportMain()
            Try

                '内訳書工事複写分
                _baseParameter.ChangeTableOfCommon = 2
                ' Both sets of fields are cleared before each pass, because
                ' SelectDirectConstructionCostsReport reads ChangeTableOfCommon to decide which
                ' tables and rows it builds.
                ClearCommonTemporaryConstruction(_directConstructionCosts1,
                                        _commonTemporaryConstruction1,
                                        _reportDirectConstructionCosts1,
                                        _reportCommonTemporaryConstruction1)

                ClearCommonTemporaryConstruction(_directConstructionCosts2,
                                        _commonTemporaryConstruction2,
                                        _reportDirectConstructionCosts2,
                                        _reportCommonTemporaryConstruction2)

                ' 直接工事費データ設定
                SelectDirectConstructionCostsReport()

                '内訳書工事分
                _baseParameter.ChangeTableOfCommon = 1
                ClearCommonTemporaryConstruction(_directConstructionCosts1,
                                        _commonTemporaryConstruction1,
                                        _reportDirectConstructionCosts1,
                                        _reportCommonTemporaryConstruction1)

                ClearCommonTemporaryConstruction(_directConstructionCosts2,
                                        _commonTemporaryConstruction2,
                                        _reportDirectConstructionCosts2,
                                        _reportCommonTemporaryConstruction2)

                ' 直接工事費データ設定
                SelectDirectConstructionCostsReport()

            Catch ex As ArgumentException
                Logger.WriteError(ex)
                Throw
            End Try
        End Sub

        ''' <summary>内訳書工事分　報告書データ取得</summary>
        ''' <remarks></remarks>
        Private Sub SelectDirectConstructionCostsReport()

            Try
                Dim constructionDataTbl As DataTable = GetconstructionData()
                Dim ent As New DocumentPrintEntity

                ' When no construction data comes back, the method returns before adding any
                ' table, so that pass adds nothing to reportData.
                If Not constructionDataTbl Is Nothing AndAlso constructionDataTbl.Rows.Count > 0 Then
                    ent = SetConstructionBaseInformation(constructionDataTbl)
                    ent.FirstOrChange = _baseParameter.FirstOrChange
                    ent.PFirstOrChange = _baseParameter.PFirstOrChange
                    ent.TankaHiritsu = _baseParameter.TankaHiritsu
                    ent.HasuAdjustment = _baseParameter.HasuAdjustment
                Else
                    Return
                End If

                Dim uchiwakeDetailTbl As DataTable

                'タイトル設定
                reportData.Tables.Add(MakeUchiwakeDataTitle(ent))
                ' The title table is added to reportData before the detail table, and the header
                ' is added later, so the tables appear in the order title, detail, header.
                uchiwakeDetailTbl = MakeUchiwakeDataDetail(ent)
                reportData.Tables.Add(uchiwakeDetailTbl)

                ' IT-00001392 日の計算プログラムの変更
                If ((_baseParameter.WorkKubun = 3 OrElse _baseParameter.WorkKubun = 2) AndAlso _baseParameter.HasuAdjustment = False) OrElse CDec(_baseParameter.TankaHiritsu) <> 1 Then
                    RecalculationUchiwakeDetailData(uchiwakeDetailTbl)
                End If

                ' 丸めチェック on
                If _baseParameter.HasuAdjustment AndAlso _baseParameter.TankaHiritsu = 1 Then
                    ' This rounding pass only runs with HasuAdjustment on and a ratio of exactly
                    ' 1, so the two recalculation paths can both run only in the WorkKubun 1 or
                    ' other cases where ratio is 1 and adjustment is on? No: with ratio 1 and
                    ' adjustment on, the condition above is false, so only this one runs.
                    RecalculationUchiwakeDetailDataRound()
                End If

                ' Pass 1 appends the totals, expense and common-temporary rows and then sorts by
                ' Nbr, which places the total row after the direct-cost rows. Any other value
                ' takes the temporary-expense branch for the first estimate, and for the second
                ' one only when FirstOrChange is 2.
                If _baseParameter.ChangeTableOfCommon = 1 Then
                    SetUchiwakeTotalData(uchiwakeDetailTbl)
                    SetChokuKeihiData(uchiwakeDetailTbl)
                    MakeUchiwakeCommonTemporaryConstruction(uchiwakeDetailTbl, ent)
                    SortUchiwakeData(uchiwakeDetailTbl)
                Else
                    SetKasetuKeihiData(1)
                    SetReportKasetuKeihiData(1, _reportCommonTemporaryConstruction1, uchiwakeDetailTbl)

                    If _baseParameter.FirstOrChange = 2 Then
                        SetKasetuKeihiData(2)
                        SetReportKasetuKeihiData(2, _reportCommonTemporaryConstruction2, uchiwakeDetailTbl)
                    End If
                End If

                '「内訳書工事」から「共仮」、「共仮+当初工事」から「共仮」、
                '「内訳書工事」から「生産用図書」、「共仮+当初工事」から「生産用図書」に出力される明細データ削除
                Dim dataDR As List(Of DataRow) = New List(Of DataRow)()
                ' Matching rows are collected first and removed in a second loop, because removing
                ' rows while indexing through the collection would shift the remaining indices.
                For i As Integer = 0 To uchiwakeDetailTbl.Rows.Count - 1
                    If Parse.ToInteger(uchiwakeDetailTbl.Rows(i)("BreakdownDetailDataFlag"), False) > 0 Then
                        dataDR.Add(uchiwakeDetailTbl.Rows(i))
                    End If
                Next

                For Each drTbl As DataRow In dataDR
                    uchiwakeDetailTbl.Rows.Remove(drTbl)
                Next

                'ヘッダー設定
                reportData.Tables.Add(SetUchiwakeDataHeader())

                'フッター設定
                SetUchiwakeDataFooter(reportData, ent)
            Catch ex As ArgumentException
                Logger.WriteError(ex)
                Throw
            End Try
        End Sub

        ''' <summary>内訳書【タイトル】設定</summary>
        ''' <param name="entHeader">DocumentPrintEntity</param>
        ''' <remarks></remarks>
        Private Function MakeUchiwakeDataTitle(ByVal entHeader As DocumentPrintEntity) As DataTable
            ' Every column is a String, so numbers and flags are stored as text.
            Dim dtTbl As DataTable = New DataTable(SetTableName(SheetType.uchiwakeTitle))

            Try
                ' DataTableに列を追加
                dtTbl.Columns.Add("Title", System.Type.GetType("System.String"))
                dtTbl.Columns.Add("Tousyo", System.Type.GetType("System.String"))
                dtTbl.Columns.Add("KojiNo", System.Type.GetType("System.String"))
                dtTbl.Columns.Add("AreaName", System.Type.GetType("System.String"))
                dtTbl.Columns.Add("KojiName", System.Type.GetType("System.String"))
                dtTbl.Columns.Add("KojiPlace", System.Type.GetType("System.String"))
                dtTbl.Columns.Add("FirstOrChange", System.Type.GetType("System.String"))

                ' レコード用のデータ行を作成
                Dim dr As DataRow = dtTbl.NewRow()

                If _baseParameter.ChangeTableOfCommon = 1 Then
                    dr("Title") = "工　事　内　訳　書"
                Else
                    dr("Title") = "共 通 仮 設 費 積 上 分 内 訳 書"

                End If
                ' The ToString calls on the header properties throw NullReferenceException when a
                ' property is Nothing; that exception is not caught by the ArgumentException
                ' handler here.
                dr("Tousyo") = SetFirstOrChange()
                dr("KojiNo") = "'" & entHeader.ConstructionNumber.ToString
                dr("AreaName") = entHeader.AreaName.ToString
                dr("KojiName") = entHeader.KojiName.ToString
                dr("KojiPlace") = entHeader.KojiPlace.ToString

                ' FirstOrChange 1 leaves the legend empty, and any other value shows the two-line
                ' original/change legend.
                If _baseParameter.FirstOrChange = 1 Then
                    dr("FirstOrChange") = ""
                Else
                    dr("FirstOrChange") = "上段：当初　下段：変更"
                End If
                dtTbl.Rows.Add(dr)

            Catch ex As ArgumentException
                Logger.WriteError(ex)
                Throw
            End Try

            Return dtTbl
        End Function

        ''' <summary>内訳書【詳細】内訳一覧側データ取得</summary>
        ''' <param name="entHeader">DocumentPrintEntity</param>
        ''' <remarks></remarks>
        Private Function MakeUchiwakeDataDetail(ByVal entHeader As DocumentPrintEntity) As DataTable
            ' The returned table always has its columns, even when no detail rows exist.
            Dim dtTbl As DataTable = New DataTable(SetTableName(SheetType.uchiwakeDetail))
            Try
                Dim uchiwakeDetailTbl As DataTable = Nothing
                Dim breakdownTitleTbl As DataTable = Nothing
                Dim breakdownDetailTbl As DataTable = Nothing

                'カラム設定
                SetUchiwakeDataColumn(dtTbl)

                'データ取得
                uchiwakeDetailTbl = GetDetailData() '内訳データ

                ' The operator is disposed as soon as both breakdown tables are read, whereas the
                ' detail data is fetched before it is opened.
                Using dataOperator As New DocumentPrintDataOperator("local")
                    breakdownTitleTbl = GetBreakdownTitleData(dataOperator)
                    breakdownDetailTbl = GetBreakdownDetailData(dataOperator)
                End Using

                If Not uchiwakeDetailTbl Is Nothing AndAlso uchiwakeDetailTbl.Rows.Count > 0 Then
                    Dim progressBar As ProgressBarEx = Nothing
                    ' When ChangeTableOfCommon is neither 1 nor 2, progressBar stays Nothing and
                    ' is passed as Nothing to UpdateProgressbarValue.
                    Select Case _baseParameter.ChangeTableOfCommon
                        Case 1 '内訳書工事分
                            progressBar = CommonDocumentPrint.UchiwakeDProgressBar
                        Case 2 '共通仮設費工事分
                            progressBar = CommonDocumentPrint.UchiwakeCProgressBar
                    End Select

                    If Not progressBar Is Nothing Then
                        progressBar.Value = 0
                        progressBar.Maximum = uchiwakeDetailTbl.Rows.Count
                    End If

                    ' Each source row adds its own detail row first. Then, when taiwa_kumiawase is
                    ' not blank, its construction breakdown rows are added after it, scaled by the
                    ' quantity chosen below.
                    For Each dr As DataRow In uchiwakeDetailTbl.Rows
                        CommonDocumentPrint.UpdateProgressbarValue(progressBar, 1)
                        Dim ent As New ConstructionDetailEntity
                        EditUchiwakeDetailData(dr, ent)
                        SetRoundCodeDetailData(ent, breakdownTitleTbl, breakdownDetailTbl)
                        SetUchiwakeDetailData(ent, dtTbl)

                        Dim syubetsuNbr As String = Parse.ToString(dr("syubetsu_nbr"), False).Trim()
                        Dim uchiwakeCode As String = Parse.ToString(dr("taiwa_kumiawase"), False).Trim()

                        Dim suryo As Double = 0
                        ' FirstOrChange 1 uses suryo1, and any other value uses suryo2.
                        If _baseParameter.FirstOrChange = 1 Then
                            suryo = Parse.ToDouble(dr("suryo1"), False)
                        Else
                            suryo = Parse.ToDouble(dr("suryo2"), False)
                        End If

                        If Not uchiwakeCode.Equals(String.Empty) Then
                            '#45
                            AdditionSekoUchiawakeData(dtTbl, syubetsuNbr, uchiwakeCode, suryo, breakdownTitleTbl, breakdownDetailTbl)

                        End If
                    Next
                Else
                    '共通仮設費工事の場合
                    If _baseParameter.ChangeTableOfCommon = 2 Then
                        ' An empty detail set in pass 2 sets _commonTemporaryConstructionEx, while
                        ' the returned table stays empty.
                        _commonTemporaryConstructionEx = True
                    End If
                End If

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try

            Return dtTbl
        End Function

        ''' <summary>直接工事費の後に共通仮設を挿入する（共通仮設費対応のみ）</summary>
        ''' <remarks>2011/07/12 IT-00001136対応</remarks>
        Private Sub SortUchiwakeData(ByRef data As DataTable)
            Try
                ' Select with no filter and "Nbr ASC" returns every row ordered by Nbr, and Clone
                ' copies only the array of row references. The rows are imported into a schema
                ' copy before data.Clear, so their values survive the clear; for example, Nbr 3,
                ' 1, 2 come back as 1, 2, 3.
                Dim drCommonTemp() As DataRow = CType(data.Select(Nothing, "Nbr ASC").Clone(), DataRow())
                Dim dtUchiwake As New DataTable()

                dtUchiwake = data.Clone
                '共通仮設費のDataRowをコピーする
                For Each dr In drCommonTemp
                    dtUchiwake.ImportRow(dr)
                Next

                ' 内訳書データを削除
                data.Clear()

                ' ソート後のDataTableを設定
                For Each dr In dtUchiwake.Rows
                    data.ImportRow(dr)
                Next

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
        End Sub

        ''' <summary>内訳書の共通仮設集計用データ設定</summary>
        ''' <remarks></remarks>
        Private Sub MakeUchiwakeCommonTemporaryConstruction(ByRef data As DataTable, ByVal entHeader As DocumentPrintEntity)
            Try
                ' The Kousyu string is compared exactly, so only "081" selects the uniform-expense
                ' builder and every other value selects the normal builder.
                If entHeader.Kousyu.ToString = "081" Then
                    '画面上「耐震診断工事」
                    MakeUchiwakeDataExpensesUniform(data, entHeader)
                Else
                    '画面上一般工事それ以外
                    MakeUchiwakeDataNormalIndustrialSpecies(data, entHeader)
                End If

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
        End Sub

        ''' <summary>経費項目毎 [直接工事費] 合計値設定
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetUchiwakeTotalData(ByRef data As DataTable)
            Try
                '直接工事費＆枝番が0の最大枝番取得
                Dim nbr As Integer = (From row As DataRow In data.Rows
                                        Where row("BreakdownDetailDataFlag") = 0
                                        Select Parse.ToInteger(row("Nbr"), False)).Max
                Dim maxRows() As DataRow = data.Select(String.Format("Nbr={0}", nbr))

                ' The highest Nbr is kept in _directConstructionDataCnt, and the total row takes
                ' the next number; if the highest Nbr is 12, the total row gets Nbr 13.
                _directConstructionDataCnt = maxRows(0)("Nbr")

                Dim dtchokuRow As New ConstructionDetailEntity
                dtchokuRow.Indent = "1"
                dtchokuRow.Nbr = _directConstructionDataCnt + 1
                ' KousyuNbr 9 is outside the 0 to 5 range that SetTotalKingaku scans, so this
                ' total row is never counted in a later total.
                dtchokuRow.KousyuNbr = 9
                dtchokuRow.Himoku1 = "直接工事費"
                dtchokuRow.Himoku2 = ""
                dtchokuRow.Himoku3 = ""
                dtchokuRow.Volume1 = 1
                dtchokuRow.Tani = "式"
                dtchokuRow.Tanka1 = ""
                dtchokuRow.Volume2 = ""
                dtchokuRow.Tanka2 = ""
                dtchokuRow.Kingaku2 = ""
                dtchokuRow.KeihiKbn = ""
                ' Kingaku1 is always filled, whereas Kingaku2 keeps the empty string unless
                ' FirstOrChange is 2; Tekiyo2 and Tekiyo3 follow the same rule below.
                dtchokuRow.Kingaku1 = SetTotalKingaku(data, "Kingaku1")

                ' 当初・変更表示の場合
                If _baseParameter.FirstOrChange = 2 Then
                    dtchokuRow.Kingaku2 = SetTotalKingaku(data, "Kingaku2")
                End If

                dtchokuRow.Tekiyo1 = ""
                dtchokuRow.Tekiyo2 = ""
                dtchokuRow.Tekiyo3 = ""
                dtchokuRow.Tekiyo2 = EditTekiyoSikyuHin(data, 1)

                If _baseParameter.FirstOrChange = 2 Then
                    dtchokuRow.Tekiyo3 = EditTekiyoSikyuHin(data, 2)
                End If
                SetUchiwakeDetailData(dtchokuRow, data)

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' 「内訳書工事点検分」【但し書き】
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function EditTekiyoSikyuHin(data As DataTable, kbn As Integer) As String
            Dim tekiyo As String = String.Empty
            Try
                ' Only rows whose KeihiKbn starts with 6 are summed. kbn must be 1 or 2, because
                ' it picks the column SumKingaku1 or SumKingaku2 and Compute throws for a column
                ' that does not exist.
                Dim expression As String = "KeihiKbn like '6%'"
                Dim result As Object = data.Compute("Sum(SumKingaku" & kbn & ")", expression)
                ' Compute returns DBNull when no row matches. A positive sum such as 1234567 gives
                ' "支給品費1,234,567円含まず", and zero or a negative sum leaves the empty string.
                If Not IsDBNull(result) Then
                    Dim marterial As Decimal = Convert.ToDecimal(result)
                    If marterial > 0 Then
                        tekiyo = "支給品費" + marterial.ToString("#,##0") + "円含まず"
                    End If
                End If
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
            Return tekiyo
        End Function

        ''' <summary>直接工事費の金額を設定</summary>
        ''' <remarks>2011/06/03 IT-000920 屈曲修正対応</remarks>
        Private Function SetTotalKingaku(ByVal data As DataTable, ByVal columnName As String) As String
            ' KousyuNbr values 0 to 5 are tried in order, and only the first one that has rows is
            ' summed before Exit For. For example, with no rows for 0 and rows of 100, 200 and 300
            ' for 1, the result is "600", and rows for 2 to 5 are not added. If none of these
            ' values match, the result is the empty string.
            Dim totalKingaku As String = String.Empty
            Dim total As Long = 0

            Try

                'IT-000920
                For itr As Integer = 0 To 5 '直接工事費のデータをData Tableから取得
                    Dim directDataRow() As DataRow = data.Select("KousyuNbr=" & itr.ToString)
                    If Not directDataRow Is Nothing AndAlso directDataRow.Count > 0 Then   '直接工事費のデータがData Tableにの場合

                        For Each directRow In directDataRow
                            total += directRow(columnName) '入力されている直接工事費のデータの行を追加する
                        Next

                        totalKingaku = Parse.ToString(total, False)
                        Exit For

                    End If
                Next

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
            Return totalKingaku
        End Function
#End Region

    End Class
End Namespace
