' Fills an expense-rate entity from a document header and a rate-table row, and computes per-unit
' costs of construction breakdowns by summing their detail rows. The GetExpenseRate overloads
' derive a cost class code, a division number and an April 1 effective-date string from the
' header, then copy the first returned row's limits and variables. The GetExpenseRateRevision
' overloads do the same for correction factors; the machine overload picks the first row whose
' conditions accept the prior pay rate. CalcStackingCosts and CalcKasetsuStackingCosts read detail
' rows and recurse into rows whose detail common code starts with "T". They total amounts per
' expense key in tables built by MakeExpensesSaveTable or MakeKasetsuExpensesSaveTable, then
' divide by the header quantity. Callers pass entities that are filled or changed in place, and
' the data operator is either supplied by the caller or opened and disposed inside a single call.
Imports Evdadex.Operation
Imports Evdadex.Operation.Comparisons
Imports Tortalix.Standard
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.DocumentPrint.Definition.DocumentPrintDefinition
Imports Evdadex.DocumentPrint.Entities

Partial Public Class CommonDocumentPrint

    ''' <summary>
    ''' 経費率引き当て処理
    ''' </summary>
    Public Overloads Shared Sub GetExpenseRate(entHeader As Entities.DocumentPrintEntity,
                                               ByRef ent As Entities.ExpenseRateEntity,
                                               identityIdCode As String, databaseConnectionName As String)
        ' ent itself is later passed to GetExpenserateData, so every field set on it before the
        ' lookup, down to the date, is available to that query.
        Try
            ent.IdentityId = identityIdCode 'identity_id

            ' Work division and type number are copied onto ent first because the Select below
            ' reads them from ent, not from the header.
            ent.WorkDivision = entHeader.WorkKubun                          'work_division
            ent.TypeNumber = entHeader.TypeNbr                              'type_number

            Select Case identityIdCode                                      'identity_id
                Case "4" '手間                                              'identity_id
                    '経費分類コード
                    ent.CostsNameCode = "1"
                    '工事
                    If ent.WorkDivision = 1 And ent.TypeNumber = "5" Then   'work_division 'type_number
                        ' Work division 1 with type "5" is the only combination that switches the
                        ' cost class to "2"; every other combination keeps "1".
                        ent.CostsNameCode = "2"
                    End If

                    '種別コード
                    ent.DivisionNumber = "000"                              'division_number
                    ' ImageUp picks the division: "1" gives "004", "2" gives "001", and any other
                    ' value keeps "000".
                    If entHeader.ImageUp = "1" Then
                        ent.DivisionNumber = "004"                          'division_number
                    ElseIf entHeader.ImageUp = "2" Then
                        ent.DivisionNumber = "001"                          'division_number
                    End If
                    ' Work division 3 differs only for ImageUp "2", which becomes "006" instead of
                    ' "001"; "1" still gives "004".
                    If ent.WorkDivision = 3 Then                            'work_division
                        If entHeader.ImageUp = "1" Then
                            ent.DivisionNumber = "004"                      'division_number
                        ElseIf entHeader.ImageUp = "2" Then
                            ent.DivisionNumber = "006"                      'division_number
                        End If
                    End If

                    ' This check runs last, so for work division 1 with type "5" the header's
                    ' Kousyu replaces whatever ImageUp chose. For example, ImageUp "1" first sets
                    ' "004", and then Kousyu overwrites it.
                    If ent.WorkDivision = 1 And ent.TypeNumber = "5" Then   'work_division 'type_number
                        ent.DivisionNumber = entHeader.Kousyu
                    End If

                Case "3" '機械
                    '経費分類コード
                    ent.CostsNameCode = ""

                    ' Only type "6" takes Kousyu; every other type number uses the fixed "000".
                    If ent.TypeNumber = "6" Then                            'type_number
                        '種別コード(請負)
                        ent.DivisionNumber = entHeader.Kousyu
                    Else
                        '種別コード
                        ent.DivisionNumber = "000"
                    End If
                ' Any identity code other than "4" or "3" gets an empty cost class, with the
                ' header's Kousyu as its division number.
                Case Else
                    '経費分類コード
                    ent.CostsNameCode = ""
                    '種別コード(請負)
                    ent.DivisionNumber = entHeader.Kousyu
            End Select

            ' The applied year is placed in front of a fixed "/04/01", so the stored value is a
            ' string naming April 1 of that year, not a Date.
            ent.ExpensesCostsDate = String.Format("{0}/04/01", entHeader.ExpensesAppliedYears.ToString())   'expenses_applied_years

            ' The operator is created from the connection name and disposed when this block ends,
            ' so it lives only for this one lookup.
            Using dop As New DataOperators.ExpenseRateDataOperator(databaseConnectionName)
                Try

                    Dim dt As DataTable = dop.GetExpenserateData(ent)
                    ' Only the first returned row is read. With a Nothing table or no rows, the
                    ' rate fields of ent keep whatever they held on entry.
                    If (dt IsNot Nothing) AndAlso (dt.Rows.Count > 0) Then
                        ' Columns are read by name, so a column name the query does not return
                        ' raises an error that reaches the outer handler.
                        ent.SmallestTargetMoney = CStr(dt.Rows(0)("smallest_target_money"))            'smallest_target_money
                        ent.MaximumValue = CStr(dt.Rows(0)("maximum_value"))                           'maximum_value
                        ent.VariableA = CStr(dt.Rows(0)("variable_a"))                                 'variable_a
                        ent.VariableB = CStr(dt.Rows(0)("variable_b"))                                 'variable_b
                        ent.VariableC = CStr(dt.Rows(0)("variable_c"))                                 'variable_c
                        ent.MimiumValue = CStr(dt.Rows(0)("mimium_value"))                             'mimium_value
                        ent.BiggesTargetMoney = CStr(dt.Rows(0)("biggest_target_money"))               'biggest_target_money
                        ent.VariableUa = CStr(dt.Rows(0)("variable_ua"))                               'variable_ua
                        ent.VariableUb = CStr(dt.Rows(0)("variable_ub"))                               'variable_ub
                        ent.VariableLa = CStr(dt.Rows(0)("variable_la"))                               'variable_la
                        ent.VariableLb = CStr(dt.Rows(0)("variable_lb"))                               'variable_lb
                        ent.CalculationMethod = CStr(dt.Rows(0)("calculation_method"))                 'calculation_method
                    End If
                Catch ex As Exception
                    Throw ex
                End Try
            End Using
        Catch ex As Exception
            ' Errors from either the setup or the lookup are logged here once and then raised
            ' again to the caller.
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 経費率引き当て処理
    ''' </summary>
    Public Overloads Shared Sub GetExpenseRate(entHeader As Entities.DocumentPrintEntity,
                                               ByRef ent As Entities.ExpenseRateEntity,
                                               identityIdCode As String, databaseConnectionName As String,
                                               ByRef dop As DataOperators.ExpenseRateDataOperator)
        ' This is the same lookup as the overload above, but it uses the caller's operator. That
        ' operator is neither created nor disposed here, so several lookups can share one
        ' instance.
        Try
            ent.IdentityId = identityIdCode 'identity_id

            ent.WorkDivision = entHeader.WorkKubun                          'work_division
            ent.TypeNumber = entHeader.TypeNbr                              'type_number

            Select Case identityIdCode                                      'identity_id
                Case "4" '手間                                              'identity_id
                    '経費分類コード
                    If ent.WorkDivision = 1 Or ent.WorkDivision = 2 Then
                        ' Here the cost class depends only on work division: 1 or 2 give "1", and
                        ' any other value, including 3 or 4, gives "2". Type number plays no part,
                        ' unlike the other overload.
                        ent.CostsNameCode = "1"
                    Else
                        ent.CostsNameCode = "2"
                    End If
                    '種別コード
                    ent.DivisionNumber = "000"                              'division_number
                    If entHeader.ImageUp = "1" Then
                        ent.DivisionNumber = "004"                          'division_number
                    ElseIf entHeader.ImageUp = "2" Then
                        ent.DivisionNumber = "001"                          'division_number
                    End If

                    ' Work divisions 3 and 4 both turn ImageUp "2" into "006". There is no later
                    ' Kousyu override in this overload, so work division 1 with type "5" keeps the
                    ' ImageUp result.
                    If ent.WorkDivision = 3 Or ent.WorkDivision = 4 Then                            'work_division
                        If entHeader.ImageUp = "1" Then
                            ent.DivisionNumber = "004"                      'division_number
                        ElseIf entHeader.ImageUp = "2" Then
                            ent.DivisionNumber = "006"                      'division_number
                        End If
                    End If

                Case "3" '機械
                    '経費分類コード
                    ent.CostsNameCode = ""

                    If ent.TypeNumber = "6" Then                            'type_number
                        '種別コード(請負)
                        ent.DivisionNumber = entHeader.Kousyu
                    Else
                        '種別コード
                        ent.DivisionNumber = "000"
                    End If
                Case Else
                    '経費分類コード
                    ent.CostsNameCode = ""
                    '種別コード(請負)
                    ent.DivisionNumber = entHeader.Kousyu
            End Select

            ent.ExpensesCostsDate = String.Format("{0}/04/01", entHeader.ExpensesAppliedYears.ToString())   'expenses_applied_years

            Try
                ' The caller must pass a usable operator; a Nothing dop raises an exception here,
                ' which the outer handler logs.
                Dim dt As DataTable = dop.GetExpenserateData(ent)
                ' As in the other overload, an empty result leaves the rate fields of ent
                ' unchanged.
                If (dt IsNot Nothing) AndAlso (dt.Rows.Count > 0) Then
                    ent.SmallestTargetMoney = CStr(dt.Rows(0)("smallest_target_money"))            'smallest_target_money
                    ent.MaximumValue = CStr(dt.Rows(0)("maximum_value"))                           'maximum_value
                    ent.VariableA = CStr(dt.Rows(0)("variable_a"))                                 'variable_a
                    ent.VariableB = CStr(dt.Rows(0)("variable_b"))                                 'variable_b
                    ent.VariableC = CStr(dt.Rows(0)("variable_c"))                                 'variable_c
                    ent.MimiumValue = CStr(dt.Rows(0)("mimium_value"))                             'mimium_value
                    ent.BiggesTargetMoney = CStr(dt.Rows(0)("biggest_target_money"))               'biggest_target_money
                    ent.VariableUa = CStr(dt.Rows(0)("variable_ua"))                               'variable_ua
                    ent.VariableUb = CStr(dt.Rows(0)("variable_ub"))                               'variable_ub
                    ent.VariableLa = CStr(dt.Rows(0)("variable_la"))                               'variable_la
                    ent.VariableLb = CStr(dt.Rows(0)("variable_lb"))                               'variable_lb
                    ent.CalculationMethod = CStr(dt.Rows(0)("calculation_method"))                 'calculation_method
                End If
            Catch ex As Exception
                Throw ex
            End Try
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 経費料引き当て改訂処理（機械以外）
    ''' </summary>
    ''' <param name="entHeader">出力エンティティ</param>
    ''' <param name="ent">経費料率エンティティ</param>
    ''' <param name="identityIdCd">単価ID</param>
    ''' <param name="databaseConnectionName">DB接続名</param>
    Public Overloads Shared Sub GetExpenseRateRevision(entHeader As Entities.DocumentPrintEntity,
                                                        ByRef ent As Entities.ExpenseRateEntity,
                                                        identityIdCd As Integer,
                                                        databaseConnectionName As String)
        Try
            ent.IdentityId = identityIdCd                           'identity_id
            ent.WorkDivision = entHeader.WorkKubun                  'work_division
            ent.TypeNumber = entHeader.TypeNbr                      'type_number
            ' For revisions, the division number comes from the header's area correction rather
            ' than from ImageUp or Kousyu.
            ent.DivisionNumber = entHeader.AreaCorrection           'division_number

            ent.ConstructionTypeNumber = ""
            ' The Integer is compared with the string "3" through Visual Basic's implicit
            ' conversion. An identity code of 3 leaves the construction type empty, and any other
            ' code takes Kousyu.
            If identityIdCd <> "3" Then
                ent.ConstructionTypeNumber = entHeader.Kousyu
            End If

            ent.ExpensesCostsDate = String.Format("{0}/04/01", entHeader.ExpensesAppliedYears.ToString())   'expenses_applied_years
            Using dop As New DataOperators.ExpenseRateDataOperator(databaseConnectionName)
                Try
                    ' Only the first row matters. Unlike the machine overload, no condition is
                    ' tested, so that row's factor is taken whatever its condition columns hold.
                    Dim dt As DataTable = dop.GetMaExpenseRateRevisionData(ent)
                    If (dt IsNot Nothing) AndAlso (dt.Rows.Count > 0) Then
                        ' ToString on a DBNull column yields an empty string, so null columns
                        ' become "" here instead of raising an error.
                        ent.CorrectionFactor = dt.Rows(0)("correction_factor").ToString()       'correction_factor
                        ent.CalculationMethod = dt.Rows(0)("calculation_method").ToString()     'calculation_method
                        ent.ConditionValue1 = dt.Rows(0)("condition_value1").ToString()         'condition_value1
                        ent.ConditionMark1 = dt.Rows(0)("condition_mark1").ToString()           'condition_mark1
                        ent.ConditionValue2 = dt.Rows(0)("condition_value2").ToString()         'condition_value2
                        ent.ConditionMark2 = dt.Rows(0)("condition_mark2").ToString()           'condition_mark2
                    End If
                Catch ex As Exception
                    Throw ex
                End Try
            End Using
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 経費料引き当て改訂処理（機械）
    ''' </summary>
    ''' <param name="entHeader">出力エンティティ</param>
    ''' <param name="ent">経費料率エンティティ</param>
    ''' <param name="databaseConnectionName">DB接続名</param>
    Public Overloads Shared Sub GetExpenseRateRevision(entHeader As Entities.DocumentPrintEntity,
                                                        ByRef ent As Entities.ExpenseRateEntity,
                                                        databaseConnectionName As String)
        Dim dt As DataTable
        Dim payRate As Decimal
        Try
            ' The identity code is fixed to "3", and division and construction type are emptied,
            ' so those two fields carry no value into the revision query.
            ent.IdentityId = "3"                                    'identity_id
            ent.WorkDivision = entHeader.WorkKubun                  'work_division
            ent.TypeNumber = entHeader.TypeNbr                      'type_number
            ent.DivisionNumber = String.Empty                       'division_number
            ent.ConstructionTypeNumber = String.Empty               'construction_type_number

            ent.ExpensesCostsDate = String.Format("{0}/04/01", entHeader.ExpensesAppliedYears.ToString())   'expenses_applied_years
            Using dop As New DataOperators.ExpenseRateDataOperator(databaseConnectionName)
                Try
                    dt = dop.GetMaExpenseRateRevisionData(ent)
                    If (dt IsNot Nothing) AndAlso (dt.Rows.Count > 0) Then
                        ' The header's previous pay rate is converted to Decimal once, before the
                        ' loop, and every row's conditions are tested against that same value.
                        payRate = New Decimal(entHeader.BeforPayRate)
                        ' Rows are tried in the order the query returns them, and the first row
                        ' whose conditions pass is copied into ent. Row order therefore decides
                        ' between overlapping ranges.
                        For Each dr As DataRow In dt.Rows
                            ' Each candidate row is held in its own entity, so ent changes only
                            ' when a row matches.
                            Dim lent As New Entities.ExpenseRateEntity
                            lent.CorrectionFactor = Parse.ToString(dr("correction_factor"), False)       'correction_factor
                            lent.CalculationMethod = Parse.ToString(dr("calculation_method"), False)     'calculation_method
                            lent.ConditionValue1 = Parse.ToString(dr("condition_value1"), False)         'condition_value1
                            lent.ConditionMark1 = Parse.ToString(dr("condition_mark1"), False)           'condition_mark1
                            lent.ConditionValue2 = Parse.ToString(dr("condition_value2"), False)         'condition_value2
                            lent.ConditionMark2 = Parse.ToString(dr("condition_mark2"), False)           'condition_mark2

                            ' A row without a first condition mark is skipped entirely, even if it
                            ' carries a correction factor.
                            If Not CommonFunctions.IsNull(lent.ConditionMark1) Then
                                ' Condition values are multiplied by 100 before comparing, so the
                                ' pay rate is checked on a scale 100 times that of the stored
                                ' values. For example, a condition value of "0.25" becomes 25 and
                                ' is compared with the pay rate using the operator named by mark
                                ' 1.
                                Dim isOk As Boolean = Comparisons.Perform(Of Decimal)(lent.ConditionMark1, payRate, New Decimal(CDbl(lent.ConditionValue1) * 100))
                                ' The second condition is tested only when the first passed and a
                                ' second mark is present, so a single-condition row is decided by
                                ' mark 1 alone.
                                If isOk AndAlso lent.ConditionMark2 IsNot String.Empty Then
                                    isOk = Comparisons.Perform(Of Decimal)(lent.ConditionMark2, payRate, New Decimal(CDbl(lent.ConditionValue2) * 100))
                                End If

                                ' If no row matches, ent keeps its previous correction fields;
                                ' nothing is reset here.
                                If isOk Then
                                    ent.CorrectionFactor = lent.CorrectionFactor
                                    ent.CalculationMethod = lent.CalculationMethod
                                    ent.ConditionValue1 = lent.ConditionValue1
                                    ent.ConditionMark1 = lent.ConditionMark1
                                    ent.ConditionValue2 = lent.ConditionValue2
                                    ent.ConditionMark2 = lent.ConditionMark2
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                Catch ex As Exception
                    ' Throw with no operand rethrows the same exception, keeping its stack trace
                    ' intact for the logger below.
                    Throw
                End Try
            End Using
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' 丸め単位数量丸めを元に戻す
    ''' </summary>
    ''' <param name="workKbn">作業区分</param>
    ''' <param name="hatyu">発注者</param>
    ''' <param name="volume">数量</param>
    Public Shared Function RoundingUchiwakeSuryo(workKbn As String, hatyu As String, volume As Decimal) As Decimal
        ' ret starts at 0, so a combination that matches none of the branches below returns 0
        ' rather than the input volume.
        Dim ret As Decimal = 0
        Try
            ' Work division "4" is checked first, so it passes 3 even when the orderer is "01",
            ' which on its own would pass 4.
            If workKbn = "4" Then
                '機械の場合
                ret = OriginalFunctions.RO(volume, 3)

            ElseIf hatyu = "11" Then                            '発注者=11:その他

                ret = OriginalFunctions.RO(volume, 3)

            ElseIf hatyu = "02" OrElse hatyu = "12" Then    '発注者=02:県

                ' Orderer codes "11", "02", "12", "03" and "13" all pass 3 to RO, the same as work
                ' division "4".
                ret = OriginalFunctions.RO(volume, 3)

            ElseIf hatyu = "03" OrElse hatyu = "13" Then    '発注者=03:市

                ret = OriginalFunctions.RO(volume, 3)

            ElseIf hatyu = "01" Then                            '発注者=01:国

                ' Only orderer "01" passes 4. For example, work division "1" with orderer "01"
                ' uses 4, while the same volume with orderer "02" uses 3.
                ret = OriginalFunctions.RO(volume, 4)

            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

        Return ret
    End Function


    ''' <summary>
    '''   工事内訳書(施工内訳書)明細単価計算
    ''' </summary>
    ''' <param name="entH">施工内訳書ヘッダーエンティティ</param>
    ''' <param name="stackExpensesCosts">金額保存Hash</param>
    ''' <returns>単価</returns>
    Public Overloads Shared Function CalcStackingCosts(entH As KjSekouchiwakeEditEntity,
                                                       ByRef stackExpensesCosts As Hashtable,
                                                       dop As DataOperators.SekoUchiwakeDataOperator) As Decimal

        ' ret holds only the current detail row's amount; it is overwritten on each iteration and
        ' is not what the function returns.
        Dim ret As Decimal = 0

        Dim stackExpensesCosts2 As New Hashtable   '金額保存(単価)

        stackExpensesCosts2 = MakeExpensesSaveTable()

        Dim stackExpensesCosts3 As New Hashtable   '金額保存(金額)

        ' stackExpensesCosts3 sums amounts per expense key across all detail rows of this
        ' breakdown, starting from every key set to "0".
        stackExpensesCosts3 = MakeExpensesSaveTable()

        Try
            'ヘッダー 対話組合せより明細エンティティ作成
            Dim entD As New KjSekouchiwakeDEditEntity

            ' The detail query is keyed on the header's work division, type, construction number,
            ' common code and breakdown id copied here.
            entD.WorkKbn = entH.WorkKbn         '作業区分
            entD.TypeNbr = entH.TypeNbr         '種別番号
            entD.KoujiNbr = entH.KoujiNbr       '工事番号
            entD.CommonCode = entH.CommonCode
            entD.UchiwakeId = entH.UchiwakeId   '内訳ID

            Dim dt As DataTable = Nothing

            dt = dop.GetkjSekoUchiwakeDEditData(entD)

            If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then

                For Each dr As DataRow In dt.Rows

                    ' entD is replaced by the row's own entity, so after the first row it no
                    ' longer holds the values used for the query.
                    entD = SaveSekoUchiwakeDEdit(dr)

                    ' An empty detail common code counts as a plain row.
                    If entD.MeisaiCommonCode.ToString().StartsWith("T", StringComparison.Ordinal) Then

                        ' entH is changed in place to describe the nested breakdown, and the
                        ' caller sees these changes. Its Suryo is not touched, so the final
                        ' division still uses this breakdown's quantity.
                        entH.WorkKbn = entD.WorkKbn                                '作業区分
                        entH.TypeNbr = entD.TypeNbr                                '種別番号
                        entH.KoujiNbr = entD.KoujiNbr                              '工事番号
                        entH.CommonCode = entD.MeisaiCommonCode.ToString()         '共通コード
                        entH.TaiwaKumiawase = entD.TaiwaKumiawase                  '対話組み合わせ
                        ' HiyoShubetsu is 1 in this method and 2 in CalcKasetsuStackingCosts,
                        ' which otherwise runs the same header query.
                        entH.HiyoShubetsu = 1                                      '費用種別

                        Dim dtSub As DataTable = Nothing

                        dtSub = dop.GetKjSekoUchiwakeEditData(entH)

                        If dtSub IsNot Nothing AndAlso dtSub.Rows.Count > 0 Then

                            Dim enth2 As New KjSekouchiwakeEditEntity

                            ' Only the first matching header row is used. If none is found, the
                            ' nested row adds nothing to the totals.
                            enth2 = SaveSekoUchiwakeEdit(dtSub(0))

                            Dim entCDetail As New ConstructionDetailEntity

                            entCDetail.KeihiKbn = dr("keihi_kbn").ToString()       '経費区分
                            ' A fresh table for each nested row keeps the nested breakdown's
                            ' per-unit results apart from this level's totals.
                            stackExpensesCosts2 = MakeExpensesSaveTable()
                            ' The recursive call returns the nested breakdown's per-unit amount
                            ' under "D11". Recursion ends at breakdowns whose detail rows carry no
                            ' "T" code.
                            entCDetail.Tanka1 = CalcStackingCosts(enth2, stackExpensesCosts2, dop)
                            entCDetail.Volume1 = dr("suryo").ToString()
                            entCDetail.Tani = dr("tani_name").ToString()

                            ' The nested unit price and this row's quantity go through
                            ' TrancateNumber, the same helper plain rows use with their own unit
                            ' price.
                            ret = TrancateNumber(entD.Suryo, entCDetail.Tanka1)

                            'add start 2020.08.04 車両操作正対応
                            '費用区分ごとに加算する
                            CalcDirectExpensesCosts(stackExpensesCosts3, entCDetail.KeihiKbn, ret)
                            'add end 2020.08.04 車両操作正対応

                        End If
                    Else
                        ' A plain row adds TrancateNumber of its own quantity and unit price to
                        ' the total of its expense class through CalcDirectExpensesCosts.
                        ret = TrancateNumber(entD.Suryo, entD.Tanka)

                        '費用区分ごとに加算する
                        CalcDirectExpensesCosts(stackExpensesCosts3, entD.KeihiKbn, ret)
                    End If

                Next

                Dim list As New CalcKeihiList

                ' Every expense key is written back into the caller's table, replacing whatever it
                ' held.
                For Each sDic As String In list.CalcKeihi.Keys

                    ' Int rounds down, so a total of 1000 over a quantity of 3 stores 333 as the
                    ' per-unit amount for that key.
                    stackExpensesCosts("D" & sDic) = Int(stackExpensesCosts3("D" & sDic) / entH.Suryo)

                Next

            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

        ' Returns the per-unit amount under "D11". When the detail query returns no rows, the
        ' caller's table is left unchanged and its own "D11" value is returned.
        Return stackExpensesCosts("D11")

    End Function


    ''' <summary>
    '''   工事内訳書(仮設工事内訳書)明細単価計算
    ''' </summary>
    ''' <param name="entH">仮設工事工事内訳書ヘッダーエンティティ</param>
    ''' <param name="stackExpensesCosts">金額保存Hash</param>
    ''' <returns>単価</returns>
    Public Overloads Shared Function CalcKasetsuStackingCosts(entH As KjSekouchiwakeEditEntity,
                                                             ByRef stackExpensesCosts As Dic3(Of String, String, Decimal),
                                                             himokuNbr As String,
                                                             dop As DataOperators.SekoUchiwakeDataOperator) As Decimal

        Dim ret As Decimal = 0

        ' himoku.n supplies the first key of the two-key tables and calcKeihiList.CalcKeihi the
        ' second; every cell visited below is a pair of those keys.
        Dim himoku As New Himoku
        Dim calcKeihiList As New CalcKeihiList
        '共通仮設費の場合、同じ工事の直接工事費かつ同じ明細コードの単価、数量を計算
        Dim cCostsTanka As New Dic3(Of String, String, Decimal) '単価計算用

        cCostsTanka = MakeKasetsuExpensesSaveTable()

        Dim stackExpensesCommonTemporaryCosts As New Dic3(Of String, String, Decimal) '項目別金額保存(共通仮設)

        ' This table collects amounts per item and expense key for all rows of this breakdown
        ' before the final division.
        stackExpensesCommonTemporaryCosts = MakeKasetsuExpensesSaveTable()

        Try
            'ヘッダー 対話組合せより明細エンティティ作成
            Dim entD As New KjSekouchiwakeDEditEntity

            entD.WorkKbn = entH.WorkKbn         '作業区分
            entD.TypeNbr = entH.TypeNbr         '種別番号
            entD.KoujiNbr = entH.KoujiNbr       '工事番号
            entD.CommonCode = entH.CommonCode
            entD.UchiwakeId = entH.UchiwakeId   '内訳ID

            Dim dt As DataTable = Nothing

            dt = dop.GetkjSekoUchiwakeDEditData(entD)

            If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then

                For Each dr As DataRow In dt.Rows

                    entD = SaveSekoUchiwakeDEdit(dr)

                    If entD.MeisaiCommonCode.ToString().StartsWith("T", StringComparison.Ordinal) Then

                        entH.WorkKbn = entD.WorkKbn                            '作業区分
                        entH.TypeNbr = entD.TypeNbr                               '種別番号
                        entH.KoujiNbr = entD.KoujiNbr                             '工事番号
                        entH.CommonCode = entD.MeisaiCommonCode.ToString()    '共通コード
                        entH.TaiwaKumiawase = entD.TaiwaKumiawase                 '対話組み合わせ
                        ' Cost kind 2 distinguishes this header query from the one in
                        ' CalcStackingCosts, which uses 1.
                        entH.HiyoShubetsu = 2                                          '費用種別

                        Dim dtSub As DataTable = Nothing

                        dtSub = dop.GetKjSekoUchiwakeEditData(entH)

                        If dtSub IsNot Nothing AndAlso dtSub.Rows.Count > 0 Then

                            Dim enth2 As New KjSekouchiwakeEditEntity

                            enth2 = SaveSekoUchiwakeEdit(dtSub(0))

                            Dim entCDetail As New ConstructionDetailEntity

                            entCDetail.KeihiKbn = dr("keihi_kbn").ToString()       '経費区分
                            ' A fresh two-key table for each nested row receives the nested
                            ' breakdown's per-unit amounts for every item, not just himokuNbr.
                            cCostsTanka = MakeKasetsuExpensesSaveTable()
                            entCDetail.Tanka1 = CalcKasetsuStackingCosts(enth2, cCostsTanka, himokuNbr, dop)
                            entCDetail.Volume1 = dr("suryo").ToString()
                            entCDetail.Tani = dr("tani_name").ToString()

                            '工事内訳書明細エンティティ用数量計算
                            For Each dic As KeyValuePair(Of String, String) In himoku.n

                                For Each sDic As String In calcKeihiList.CalcKeihi.Keys

                                    ' For every item and expense key, TrancateNumber of this row's
                                    ' quantity and the nested per-unit amount is added to the
                                    ' matching cell. All items are carried up, not only the
                                    ' requested one.
                                    stackExpensesCommonTemporaryCosts(dic.Key, sDic) += TrancateNumber(entCDetail.Volume1, cCostsTanka(dic.Key, sDic))

                                Next

                            Next

                        End If
                    Else
                        '工事内訳書明細エンティティ用数量計算
                        ret = New Decimal(Convert.ToDouble(entD.Suryo) * entD.Tanka)
                        ' Plain rows multiply quantity and unit price through Double with no
                        ' truncation, unlike CalcStackingCosts. Item "6" is then distributed by
                        ' CalcKasetsuBussinessLossExpensesCosts, and every other item by
                        ' CalcKasetsuExpensesCosts.
                        If himokuNbr = "6" Then
                            CalcKasetsuBussinessLossExpensesCosts(stackExpensesCommonTemporaryCosts, entD.KeihiKbn, ret, himokuNbr)
                        Else
                            CalcKasetsuExpensesCosts(stackExpensesCommonTemporaryCosts, entD.KeihiKbn, ret, himokuNbr)
                        End If

                    End If

                Next

                '工事内訳書明細エンティティ用単価計算
                For Each dic As KeyValuePair(Of String, String) In himoku.n

                    For Each sDic As String In calcKeihiList.CalcKeihi.Keys

                        ' Convert.ToInt32 rounds to the nearest integer with halves going to the
                        ' even neighbour. For example, 2000 over 3 gives 667 here, where Int in
                        ' CalcStackingCosts gives 666, and 2.5 gives 2. A result outside the Int32
                        ' range raises OverflowException.
                        stackExpensesCosts(dic.Key, sDic) = Convert.ToInt32(stackExpensesCommonTemporaryCosts(dic.Key, sDic) / entH.Suryo)

                    Next

                Next

            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

        ' Returns the per-unit amount for the requested item under expense key "11". With no
        ' detail rows, the caller's table stays as it was passed.
        Return stackExpensesCosts.Item(himokuNbr, "11")
    End Function


    ''' <summary>
    ''' 累積費用記録用DataTable作成
    ''' </summary>
    Public Shared Function MakeExpensesSaveTable() As Hashtable

        Dim stackExpensesCosts As New Hashtable

        Dim keihiList As New CalcKeihiList

        Try
            ' There is one entry per CalcKeihi key, named with a "D" prefix; for example, key "11"
            ' becomes "D11", the entry CalcStackingCosts returns.
            For Each key As String In keihiList.CalcKeihi.Keys
                ' Values start as the string "0", not a number, so readers get a string until a
                ' calculation replaces the entry.
                stackExpensesCosts.Add("D" & key, "0")
            Next
        Catch ex As Exception
            ' Failures while building the table are logged and raised again, so callers never
            ' receive a partly filled table.
            Logger.WriteError(ex)
            Throw ex
        End Try

        Return stackExpensesCosts
    End Function

End Class
