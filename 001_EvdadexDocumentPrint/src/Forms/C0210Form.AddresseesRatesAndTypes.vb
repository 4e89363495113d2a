' Manages addressee lists and calculates expense rates and costs for the document-print form, and
' holds the key strings used for printing. MakeAtenaDate gives a newly typed addressee the next
' five-digit number and stores it, and DeleteAtena removes one. SettingAtenaData seeds the two
' addressee types ("0" and "1") from the code master when they have no rows. Each of these
' refreshes or feeds the combo boxes that SetComboAtena reloads. GetExpense runs a fixed order of
' steps: it picks a base rate by amount band, applies district and marine corrections, applies the
' weekly two-day-off correction and an optional rate assignment from the header, then rounds and
' writes the result into the entity it is given.
Option Strict On
Imports Tortalix.Standard
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common.DataOperators
Imports Evdadex.Common.Entities
Imports Evdadex.Operation
Imports Evdadex.DocumentPrint.Controls
Imports Evdadex.DocumentPrint.Common
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Forms

Namespace Forms
Partial Public Class C0210Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    ''' <summary>
    ''' Bundles a combo box with options for a leading blank entry and a fixed first value and
    ''' display text. A caller that omits the optional arguments gets IsInsertBlank set to False.
    ''' </summary>
    Private Structure ComboboxListTargets

        Public TargetControl As ComboBoxEx
        Public IsInsertBlank As Boolean
        Public FirstValue As String
        Public FirstDisplay As String

        ''' <summary>
        ''' Only copies the arguments into the fields. ByRef is not used to reassign the caller's
        ''' variable here.
        ''' </summary>
        Public Sub New(ByRef pTargetControl As ComboBoxEx, _
                       Optional pIsInsertBlank As Boolean = False, _
                       Optional pFirstValue As String = "", _
                       Optional pFirstDisplay As String = "")
            Me.TargetControl = pTargetControl
            Me.IsInsertBlank = pIsInsertBlank
            Me.FirstValue = pFirstValue
            Me.FirstDisplay = pFirstDisplay
        End Sub

    End Structure

#Region "定数"

    ''' <summary>
    ''' Item-selection codes are kept as the strings "1" to "7" so they compare directly with string
    ''' selection values. Codes 1 to 6 are the common choices and 7 is the secondary free choice.
    ''' </summary>
    Public Structure MainFlags
        '項目選択値（共通）
        Public Const Standard As String = "1"        '施工費
        Public Const DisposalCost As String = "2"        '廃棄物
        Public Const PipeMaterialCost As String = "3"    '建設現場
        Public Const Other As String = "4"        'その他
        Public Const FreeLoanMachine As String = "5"    '機械経費
        Public Const SupplyItem As String = "6"        '供給数量
        '２次項目選択値（一般）
        Public Const Custom As String = "7"        '任意
    End Structure

    ''' <summary>
    ''' Key strings for the footer values: font, font size, TankaYmd, KakakuYmd and HiRitu.
    ''' </summary>
    Private Structure Footerfield
        Public Const Font As String = "font"
        Public Const FontSize As String = "fontSize"
        Public Const TankaYmd As String = "tankaYmd"
        Public Const KakakuYmd As String = "kakakuYmd"
        Public Const HiRitu As String = "hiRitu"
    End Structure

#End Region

#Region "Spread抹消"
    '''<summary>
    ''' 宛名を作成
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub MakeAtenaDate(ByVal pKbn As String)
        ' pKbn picks the source combo: "0" reads Atena0ComboBoxEx and "1" reads Atena1ComboBoxEx.
        ' Any other value leaves AtenaName empty, and the count and insert below still run with
        ' that empty name.
        Dim AtenaNbr As String = String.Empty
        Dim AtenaName As String = String.Empty
        '宛名選択チェック

        Select Case pKbn
            Case "0"
                AtenaName = Atena0ComboBoxEx.Text
            Case "1"
                AtenaName = Atena1ComboBoxEx.Text
        End Select

        '宛名データを作成

        Using dataOperator As New C0210DataOperator(Me.DatabaseConnectionName)

            Try
                'データ存在チェック

                Dim targetCnt As Integer = dataOperator.GetGetAtenaNameDataCount(pKbn, AtenaName)

                ' Only a name with no existing row for this pKbn is added. Re-entering an existing
                ' name writes nothing and does not reload the combo.
                If targetCnt = 0 Then
                    'MAX値データ取得
                    Dim maxAtena As DataTable = dataOperator.GetGetMaxAtenaNbrData(pKbn)

                    '最初のデータは[00001]を挿入

                    If Tortalix.Standard.CommonFunctions.IsNull(maxAtena.Rows(0)("MaxAtena")) Then
                        ' When no row exists yet for this pKbn the MAX value comes back null, so
                        ' numbering starts at 00001.
                        AtenaNbr = "00001"
                    Else
                        ' The next number is the current maximum plus one, zero-padded to five
                        ' digits. For example, a MaxAtena of 41 gives "00042". Past 99999 the
                        ' "00000" format simply grows to six digits.
                        AtenaNbr = (CDec(maxAtena.Rows(0)("MaxAtena")) + 1).ToString("00000")
                    End If

                    ' The transaction covers only the insert; the count and max queries run before
                    ' it. Because the number is max plus one, deleting the highest number lets
                    ' that number be issued again.
                    dataOperator.BeginTransaction()

                    Dim InsertCnt As Integer = dataOperator.InsertInsAtenaData(pKbn, AtenaNbr, AtenaName)

                    ' The insert is committed only when a row was written and rolled back
                    ' otherwise. After that, the combo for pKbn is reloaded.
                    If InsertCnt > 0 Then
                        dataOperator.Commit()
                    Else
                        dataOperator.Rollback()
                    End If

                    '宛名コンボボックス設定
                    SetComboAtena(pKbn)

                End If

            Catch ex As Exception
                ' Errors are logged and then rethrown to the caller. The Using block disposes the
                ' operator on both paths.
                Logger.WriteError(ex)
                Throw ex
            End Try

        End Using

    End Sub

    '''<summary>
    ''' 宛名が空の場合、既存の化工から作成
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SettingAtenaData()
        Dim dtAtena As New DataTable
        ' The effective date is April 1 of the expense year: a year value Y becomes the string
        ' "Y/04/01". It selects which code-master rows are in force for seeding.
        Dim effectiveDate As String = _initData.ExpensesAppliedYears.ToString + "/04/01"

        Dim AtenaKbn As String = String.Empty

        Using dataOperator As New C0210DataOperator(Me.DatabaseConnectionName)

            Try

                ' Loops over addressee types "0" and "1", the same values that MakeAtenaDate and
                ' SetComboAtena switch on. Each type is checked and seeded on its own.
                For i = 0 To 1

                    AtenaKbn = i.ToString
                    'データ存在チェック
                    Dim targetCnt As Integer = dataOperator.GetGetAtenaNameDataCount(AtenaKbn, String.Empty)

                    ' Seeding happens only when the count call, given an empty name, returns 0. A
                    ' type that already has data is left untouched.
                    If targetCnt = 0 Then

                        ' Each addressee type reads its own code ID from the code master.
                        Dim entity As New CodeDataEntity With {.EffectiveDate = effectiveDate}

                        '宛名区分で使用する区分を変更
                        Select Case AtenaKbn
                            Case "0"
                                entity.CodeId = "KJP01002"
                            Case "1"
                                entity.CodeId = "KJP01001"
                        End Select

                        ' A separate master-data operator is opened and disposed on each pass of
                        ' the loop.
                        Using masterDataOperator As New CodeDataMasterDataOperator(Me.DatabaseConnectionName)

                            Try

                                dtAtena = masterDataOperator.GetCodeDataMasterData(entity, New String() {})

                            Catch ex As Exception
                                Logger.WriteError(ex)
                                Throw ex
                            End Try

                        End Using

                        '検索データを設定
                        If dtAtena.Rows.Count > 0 Then

                            ' Each master row becomes one addressee. code_key is converted to an
                            ' integer and padded to five digits, so 7 becomes "00007", and name1
                            ' becomes the name. MakeAtenaDate later continues numbering from the
                            ' highest of these.
                            For Each row As DataRow In dtAtena.Rows
                                Dim AtenaNbr As String = CInt(row("code_key")).ToString("00000")
                                Dim AtenaName As String = CStr(row("name1"))
                                dataOperator.InsertInsAtenaData(AtenaKbn, AtenaNbr, AtenaName)
                            Next

                        End If

                    End If

                Next

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

        End Using

    End Sub

    '''<summary>
    ''' コンボボックス作成
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetComboAtena(ByVal pKbn As String)

        ' Not wrapped in Using. The Finally block disposes the operator on both success and error.
        Dim dataOperator As New C0210DataOperator(Me.DatabaseConnectionName)

        Try
            Dim dtAtena As DataTable
            ' Reloads the full list for pKbn, passing an empty name to the same query family used
            ' by the count check.
            dtAtena = dataOperator.GetGetAtenaNameData(pKbn, String.Empty)

            Select Case pKbn
                Case "0"
                    ' Binds AtenaNbr as the value and AtenaName as the display. Any pKbn other
                    ' than "0" or "1" leaves both combos unchanged.
                    Atena0ComboBoxEx.SetListItems(dtAtena, "AtenaNbr", "AtenaName", True)
                Case "1"
                    Atena1ComboBoxEx.SetListItems(dtAtena, "AtenaNbr", "AtenaName", True)
            End Select

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        Finally
            dataOperator.Dispose()
        End Try

    End Sub

    '''<summary>
    ''' 宛名削除
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DeleteAtena(ByVal AtenaKbn As String, ByVal AtenaNbr As String)

        '宛名データを削除

        Using dataOperator As New C0210DataOperator(Me.DatabaseConnectionName)

            Try

                'MAX値データ取得
                Dim maxAtena As DataTable = dataOperator.GetGetMaxAtenaNbrData(AtenaKbn)

                ' The delete is committed only when at least one row was removed; otherwise it is
                ' rolled back. The combo for AtenaKbn is reloaded either way.
                dataOperator.BeginTransaction()

                Dim DeleteCnt As Integer = dataOperator.DeleteAtenaData(AtenaKbn, AtenaNbr)

                If DeleteCnt > 0 Then
                    dataOperator.Commit()
                Else
                    dataOperator.Rollback()
                End If

                'ドロップダウンセット

                SetComboAtena(AtenaKbn)

            Catch ex As Exception
                ' Errors are logged and rethrown. If the reload fails after a commit, the deletion
                ' still stands.
                Logger.WriteError(ex)
                Throw ex
            End Try

        End Using

    End Sub

    ''' <summary>
    ''' 率イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub HirituTextBoxEx_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles HirituTextBoxEx.TextChanged

    End Sub

#End Region


    ''' <summary>
    ''' 経費率と経費を算出
    ''' </summary>
    ''' <param name="entHeader"></param>
    ''' <param name="ent"></param>
    ''' <remarks></remarks>
    Private Function GetExpense(ByVal entHeader As DocumentPrintEntity, ByRef ent As DocumentPrintEntity, ByVal identityIdCode As String, ByVal targetAmountForRate As Decimal) As Decimal

        ' cmnRep is only used for Log10 in the code-"3" formula. A and b stay 0 unless a formula
        ' branch assigns them, and they appear in the console trace either way.
        Dim cmnRep As New CommonDocumentPrint()
        Dim A As Double = 0
        Dim b As Double = 0

        Try

            ' 全ての費目で処理が異なるため ***********************************************************************************

            '経費率マスタ取得
            Dim ExpenseRateEntity As New ExpenseRateEntity()

            ' Fills ExpenseRateEntity for identityIdCode. Every band limit, fixed rate and
            ' coefficient used below comes from this entity.
            CommonDocumentPrint.GetExpenseRate(entHeader, ExpenseRateEntity, identityIdCode, entHeader.DatabaseConnectionName)

            '対象額による従来の率を求める //**********************************************************
            Select Case Convert.ToDouble(targetAmountForRate)

                ' Bands are checked in order. An amount at or below SmallestTargetMoney gets
                ' MaximumValue. An amount above BiggesTargetMoney is handled per code. Anything in
                ' between uses a formula.
                Case Is <= CDbl(ExpenseRateEntity.SmallestTargetMoney)

                    ent.CostRate = CType(ExpenseRateEntity.MaximumValue, Decimal)

                ' Above the upper limit, codes "1" and "2" take MimiumValue only when
                ' BiggesTargetMoney is positive and otherwise fall back to the power formula.
                ' Codes "3" and "4" always take MimiumValue, and any other code leaves CostRate as
                ' it was.
                Case Is > CDbl(ExpenseRateEntity.BiggesTargetMoney)

                    Select Case identityIdCode
                        Case "1"

                            If CDbl(ExpenseRateEntity.BiggesTargetMoney) > 0 Then

                                ent.CostRate = CType(ExpenseRateEntity.MimiumValue, Decimal)

                            Else

                                A = CDbl(ExpenseRateEntity.VariableA)
                                b = CDbl(ExpenseRateEntity.VariableB)
                                ' Fix(x*100+0.5)/100 rounds a positive rate half up to two
                                ' decimals. For example, A=30, b=-0.1 and an amount of 1,000,000
                                ' give 30*0.251189=7.53566, then 753.566+0.5=754.066, then Fix
                                ' gives 754, so the rate is 7.54.
                                ent.CostRate = CType(Fix(A * (Convert.ToDouble(targetAmountForRate) ^ b) * 100 + 0.5) / 100, Decimal)

                            End If

                        Case "2"

                            If CDbl(ExpenseRateEntity.BiggesTargetMoney) > 0 Then

                                ent.CostRate = CType(ExpenseRateEntity.MimiumValue, Decimal)

                            Else

                                A = CDbl(ExpenseRateEntity.VariableA)
                                b = CDbl(ExpenseRateEntity.VariableB)
                                ent.CostRate = CType(Fix(A * (Convert.ToDouble(targetAmountForRate) ^ b) * 100 + 0.5) / 100, Decimal)

                            End If

                        Case "3"

                            ent.CostRate = CType(ExpenseRateEntity.MimiumValue, Decimal)

                        Case "4"

                            ent.CostRate = CType(ExpenseRateEntity.MimiumValue, Decimal)

                    End Select

                ' In the middle band, codes "1", "2" and "4" use A*amount^b. Code "3" uses A*L+b,
                ' where L is cmnRep.Log10 of the amount. With L=6, A=-2 and b=20 the rate is 8.00.
                Case Else
                    'べき乗
                    A = CDbl(ExpenseRateEntity.VariableA)
                    b = CDbl(ExpenseRateEntity.VariableB)

                    Select Case identityIdCode
                        Case "1"

                            ent.CostRate = CType(Fix(A * (Convert.ToDouble(targetAmountForRate) ^ b) * 100 + 0.5) / 100, Decimal)

                        Case "2"

                            ent.CostRate = CType(Fix(A * (Convert.ToDouble(targetAmountForRate) ^ b) * 100 + 0.5) / 100, Decimal)

                        Case "3"

                            ent.CostRate = CType(Fix((A * cmnRep.Log10(Convert.ToDouble(targetAmountForRate)) + b) * 100 + 0.5) / 100, Decimal)

                        Case "4"

                            ent.CostRate = CType(Fix(A * (Convert.ToDouble(targetAmountForRate) ^ b) * 100 + 0.5) / 100, Decimal)

                    End Select

            End Select

            ' 全ての費目で処理が異なるため ***********************************************************************************

            '//////////////////////////////////////////////////////////////////////////////////////////
            '<2014/04/09>
            '改訂以降データから取得する（４月より共通仮設・現場管理・一般管理は率テーブルから取得）
            '//////////////////////////////////////////////////////////////////////////////////////////

            Dim strMainKoumoku As String = String.Empty

            ' This label is used only in the console trace.
            Select Case identityIdCode

                Case "1"
                    strMainKoumoku = "共通仮設費"
                Case "2"
                    strMainKoumoku = "現場管理費"
                Case "3"
                    strMainKoumoku = "一般管理費"
                Case "4"
                    strMainKoumoku = "現場環境改善費"

            End Select

            System.Console.WriteLine("*** start *** " & strMainKoumoku & " ***")
            System.Console.WriteLine(" A = " & A & " b = " & b & " 対象額　= " & targetAmountForRate & " 率　= " & ent.CostRate)

            '経費率マスタ取得(経費対象額別率)
            Dim ExpenseRateRevision As New ExpenseRateEntity()

            ' Code "3" uses the overload without an ID. Other codes pass CInt(identityIdCode),
            ' which throws if the code is not numeric.
            If identityIdCode.Equals("3") Then
                '一般管理費(3)はLogicIdCodeが3なので注意
                CommonDocumentPrint.GetExpenseRateRevision(entHeader, ExpenseRateRevision, entHeader.DatabaseConnectionName)
            Else
                CommonDocumentPrint.GetExpenseRateRevision(entHeader, ExpenseRateRevision, CInt(identityIdCode), entHeader.DatabaseConnectionName)
            End If

            Select Case identityIdCode

                ' For code "3" the correction is applied by multiplying and rounding, and only
                ' when the parsed factor is positive. For example, 10.00 times 1.05 gives 10.50.
                Case "3"

                    ent.DistrictCorrection = Parse.ToDecimal(ExpenseRateRevision.CorrectionFactor, False)

                    If ent.DistrictCorrection > 0 Then

                        ent.CostRate = CType(Fix((CType(ent.CostRate, Double) * CType(ent.DistrictCorrection, Double)) * 100 + 0.5) / 100, Decimal)

                    End If

                ' Code "4" skips every district, marine and rounding step in this block.
                Case "4"
                Case Else

                    ' A CalculationMethod of 0 multiplies by the factor; any other value adds it.
                    ' For example, a rate of 7.54 with a factor of 1.1 becomes 8.294 when
                    ' multiplied or 8.64 when added. The "no correction" trace line below prints
                    ' in both cases.
                    If ExpenseRateRevision.CorrectionFactor IsNot Nothing Then

                        '地区補正
                        ent.DistrictCorrection = CType(ExpenseRateRevision.CorrectionFactor, Decimal)

                        If CDbl(ExpenseRateEntity.CalculationMethod) = 0 Then

                            ' 0 - Multiplication
                            ent.CostRate = ent.CostRate * ent.DistrictCorrection

                        Else

                            ' 1 - Addition
                            ent.CostRate = ent.CostRate + ent.DistrictCorrection

                        End If

                        System.Console.WriteLine(" 地区補正 = " & ent.DistrictCorrection & " 率　= " & ent.CostRate)

                    End If

                    System.Console.WriteLine(" 地区補正なし 率　= " & ent.CostRate)

                    '海上補正（機械経費と現場管理費のみ存在　機械経費は現状未定）
                    '現場管理費

                    '海上補正(機械経費と現場管理費のみ)（機械経費は東海支社およびタイプ４のみ、その他は全てタイプ５）
                    '機械経費
                    Select Case identityIdCode

                        ' Code "1" resets the marine correction to 0. It adds a correction only
                        ' when WorkKubun is 1, TypeNbr is "5" and SeaCorrection is "1". Kousyu
                        ' padded to "001" adds 0.8, and every other value adds 0.6, so Kousyu 1
                        ' adds 0.8.
                        Case "1"

                            ent.MarinTransportCorrection = 0

                            If CDbl(entHeader.WorkKubun) = 1 And entHeader.TypeNbr = "5" _
                                And (entHeader.SeaCorrection) = "1" Then
                                '共通仮設種別が施設土木の人力によるの場合 

                                Select Case entHeader.Kousyu.ToString.PadLeft(3, "0"c)

                                    Case "001"    '盛土

                                        ent.MarinTransportCorrection = 0.8D

                                    Case "002", "004"

                                        ent.MarinTransportCorrection = 0.6D

                                    Case "003"

                                        ent.MarinTransportCorrection = 0.6D

                                    Case Else

                                        ent.MarinTransportCorrection = 0.6D

                                End Select

                                ent.CostRate = ent.CostRate + ent.MarinTransportCorrection

                            End If

                        ' Code "2" always adds JikiHosei. It adds 2 more points when WorkKubun is
                        ' 1, Kousyu pads to "008" and TeichoHeight is at least 20. And does not
                        ' short-circuit, so every operand is evaluated.
                        Case "2"

                            ent.CostRate = ent.CostRate + entHeader.JikiHosei

                            If CDbl(entHeader.WorkKubun) = 1 And entHeader.Kousyu.ToString.PadLeft(3, "0"c) = "008" _
                                And entHeader.TeichoHeight >= 20 Then

                                ent.CostRate = ent.CostRate + 2

                            End If

                    End Select

                    '端数処理　　※1000分の5以上を切り上げ
                    ent.CostRate = CType(Fix((ent.CostRate * 100) + 0.5) / 100, Decimal)

                    ' The rate was already rounded half up to two decimals by the preceding step.
                    ' For example, 8.294 becomes 829.4+0.5=829.9, Fix gives 829, so the rate is
                    ' 8.29.
                    System.Console.WriteLine(" 海上補正 = " & ent.MarinTransportCorrection & " 率　= " & ent.CostRate)

            End Select

            '<2014/04/09>週休２日は、本社管理洋上補正の分を加算された状態でかける必要があるため、
            '上記の内容から移動
            '<2014/04/09>週休２日は、本社管理洋上補正の分を加算された状態でかける必要があるため、
            '上記の内容から移動
            Select Case identityIdCode

                Case "3", "4"
                ' Every code other than "3" and "4" reaches the day-off correction, which runs
                ' after the district and marine corrections. A FirstOrChange of 1 selects the
                ' start-point factor; any other value selects the change-point factor.
                Case Else

                    '週休２日補正指定がある場合　(一般管理費・現場環境改善費を除く)
                    Dim keisuBody As String = String.Empty

                    '始点と変化点の補正判定

                    If CDbl(entHeader.FirstOrChange) = 1 Then

                        '始点の場合は、始点用補正を
                        keisuBody = entHeader.WeekCorrectionFirst

                    Else

                        '変化点の場合は、変化点用補正を取得
                        keisuBody = entHeader.WeekCorrectionChange

                    End If


                    ' Code "1" is passed on as "3" and code "2" as "4". Any other code passes an
                    ' empty ID.
                    Dim tempIdentifyId As String = String.Empty
                    Select Case identityIdCode

                        Case "1"

                            tempIdentifyId = "3"

                        Case "2"

                            tempIdentifyId = "4"
                    End Select
                    '査定基準率
                    Dim kyouminMIADJ As String = String.Empty
                    'End 査定基準率

                    ent.CostRate = CommonDocumentPrint.GetDayOffCorrection(entHeader, tempIdentifyId, ent.CostRate, keisuBody, kyouminMIADJ)

            End Select

            System.Console.WriteLine(" 週休２日 率　= " & ent.CostRate)

            'SPREADに表示する基になる数値を設定
            'SPREADに表示する基になる数値を設定

            Dim strTempRate As String = String.Empty

            ' The header rate string depends on the mode (start point or change point) and on the
            ' code. A code outside "1" to "4" leaves the string empty.
            If CDbl(entHeader.FirstOrChange) = 1 Then
                'モード：始点

                Select Case identityIdCode

                    Case "1"

                        strTempRate = entHeader.CommonTemporaryCostsFirst

                    Case "2"

                        strTempRate = entHeader.SiteManagementCosts

                    Case "3"

                        strTempRate = entHeader.GeneralManagementCosts

                    Case "4"

                        strTempRate = entHeader.ImageCorrectionFirst

                End Select

            Else
                'モード：変化点

                Select Case identityIdCode

                    Case "1"

                        strTempRate = entHeader.CommonTemporaryCostsChange

                    Case "2"

                        strTempRate = entHeader.SiteManagementCostsChange

                    Case "3"

                        strTempRate = entHeader.GeneralManagementCostsChange

                    Case "4"

                        strTempRate = entHeader.ImageCorrectionChange

                End Select

            End If

            '率指定を行っている数字を検証
            Dim strRetTempRate As String = ""

            ' GetKeihiRit receives the computed rate and the header string. Its result, converted
            ' with CDec, becomes RateAssignment and is the value used for the cost.
            ent.RateAssignment = CDec(CommonDocumentPrint.GetKeihiRit(ent.CostRate, strTempRate, strRetTempRate))

            System.Console.WriteLine(" 率指定がある場合の当該費用の率　= " & ent.RateAssignment)
            ' A RateAssignment above 999 is taken directly as the cost. Otherwise it is a
            ' percentage of TargetAmountForMoney: for example, 7.54 on 1,000,000 gives 75,400
            ' before the final call.
            If ent.RateAssignment > 999 Then
                ent.Costs = ent.RateAssignment
            Else
                Select Case identityIdCode
                    ' Codes "1" and "2" call RO when WorkKubun is 3 and TC otherwise, both with
                    ' -2. Code "3" calls TC with 1, and code "4" calls TC with -2.
                    Case "1"

                        '丸め処理
                        '共通仮設

                        '共通仮設種別が工事の場合は端数処理が異なる

                        If CDbl(entHeader.WorkKubun) = 3 Then

                            '四捨五入（小数点第１位）
                            ent.Costs = OriginalFunctions.RO(ent.TargetAmountForMoney * (ent.RateAssignment / 100), -2)

                        Else

                            '切り捨て（小数点第１位）
                            ent.Costs = OriginalFunctions.TC(ent.TargetAmountForMoney * (ent.RateAssignment / 100), -2)

                        End If

                    Case "2"

                        '共通仮設種別が工事の場合は端数処理が異なる
                        If CDbl(entHeader.WorkKubun) = 3 Then

                            '四捨五入（小数点第１位）
                            ent.Costs = OriginalFunctions.RO(ent.TargetAmountForMoney * (ent.RateAssignment / 100), -2)

                        Else

                            '切り捨て（小数点第１位）
                            ent.Costs = OriginalFunctions.TC(ent.TargetAmountForMoney * (ent.RateAssignment / 100), -2)

                        End If

                    Case "3"

                        '一般管理費は１位
                        '切捨
                        ent.Costs = OriginalFunctions.TC(ent.TargetAmountForMoney * (ent.RateAssignment / 100), 1)

                    Case "4"

                        '現場環境改善費
                        '切捨
                        ent.Costs = OriginalFunctions.TC(ent.TargetAmountForMoney * (ent.RateAssignment / 100), -2)

                End Select

            End If

        Catch ex As Exception
            ' Errors are logged and rethrown, so the caller never receives a partial rate.
            Logger.WriteError(ex)
            Throw ex
        End Try

        ' Returns the final CostRate, not the cost. Costs, RateAssignment and the corrections
        ' reach the caller through the ByRef ent.
        Return ent.CostRate

    End Function

#Region "印刷"

    ''' <summary>
    ''' 全税二入力画面変更（運賃費の保留化の為amount->originalAmountへ）
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure ExpenseCategory
        ''' <summary>
        ''' Per-category amount holders. Every field except KoshuName is Decimal, so a new instance
        ''' starts with all amounts at 0 and KoshuName set to Nothing.
        ''' </summary>
        Public KoshuName As String        ' 0の費目コンボ
        Public TotalExpense As Decimal   ' 経費計（合計）
        Public Standard As Decimal        ' 1
        Public DisposalCost As Decimal   ' 2
        Public CommonTemporaryEx As Decimal  '共通仮設
        Public SiteManagementCostsEx As Decimal  '現場
        Public ExpensesEx As Decimal  '一般
        Public OnSiteCosts As Decimal  '現場環境
        Public PipeMaterialCost As Decimal  ' 3
        Public EneralAdministrativeEx As Decimal  ' 4
        Public FreeLoanMachine As Decimal  ' 5
        Public SupplyCosts_General As Decimal  '供給一般
        Public SupplyCosts_Digits As Decimal  '供給工数
        Public SupplyCosts_PipeMateria As Decimal  '供給材料
    End Structure

#End Region

#Region "定数 未児童登録"

    ''' <summary>
    ''' Report section keys: header, details, header right, footer left and footer right.
    ''' </summary>
    Private Structure Utiwake
        Public Const Head As String = "KU_HEADER"
        Public Const Detail As String = "KU_DETAILS"
        Public Const HeaderRight As String = "KU_HEADERRIGHT"
        Public Const FooterLeft As String = "KU_FOOTERLEFT"
        Public Const FooterRight As String = "KU_FOOTERRIGHT"
    End Structure

    ''' <summary>
    ''' Report field keys. Some constant names differ from their strings; for example, KojiBasyo
    ''' writes "KojiPlace".
    ''' </summary>
    Private Structure UtiwakeField
        Public Const HeaderDate As String = "PrintDate"     ' 見積作成日付
        Public Const Atena As String = "Atena"              ' 宛名（会社）
        Public Const Atena1 As String = "Atena1"            ' 宛名（施主）
        Public Const Keisyo As String = "Keisyo"            ' 敬称（会社）
        Public Const Address As String = "Address"          ' 住所（会社）
        Public Const Address1 As String = "Address1"        ' 住所（施主）
        Public Const Daihyo As String = "Daihyo"            ' 代表者名
        Public Const Name As String = "Name"                ' 担当者
        Public Const Dairi As String = "Dairi"              ' 代理人
        Public Const Name1 As String = "Name1"              ' 代理人
        Public Const KojiName As String = "KojiName"        ' 工事件名
        Public Const KojiBasyo As String = "KojiPlace"      ' 工事場所

        ''' <summary>
        ''' The constant Kousyu0 writes the field key "Himoku1".
        ''' </summary>
        Public Const Kousyu0 As String = "Himoku1"          ' 費目名

        ''' <summary>
        ''' Twelve numbered amount columns, Kingaku1 to Kingaku12.
        ''' </summary>
        Public Const Kingaku1 As String = "Kingaku1"        ' 金額
        Public Const Kingaku2 As String = "Kingaku2"        ' 金額
        Public Const Kingaku3 As String = "Kingaku3"        ' 金額
        Public Const Kingaku4 As String = "Kingaku4"        ' 金額
        Public Const Kingaku5 As String = "Kingaku5"        ' 金額
        Public Const Kingaku6 As String = "Kingaku6"        ' 金額
        Public Const Kingaku7 As String = "Kingaku7"        ' 金額
        Public Const Kingaku8 As String = "Kingaku8"        ' 金額
        Public Const Kingaku9 As String = "Kingaku9"        ' 金額
        Public Const Kingaku10 As String = "Kingaku10"      ' 金額
        Public Const Kingaku11 As String = "Kingaku11"      ' 金額
        Public Const Kingaku12 As String = "Kingaku12"      ' 金額


        Public Const Rate As String = "Rate"                ' 率表示

        ''' <summary>
        ''' Keys for each detail row, from Indent through SumKingaku.
        ''' </summary>
        Public Const Indent As String = "Indent"                ' 身分
        Public Const Nbr As String = "Nbr"              ' 名称
        Public Const Tanka As String = "Tanka"      ' 単価
        Public Const Kingaku As String = "Kingaku"          ' 金額
        Public Const SumKingaku As String = "SumKingaku"          ' 合計

        ''' <summary>
        ''' Keys for each row's volume, expense category, type number and work-type number.
        ''' </summary>
        Public Const Volume As String = "Volume"            ' 分量
        Public Const KeihiKbn As String = "KeihiKbn"         '経費区分
        Public Const SyubetsuNbr As String = "SyubetsuNbr"   '種別
        Public Const KousyuNbr As String = "KousyuNbr"       '工種
    End Structure

#End Region
End Class
End Namespace
