' Computes cost figures for construction change estimates and builds the data tables of a
' breakdown report, inside a form class. ReplaceToWork loads the figures of one amount item from
' work tables into a Hashtable keyed "D…" and a Dic3 keyed by ("E" or "F", number).
' CalcGeneralManagementCostAmount then combines those same slots into one amount. The
' change-correction functions scale amounts using the rate and work kind held in
' _workExpensesBasic. SelectDirectConstructionCostsReport adds a header table and then a detail
' table to reportData before its footer step. Most methods log errors through Logger and rethrow
' them.
Imports System.Data
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.Common.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Operation

Namespace Forms
    Partial Public Class C0270Form

        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "1.コンストラクタ/デストラクタ"
#Region "2.メンバ定数宣言"
#End Region
#Region "3.メンバ変数宣言"
#End Region

#End Region

#Region "5.イベントハンドラ"
#Region "6.非同期処理"
#End Region
#Region "7.JOB実行"
#End Region
#End Region

#Region "8.内部処理"
        ''' <summary>
        ''' Adds the construction cost, slots D8, E8 and F8 and the target amount, and subtracts D2,
        ''' D6, E6, F2 and F6, all slots that ReplaceToWork fills. Example: cost 1000, D2 100, D6
        ''' 50, D8 30, E6 20, E8 10, F2 5, F6 5, F8 5 and target 200 give
        ''' 1000−100−50+30−20+10−5−5+5+200 = 1065.
        ''' </summary>
        Private Function CalcGeneralManagementCostAmount(ByVal constructionCosts As Decimal, ByVal directConstructionCosts As Hashtable, ByVal commonTemporaryConstruction As Dic3(Of String, String, Decimal), ByVal targeForMoney As Decimal) As Decimal
            Dim _CalcGeneralManagementCostAmount As Decimal = 0D

            Try
                _CalcGeneralManagementCostAmount = constructionCosts -
                                               directConstructionCosts("D2") -
                                               directConstructionCosts("D6") +
                                               directConstructionCosts("D8") +
                                              (-commonTemporaryConstruction("E", "6") + commonTemporaryConstruction("E", "8")) +
                                              (-commonTemporaryConstruction("F", "2") - commonTemporaryConstruction("F", "6") + commonTemporaryConstruction("F", "8")) +
                                              targeForMoney
            Catch ex As Exception
                ' The error is logged and rethrown, so the caller sees the failure and no partial
                ' sum is returned.
                Logger.WriteError(ex)
                Throw ex
            End Try

            Return _CalcGeneralManagementCostAmount
        End Function
        ''' <summary>
        ''' 見積書 明細データ
        ''' </summary>
        ''' <param name="ent">ConstructionEstimatesEntity</param>
        ''' <param name="data">DataTable</param>
        Private Sub SetMitumoriDetailData(ent As ConstructionEstimatesEntity, ByRef data As DataTable)
            ' The row is created from data, so it carries data's columns. Each column name
            ' assigned below must exist there, or the assignment throws and the row is never
            ' added. Indent is always "0", so every estimate detail row gets the same indent
            ' value.
            Dim _Row As DataRow = data.NewRow()

            Try
                _Row("Indent") = "0"
                _Row("Himoku1") = ent.Himoku1
                _Row("Himoku2") = ent.Himoku2
                _Row("Volume") = ent.Volume
                _Row("Tani") = ent.Tani
                _Row("FirstKingaku") = ent.FirstKingaku
                _Row("FirstTosho") = ent.FirstTosho
                _Row("FirstSinki") = ent.FirstSinki
                _Row("FirstTotal") = ent.FirstTotal
                _Row("CngKingaku") = ent.CngKingaku
                _Row("CngTosho") = ent.CngTosho
                _Row("CngSinki") = ent.CngSinki
                _Row("CngTotal") = ent.CngTotal

                data.Rows.Add(_Row)
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub
        Private Sub ReplaceToWork(ByVal kingakuItemNo As Integer, ByRef directConstructionCosts As Hashtable, ByRef commonTemporaryConstruction As Dic3(Of String, String, Decimal), ByVal workAllChoku As Hashtable, ByVal workExpensesDirect As Dic3(Of String, String, Decimal), ByVal workExpensesCommon As Dic3(Of String, String, Decimal))
            Try
                ' Every key of the CalcKeihi list is cleared first, as "D" plus the key in the
                ' Hashtable and under both "E" and "F" in the Dic3. Slots that are not overwritten
                ' below then do not keep figures from an item processed earlier.
                For Each key As String In _calckeihiList.CalcKeihi.Keys
                    directConstructionCosts("D" & key) = 0
                Next

                Dim _bunrui As New DocumentPrintDefinition.Himoku

                For Each key As String In _calckeihiList.CalcKeihi.Keys
                    commonTemporaryConstruction("E", key) = 0
                    commonTemporaryConstruction("F", key) = 0
                Next

                ' From here the slots are filled for item kingakuItemNo. workAllChoku is looked up
                ' by the item number as a string, and the two Dic3 tables by the item number and a
                ' column index.
                directConstructionCosts("D11") = workAllChoku(kingakuItemNo.ToString)
                ' Key "99" has no "D" prefix and receives the same value as D1.
                directConstructionCosts("99") = workExpensesDirect(kingakuItemNo, 4)
                directConstructionCosts("D1") = workExpensesDirect(kingakuItemNo, 4)
                directConstructionCosts("D2") = workExpensesDirect(kingakuItemNo, 5)
                ' D3 and D4 receive the same sum of columns 6, 7, 9, 13, 14 and 25. Some columns
                ' feed several slots; for example, column 9 counts in D3, D4, D5 and D6.
                directConstructionCosts("D3") = workExpensesDirect(kingakuItemNo, 6) + workExpensesDirect(kingakuItemNo, 7) + workExpensesDirect(kingakuItemNo, 9) + workExpensesDirect(kingakuItemNo, 13) + workExpensesDirect(kingakuItemNo, 14) + workExpensesDirect(kingakuItemNo, 25)
                directConstructionCosts("D4") = workExpensesDirect(kingakuItemNo, 6) + workExpensesDirect(kingakuItemNo, 7) + workExpensesDirect(kingakuItemNo, 9) + workExpensesDirect(kingakuItemNo, 13) + workExpensesDirect(kingakuItemNo, 14) + workExpensesDirect(kingakuItemNo, 25)
                directConstructionCosts("D5") = workExpensesDirect(kingakuItemNo, 7) + workExpensesDirect(kingakuItemNo, 8) + workExpensesDirect(kingakuItemNo, 9) + workExpensesDirect(kingakuItemNo, 25)
                directConstructionCosts("D6") = workExpensesDirect(kingakuItemNo, 8) + workExpensesDirect(kingakuItemNo, 9) + workExpensesDirect(kingakuItemNo, 11) + workExpensesDirect(kingakuItemNo, 12) + workExpensesDirect(kingakuItemNo, 13) + workExpensesDirect(kingakuItemNo, 14)
                directConstructionCosts("D7") = workExpensesDirect(kingakuItemNo, 10)
                directConstructionCosts("D8") = workExpensesDirect(kingakuItemNo, 11) + workExpensesDirect(kingakuItemNo, 12) + workExpensesDirect(kingakuItemNo, 14) + workExpensesDirect(kingakuItemNo, 13) + workExpensesDirect(kingakuItemNo, 25)
                ' E5 and E6 both hold columns 16 plus 17, while E2, E3, E4 and E7 are forced to
                ' zero.
                commonTemporaryConstruction("E", "11") = workExpensesCommon(kingakuItemNo, 15)
                commonTemporaryConstruction("E", "2") = 0
                commonTemporaryConstruction("E", "3") = 0
                commonTemporaryConstruction("E", "4") = 0
                commonTemporaryConstruction("E", "5") = workExpensesCommon(kingakuItemNo, 16) + workExpensesCommon(kingakuItemNo, 17)
                commonTemporaryConstruction("E", "6") = workExpensesCommon(kingakuItemNo, 16) + workExpensesCommon(kingakuItemNo, 17)
                commonTemporaryConstruction("E", "7") = 0
                commonTemporaryConstruction("E", "8") = workExpensesCommon(kingakuItemNo, 18)
                ' On the F side, F5 is columns 21 plus 22 and F6 is column 22 alone. F3 and F4 are
                ' not set here; they keep the zero written by the clearing loop when their keys
                ' are in the CalcKeihi list.
                commonTemporaryConstruction("F", "11") = workExpensesCommon(kingakuItemNo, 19)
                commonTemporaryConstruction("F", "2") = workExpensesCommon(kingakuItemNo, 20)
                commonTemporaryConstruction("F", "5") = workExpensesCommon(kingakuItemNo, 22) + workExpensesCommon(kingakuItemNo, 21)
                commonTemporaryConstruction("F", "6") = workExpensesCommon(kingakuItemNo, 22)
                commonTemporaryConstruction("F", "7") = 0
                commonTemporaryConstruction("F", "8") = workExpensesCommon(kingakuItemNo, 23)
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub
        ''' <summary>
        ''' Multiplies the amount by TyokkinRakusatsuRate as a Double and truncates the result with
        ''' Int, which rounds toward negative infinity. For example, 12345 × 0.95 = 11727.75 gives
        ''' 11727, and −10.5 would give −11.
        ''' </summary>
        Private Function CalcChangeCorrectionTou(ByVal kingaku As Decimal) As Decimal
            Dim _CalcChangeCorrectionTou As Decimal = 0D

            Try
                _CalcChangeCorrectionTou = Int(CDbl(kingaku) * _workExpensesBasic.TyokkinRakusatsuRate)
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

            Return _CalcChangeCorrectionTou
        End Function
        Private Function CalcChangeCorrectionHen(ByVal tou As DocumentPrintEntity, ByVal hen As DocumentPrintEntity) As Decimal
            Dim _CalcChangeCorrectionHen As Decimal = 0D

            Try
                ' Both values are divisors below, so a zero in either one returns 0 before any
                ' division by zero can happen.
                If tou.TargetAmountForMoney = 0 OrElse tou.RateAssignment = 0 Then
                    _CalcChangeCorrectionHen = 0
                    Return _CalcChangeCorrectionHen
                End If

                ' Scales tou's cost by the ratio of the two target amounts, then by the ratio of
                ' the two assignment rates. Example: tou target 1000, cost 800, rate 0.9 and hen
                ' target 1200, rate 0.85 give 1200×800/1000 = 960, then 960×0.85/0.9 ≈ 906.67.
                Dim _kingaku As Decimal = hen.TargetAmountForMoney * tou.Costs / tou.TargetAmountForMoney
                Dim _changeCorrection = _kingaku * hen.RateAssignment / tou.RateAssignment

                ' WorkKubun 3 passes the value to RO and any other kind passes it to TC, each with
                ' argument 1.
                If _workExpensesBasic.WorkKubun = 3 Then
                    _CalcChangeCorrectionHen = RO(_changeCorrection, 1)
                Else
                    _CalcChangeCorrectionHen = TC(_changeCorrection, 1)
                End If

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

            Return _CalcChangeCorrectionHen
        End Function
#Region "内訳データ"
        ''' <summary>
        ''' Builds the breakdown report in order: the header table is added to reportData, then the
        ''' detail table, then SetUchiwakeDataFooter runs. Only ArgumentException is logged here;
        ''' any other exception passes up unlogged.
        ''' </summary>
        Private Sub SelectDirectConstructionCostsReport()
            Try
                reportData.Tables.Add(MakeUchiwakeDataTitle())
                reportData.Tables.Add(MakeUchiwakeDataDetail())
                SetUchiwakeDataFooter()
            Catch ex As ArgumentException
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub
        ''' <summary>
        ''' Builds a one-row header table named through SetTableName. The addressee, address and
        ''' name columns stay empty strings; only the work name, the change count text and Setumei
        ''' are filled.
        ''' </summary>
        Private Function MakeUchiwakeDataTitle() As DataTable
            Dim tableName As String = SetTableName(ReportClass.Header)
            Dim dic As New DataTable(tableName)

            Try
                dic.Columns.Add("Atena", GetType(String))
                dic.Columns.Add("Atena1", GetType(String))
                dic.Columns.Add("Address", GetType(String))
                dic.Columns.Add("Address1", GetType(String))
                dic.Columns.Add("Name", GetType(String))
                dic.Columns.Add("Name1", GetType(String))
                dic.Columns.Add("KojiName", GetType(String))
                dic.Columns.Add("Tousyo", GetType(String))
                dic.Columns.Add("FirstOrChange", GetType(String))

                Dim row As DataRow
                row = dic.NewRow()
                row("Atena") = ""
                row("Atena1") = ""
                row("Address") = ""
                row("Address1") = ""
                row("Name") = ""
                row("Name1") = ""
                row("KojiName") = KojiNameTextBoxEx.Text
                ' The count text is converted to full-width characters before it is wrapped, so
                ' "3" becomes "３" inside "（第３回変更）".
                row("Tousyo") = "（第" & StrConv(KaisuTextBoxEx.Text, VbStrConv.Wide) & "回変更）"
                row("FirstOrChange") = Setumei
                dic.Rows.Add(row)

            Catch ex As Exception
                ' Unlike most methods here, the error is rethrown without being logged.
                Throw ex
            End Try

            Return dic
        End Function
        ''' <summary>
        ''' Builds the detail table named through SetTableName(ReportClass.Body_Body). Its columns
        ''' are always set, but it is filled only when GetDetailData returns a table with rows;
        ''' otherwise it is returned with columns and no rows.
        ''' </summary>
        Private Function MakeUchiwakeDataDetail() As DataTable
            Dim tableName As String = SetTableName(ReportClass.Body_Body)
            Dim dic As New DataTable(tableName)

            Try

                Dim detail As DataTable = Nothing

                SetUchiwakeDataColumn(dic)
                detail = GetDetailData()

                If detail IsNot Nothing AndAlso detail.Rows.Count > 0 Then
                    RecalculationUchiwakeDetailData(dic, detail)

                    '通常労務費建設業種別データ作成
                    If _initData.ChangeTableOfCommon = 1 Then
                        ' When ChangeTableOfCommon is 1, totals are set, rows by industry are made
                        ' from construction, and the table is then sorted after both of those
                        ' steps.
                        SetUchiwakeTotalData(dic)
                        MakeUchiwakeDataNormalIndustrialSpecies(dic, construction)
                        SortUchiwakeData(dic)
                    End If

                    If _initData.ChangeTableOfCommon = 2 Then
                        ' For value 2 nothing is added to the table and only
                        ' _commonTemporaryConstructionEx is set; any other value changes nothing
                        ' here.
                        _commonTemporaryConstructionEx = True
                    End If
                End If

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

            Return dic
        End Function
#End Region
#End Region

#Region "9.Designer"
#End Region

    End Class
End Namespace
