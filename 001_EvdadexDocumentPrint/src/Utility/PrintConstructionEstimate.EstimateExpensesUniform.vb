' Builds the rows of an estimate sheet and its price breakdown, in order: direct cost, its
' non-zero cost codes, common temporary cost with sub-rows, pure construction cost, overhead, an
' optional lump-sum row, construction price, consumption tax and contract price.
' MakeMitumoriDataDetail loads working tables through ChangeUseTables and prints the direct-cost
' rows. It then calls ReplaceToWork, which rewrites D, E and F slots of those same tables from the
' lump-sum breakdown tables. Only after that does it compute the common temporary, disposal and
' overhead amounts. Every row goes out through SetMitumoriDetailData, and the class fields
' _calckeihiList, _keihiList, _himokuList and _baseParameter supply keys, labels and parameters.
Option Strict Off
Option Explicit On

Imports System.Data.Common
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.DocumentPrint.Definition.DocumentPrintDefinition
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Operation.OriginalFunctions

Namespace Utility
Partial Public Class PrintConstructionEstimate
    Implements IDisposable

#Region "共通変数宣言部"

    '共通変数宣言

#End Region

#Region "工事価格内訳書、見積書 直接工事費置換処理部"

    ''' <summary>
    ''' 比較内訳書 直接工事費置き換え処理
    ''' </summary>
    ''' <param name="directConstructionCosts">直接工事費内訳</param>
    ''' <param name="commonTemporaryConstruction">共通仮設費内訳</param>
    ''' <param name="workAllChoku">直接工事費</param>
    ''' <param name="workExpensesDirect">一式工事　直工内訳</param>
    ''' <param name="workExpensesCommon">一式工事　共仮内訳</param>
    ''' <remarks></remarks>
    Private Sub ReplaceToWork(ByRef directConstructionCosts As Hashtable,
                              ByRef commonTemporaryConstruction As Dic3(Of String, String, Decimal),
                              workAllChoku As Decimal,
                              workExpensesDirect As Hashtable,
                              workExpensesCommon As Dic3(Of String, String, Decimal))

        ' Rewrites both working tables in place. It first zeroes each D-prefixed direct slot and
        ' each E and F common slot named by the CalcKeihi keys, then fills them from the lump-sum
        ' breakdown tables. Both are reference types, so the caller sees every change, and
        ' MakeMitumoriDataDetail depends on these slots for the common temporary total and the
        ' overhead base.
        Try
            '直工内訳書初期化
            For Each p As String In _calckeihiList.CalcKeihi.Keys
                ' Only keys listed in CalcKeihi are reset; a D slot outside that list that is not
                ' assigned below keeps the value it held before the call.
                directConstructionCosts("D" & p) = 0
            Next

            Dim workDirectConstruction As New Himoku

            '共仮工事内訳書初期化（対象工種ごとに）
            For Each p As String In _calckeihiList.CalcKeihi.Keys
                commonTemporaryConstruction("E", p) = 0   '見積額
                commonTemporaryConstruction("F", p) = 0   '内訳額
            Next

            '直工置き換え
            directConstructionCosts("D11") = workAllChoku

            '直接工事費→直工内訳　備考
            directConstructionCosts("99") = workExpensesDirect("00")


            '直接工事費→直工内訳　項目変換

            '労務費
            directConstructionCosts("D2") = workExpensesDirect("02")
            '機械経費（損料）
            directConstructionCosts("D3") = workExpensesDirect("03") +
                                            workExpensesDirect("04") +
                                            workExpensesDirect("05") +
                                            workExpensesDirect("10") +
                                            workExpensesDirect("11") +
                                            workExpensesDirect("15")

            ' D4 uses exactly the same six codes as D3, and several of those codes also feed D5,
            ' D6 and D8, so one source amount can land in more than one slot. Example: 03=100,
            ' 04=20, 05=5 and all others zero give D3 = D4 = 125, D5 = 25, D6 = 5, D8 = 0.
            directConstructionCosts("D4") = workExpensesDirect("03") +
                                            workExpensesDirect("04") +
                                            workExpensesDirect("05") +
                                            workExpensesDirect("10") +
                                            workExpensesDirect("11") +
                                            workExpensesDirect("15")

            '機械経費（諸経費）
            directConstructionCosts("D5") = workExpensesDirect("04") +
                                            workExpensesDirect("07") +
                                            workExpensesDirect("05") +
                                            workExpensesDirect("15")

            '機械経費（自社）
            directConstructionCosts("D6") = workExpensesDirect("07") +
                                            workExpensesDirect("05") +
                                            workExpensesDirect("08") +
                                            workExpensesDirect("09") +
                                            workExpensesDirect("10") +
                                            workExpensesDirect("11")


            '機械経費（購入）
            directConstructionCosts("D7") = workExpensesDirect("06")

            '機械経費（リース）
            directConstructionCosts("D8") = workExpensesDirect("08") +
                                            workExpensesDirect("09") +
                                            workExpensesDirect("10") +
                                            workExpensesDirect("11") +
                                            workExpensesDirect("15")

            '共通仮設工事置き換え
            '対象工項目
            commonTemporaryConstruction("E", "11") = workExpensesCommon("E", "20")

            '見積額
            commonTemporaryConstruction("E", "2") = 0
            ' E slots draw on source codes in the twenties, and codes 24 and 25 feed more than one
            ' sum. Example: E/23=10, E/24=20, E/25=5 give slot 3 = 35 and slot 5 = 25 plus E/27.
            commonTemporaryConstruction("E", "3") = workExpensesCommon("E", "23") +
                                                    workExpensesCommon("E", "24") +
                                                    workExpensesCommon("E", "25")

            ' E slots 2, 4 and 7 are zeroed explicitly, so they stay zero even when the reset loop
            ' did not reach them.
            commonTemporaryConstruction("E", "4") = 0
            commonTemporaryConstruction("E", "5") = workExpensesCommon("E", "24") +
                                                    workExpensesCommon("E", "27") +
                                                    workExpensesCommon("E", "25")

            commonTemporaryConstruction("E", "6") = workExpensesCommon("E", "27") +
                                                    workExpensesCommon("E", "25") +
                                                    workExpensesCommon("E", "28") +
                                                    workExpensesCommon("E", "29")

            commonTemporaryConstruction("E", "7") = 0
            commonTemporaryConstruction("E", "8") = workExpensesCommon("E", "28") +
                                                    workExpensesCommon("E", "29")

            '内訳額
            commonTemporaryConstruction("F", "11") = workExpensesCommon("F", "40")
            ' F slots 5, 6 and 8 use the same code combinations as E slots 5, 6 and 8, moved from
            ' the twenties to the forties. Unlike E, slot 2 takes F/42, and slots 3 and 4 are not
            ' assigned, so they keep the value left by the reset loop.
            commonTemporaryConstruction("F", "2") = workExpensesCommon("F", "42")
            commonTemporaryConstruction("F", "5") = workExpensesCommon("F", "44") +
                                                    workExpensesCommon("F", "47") +
                                                    workExpensesCommon("F", "45")
            commonTemporaryConstruction("F", "6") = workExpensesCommon("F", "47") +
                                                    workExpensesCommon("F", "45") +
                                                    workExpensesCommon("F", "48") +
                                                    workExpensesCommon("F", "49")
            commonTemporaryConstruction("F", "7") = 0
            commonTemporaryConstruction("F", "8") = workExpensesCommon("F", "48") +
                                                    workExpensesCommon("F", "49")

        Catch ex As Exception
            ' The error is logged before it goes back to the caller.
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

#End Region

#Region "工事価格内訳書、見積書 見積書（土木諸雑費一律補正）データ生成処理部"

    ''' <summary>
    ''' 見積書（土木諸雑費一律補正）、内訳（工事価格内訳書）データ生成　　但し、比較内訳書は「見積書（標準）データ生成処理」と同じ
    ''' </summary>
    ''' <param name="data">出力用データ</param>
    ''' <remarks></remarks>
    Private Sub MakeMitumoriDataDetail(ByRef data As DataTable, entHeader As DocumentPrintEntity)
        Try
            ' ChangeUseTables fills all four tables. The two Direct tables are the sources that
            ' ReplaceToWork later maps into the first pair.
            Dim workExpeses As New Hashtable           '経費　（工種指定）
            Dim workKeihi As New Dic3(Of String, String, Decimal) '経費　工種マスタ縛りなし
            Dim workExpesesDirect As New Hashtable           '直工内訳　（工種指定）
            Dim workKeihiDirect As New Dic3(Of String, String, Decimal) '直工内訳　工種マスタ縛りなし


            '戻り値保持用
            Dim strReturn As String
            ' strReturn and curReturn are scratch values shared by every loop below; each
            ' iteration reassigns them before reading them.
            Dim curReturn As Decimal

            '見積書、内訳書経費設定
            ChangeUseTables(workExpeses, workKeihi, 0, workExpesesDirect, workKeihiDirect)

            ' One entity serves every printed row, so every field is set again before each output
            ' call and no value from the previous row carries into the next.
            Dim entMeisai As New ConstructionEstimatesEntity

            '直接工事費
            Dim intKentikunAllIgaiChoku As Decimal = CDec(workExpeses("00"))

            '見積書今回計上分（土木諸雑費「一律補正」の対象外計上額を含む）
            '<見積書　直接工事費>
            entMeisai.Indent = 0
            ' Top-level rows put their name in Himoku1 and leave Himoku2 blank; sub-items use
            ' Himoku2 instead.
            entMeisai.Himoku1 = "直接工事費"
            entMeisai.Himoku2 = ""
            entMeisai.Himoku3 = ""
            entMeisai.Volume = "1"
            entMeisai.Tani = "式"
            ' Code 00 of the expense table is the direct-cost total. The same value is passed to
            ' ReplaceToWork, which stores it in D11, and it is the first addend of the pure
            ' construction cost.
            entMeisai.Kingaku = intKentikunAllIgaiChoku.ToString
            entMeisai.Tekiyo = ""

            '見積書内訳出力
            SetMitumoriDetailData(entMeisai, data)

            '直工内訳額　すべての工種を見るまでループ
            curReturn = 0
            ' Codes 2 to 15 are walked. Case 1 can never match because the range starts at 2. For
            ' example, i = 3 reads workExpeses at the key ChangeStrings returns for 3 and labels
            ' the row with the Keihi entry for that same key.
            For i = 2 To 15

                Select Case i
                    Case 1, 12, 14  '1はスルー 12,14は0で初期化処理されている
                    Case Else
                        strReturn = CommonDocumentPrint.ChangeStrings(i, 2)   '工種ｺｰﾄﾞ設定

                        '出力額確認
                        curReturn = CDec(workExpeses(strReturn))
                        ' Zero amounts print nothing. A key absent from the Hashtable reads as
                        ' Nothing, which CDec turns into 0, so it is skipped as well.
                        If curReturn <> 0 Then

                            '<内訳　直接工事費内訳>
                            entMeisai.Indent = 0
                            entMeisai.Himoku1 = ""
                            entMeisai.Himoku2 = _keihiList.Keihi(strReturn).ToString
                            entMeisai.Himoku3 = ""
                            entMeisai.Volume = "1"
                            entMeisai.Tani = "式"
                            ' Kingaku gets a Decimal here but a string in other rows; Option
                            ' Strict Off converts both implicitly.
                            entMeisai.Kingaku = curReturn
                            entMeisai.Tekiyo = ""

                            '見積書内訳出力
                            SetMitumoriDetailData(entMeisai, data)


                        End If

                End Select

            Next
            '共通仮設工事費

            '直工内訳（工務費に損料、機械経費の費目が含まれる可能性）を直工工事項目に置き換えて、全体の総額を求める。


            '依頼内容1(40→12)
            '仮設工工事費の工事を12内に表示
            '共通仮設工事費に工種が存在する場合を想定した追加処理の為、直工内訳の直接工事費内訳を行うループは崩さないように、後から追加

            ReplaceToWork(workExpeses, workKeihi, intKentikunAllIgaiChoku, workExpesesDirect, workKeihiDirect)

            '共通仮設費土木工事を「一式（諸雑費)」に置換え、一式工事の経費を計算し、共通仮設費土木工事と共仮一式の排出費を含む工事価格の比で置き換
            Dim commontransportation As New DocumentPrintEntity

            ' This runs after ReplaceToWork, so both calculations see the remapped slots. The
            ' CulcCommonTempExDisposal result is an input to CalcDisposalCosts, and that result
            ' later becomes the disposal argument of Genbakanritaisyogaku. Both entities only hold
            ' these amounts.
            commontransportation.TargetAmountForMoney = CommonDocumentPrint.CulcCommonTempExDisposal(_baseParameter.WorkKubun, workExpeses, workKeihi)


            Dim DisposalCostsTime As New DocumentPrintEntity
            '見積書（土木諸雑費一律補正）共仮工事内訳
            DisposalCostsTime.TargetAmountForMoney = CommonDocumentPrint.CalcDisposalCosts(DisposalCostsTime, workExpeses, workKeihi, commontransportation.TargetAmountForMoney)


            Console.WriteLine("見積書（諸雑費一律）/共通仮設費")
            '下請のも含めた額
            Dim intKentikunKyotuKasetu As Decimal = workKeihi("F", "11") + 0 + 0

            ' The common temporary total is workKeihi F/11, which ReplaceToWork copied from F/40
            ' of the direct-breakdown table. Its rows print only when it is positive, but the
            ' value still enters the pure construction cost even when it is zero or negative.
            If intKentikunKyotuKasetu > 0 Then

                '<見積書　共仮工費>
                entMeisai.Indent = 0
                entMeisai.Himoku1 = "共通仮設費"
                entMeisai.Himoku2 = ""
                entMeisai.Himoku3 = ""
                entMeisai.Volume = "1"
                entMeisai.Tani = "式"
                entMeisai.Kingaku = intKentikunKyotuKasetu
                entMeisai.Tekiyo = ""

                '見積書内訳出力
                SetMitumoriDetailData(entMeisai, data)


                '事業損失防止施設負担金明細出力
                curReturn = workKeihi("E", "20")

                ' The row prints only when workKeihi E/20 is non-zero, and the amount shown is
                ' that same E/20 value.
                If curReturn <> 0 Then

                    '<見積書　工種項目>
                    entMeisai.Indent = 0
                    entMeisai.Himoku1 = ""
                    entMeisai.Himoku2 = "事業損失施設防止費計"
                    entMeisai.Himoku3 = ""
                    entMeisai.Volume = "1"
                    entMeisai.Tani = "式"
                    entMeisai.Kingaku = curReturn.ToString
                    entMeisai.Tekiyo = "共通仮設費積上分内訳書"

                    '見積書内訳出力
                    SetMitumoriDetailData(entMeisai, data)


                    '<内訳　共通仮設費内訳>
                    For i = 22 To 35
                        '事業損失防止施設負担金の計を除く
                        If i = 32 Or i = 34 Then
                            '事業損失防止施設負担金を除く場合は何もしない
                        Else

                            ' The amount is read at code i, but the label comes from code i - 20.
                            ' For example, i = 23 reads E/23 and names the row after code 3. Codes
                            ' 32 and 34 are skipped, matching 12 and 14 in the direct loop.
                            strReturn = CommonDocumentPrint.ChangeStrings(i, 2)   '工種ｺｰﾄﾞ設定(開発用)
                            Dim strReturn2 As String = CommonDocumentPrint.ChangeStrings(i - 20, 2)   '工種ｺｰﾄﾞ設定共仮内訳用

                            curReturn = workKeihi("E", strReturn)

                            If curReturn <> 0 Then
                                '<見積書　共仮工種項目>
                                entMeisai.Indent = 0
                                entMeisai.Himoku1 = ""
                                ' The leading ideographic space indents sub-item labels under
                                ' their total row.
                                entMeisai.Himoku2 = "　" & _keihiList.Keihi(strReturn2).ToString
                                entMeisai.Himoku3 = ""
                                entMeisai.Volume = "1"
                                entMeisai.Tani = "式"
                                entMeisai.Kingaku = curReturn
                                entMeisai.Tekiyo = ""

                                '見積書内訳出力
                                SetMitumoriDetailData(entMeisai, data)

                            End If
                        End If
                    Next
                End If

                '土地改良追加
                If entHeader.WorkKubun = WorkKbn.LandImprovement.ToString("D") Then

                    '準備費
                    curReturn = workKeihi("F", "40")

                    ' Land-improvement work is detected by comparing WorkKubun with the numeric
                    ' text that ToString("D") gives for the enum value. This total is read from
                    ' workKeihi F/40, not from the direct-breakdown table that ReplaceToWork
                    ' copied its F/40 from.
                    If curReturn <> 0 Then
                        '<見積書　準備費　～　営繕費　計>
                        entMeisai.Indent = 0
                        entMeisai.Himoku1 = ""
                        entMeisai.Himoku2 = "準備費～営繕費計"
                        entMeisai.Himoku3 = ""
                        entMeisai.Volume = "1"
                        entMeisai.Tani = "式"
                        entMeisai.Kingaku = curReturn.ToString
                        entMeisai.Tekiyo = "共通仮設費積上分内訳書"

                        '見積書内訳出力
                        SetMitumoriDetailData(entMeisai, data)

                        '直工内訳額　すべての工種を見るまでループ
                        For i = 42 To 55
                            ' The same scheme applies in the forties: i = 43 reads F/43 and labels
                            ' it with code 3 (i - 40), while 52 and 54 are skipped.
                            If i = 52 Or i = 54 Then
                                '事業損失防止施設負担金を除く場合は何もしない
                            Else

                                strReturn = CommonDocumentPrint.ChangeStrings(i, 2)   '工種ｺｰﾄﾞ設定(開発用)
                                Dim strReturn2 As String = CommonDocumentPrint.ChangeStrings(i - 40, 2)   '工種ｺｰﾄﾞ設定共仮内訳用

                                curReturn = workKeihi("F", strReturn)

                                If curReturn <> 0 Then

                                    '<内訳　直接工事費内訳>
                                    entMeisai.Indent = 0
                                    entMeisai.Himoku1 = ""
                                    entMeisai.Himoku2 = "　" & _keihiList.Keihi(strReturn2).ToString
                                    entMeisai.Himoku3 = ""
                                    entMeisai.Volume = "1"
                                    entMeisai.Tani = "式"
                                    entMeisai.Kingaku = curReturn.ToString
                                    entMeisai.Tekiyo = ""

                                    '見積書内訳出力
                                    SetMitumoriDetailData(entMeisai, data)
                                End If
                            End If
                        Next
                    End If

                Else

                    '共通仮設費工種に設定されている項目
                    For Each p As KeyValuePair(Of String, String) In _himokuList.n
                        '項目共仮以降
                        If p.Key <> "6" AndAlso p.Key <> "E" AndAlso p.Key <> "F" Then
                            ' Keys 6, E and F are skipped, and every other key must be numeric,
                            ' because CInt throws on non-numeric text. Only keys below 8 print
                            ' here; the key 8 total is printed separately later as the lump-sum
                            ' row.
                            If CInt(p.Key) < 8 Then
                                '工種の計を出力
                                For Each q In _keihiList.Keihi.Keys
                                    '工種計に内訳が存在する
                                    If q <> "01" Then
                                        ' Code 01 is skipped. For each other Keihi code with a
                                        ' non-zero amount, code 00 gives the total row and any
                                        ' other code gives an indented detail row.
                                        curReturn = workKeihi(p.Key, q)   '工種ｺｰﾄﾞ設定
                                        If curReturn <> 0 Then
                                            If q = "00" Then
                                                '<見積書　工種項目>
                                                entMeisai.Indent = 0
                                                entMeisai.Himoku1 = ""
                                                entMeisai.Himoku2 = p.Value + "計"
                                                entMeisai.Himoku3 = ""
                                                entMeisai.Volume = "1"
                                                entMeisai.Tani = "式"
                                                entMeisai.Kingaku = curReturn.ToString
                                                entMeisai.Tekiyo = "共通仮設費積上分内訳書"
                                            Else
                                                '<内訳　直接工事費内訳> 
                                                curReturn = Int(workKeihi(p.Key, q) * _baseParameter.TankaHiritsu)
                                                entMeisai.Indent = 0
                                                entMeisai.Himoku1 = ""
                                                entMeisai.Himoku2 = "　" & _keihiList.Keihi(q)
                                                entMeisai.Himoku3 = ""
                                                entMeisai.Volume = "1"
                                                entMeisai.Tani = "式"
                                                entMeisai.Kingaku = curReturn.ToString
                                                entMeisai.Tekiyo = ""
                                            End If
                                            ' Both branches share this single output call.
                                            SetMitumoriDetailData(entMeisai, data)
                                        End If
                                    End If
                                Next q
                            End If
                        End If
                    Next
                End If
            End If

            ' 請負工事費（内訳段）
            '直接工事　＋　共通仮設費
            Dim curKentikunKoujiA As Decimal = intKentikunAllIgaiChoku + intKentikunKyotuKasetu

            '<見積書　純工事費>
            entMeisai.Indent = 0
            ' Pure construction cost is direct plus common: 5,000,000 and 800,000 give 5,800,000.
            entMeisai.Himoku1 = "純工事費"
            entMeisai.Himoku2 = ""
            entMeisai.Himoku3 = ""
            entMeisai.Volume = "1"
            entMeisai.Tani = "式"
            entMeisai.Kingaku = curKentikunKoujiA
            entMeisai.Tekiyo = ""

            '見積書内訳出力
            SetMitumoriDetailData(entMeisai, data)

            ' 諸経費　Ａ＋Ｂ　見積総額（消費税を含む）

            Dim curKentikunGennbaOut As Decimal   '見積書現場管理費　計上額
            '見積書　現場管理費
            '計上額
            '<見積書　現場管理費　計上額>

            '諸経費率
            Dim curExpensesRate As Decimal = CType(entHeader.ExpensesCorrectionRate, Decimal) / 100

            '諸経費　計上額銀行端数調整分 1円未満四捨五入
            Dim curKentikunGenbaGaisetu As Decimal = TC(CommonDocumentPrint.Genbakanritaisyogaku(_baseParameter.WorkKubun, DisposalCostsTime.TargetAmountForMoney, curKentikunKoujiA, workExpeses, workKeihi, Nothing) * curExpensesRate, 1)

            ' The overhead rate is ExpensesCorrectionRate / 100 (12.5 becomes 0.125). It
            ' multiplies the base from Genbakanritaisyogaku, which receives the disposal amount
            ' and the pure construction cost. The key 8 total read here is the amount of the
            ' lump-sum row printed below.
            curKentikunGennbaOut = workKeihi("8", "00")

            Dim curKentikunSyokeihi As Decimal          '見積書　諸経費　計上額
            Dim curKentikunKouji As Decimal             '見積書　工事価格　工事価格

            ' curKentikunSyokeihi and curKentikunKouji get no other assignment in this method, so
            ' the overhead and construction-price rows print whatever Syokeihikeisan leaves in
            ' them. The pure cost, the rounded overhead base and the key 8 amount are its inputs.
            Call Syokeihikeisan(entHeader, curKentikunKoujiA, curKentikunGenbaGaisetu, 0, curKentikunSyokeihi, curKentikunKouji, 0, curKentikunGennbaOut)

            '見積書　諸経費
            '<見積書　諸経費>
            entMeisai.Indent = 0
            entMeisai.Himoku1 = ""
            entMeisai.Himoku2 = "諸経費"
            ' The label shows the undivided ExpensesCorrectionRate, not the divided rate used in
            ' the calculation.
            entMeisai.Himoku3 = USNG(5, 2, 5, ".", CType(entHeader.ExpensesCorrectionRate, Decimal)) + " %"
            entMeisai.Volume = "1"
            entMeisai.Tani = "式"
            entMeisai.Kingaku = curKentikunSyokeihi
            entMeisai.Tekiyo = ""

            '見積書内訳出力
            SetMitumoriDetailData(entMeisai, data)

            ' The lump-sum row appears only when the key 8 total is non-zero.
            If curKentikunGennbaOut <> 0 Then
                '<見積書　業務委託料>
                entMeisai.Indent = 0

                ' With Option Strict Off the first character is compared numerically with 0, so
                ' "0" selects the first label and any other digit selects the second. A
                ' non-numeric first character cannot convert and throws, and an empty OrderOrgan
                ' makes Substring throw.
                If entHeader.OrderOrgan.ToString.Substring(0, 1) = 0 Then
                    '工事注文番号先頭が「0」の場合
                    entMeisai.Himoku1 = "業務委託料"
                Else
                    '工事注文番号先頭が「0」以外の場合
                    entMeisai.Himoku1 = "一括計上価格"
                End If
                entMeisai.Himoku2 = ""
                entMeisai.Himoku3 = ""
                entMeisai.Volume = "1"
                entMeisai.Tani = "式"
                entMeisai.Kingaku = curKentikunGennbaOut
                entMeisai.Tekiyo = ""

                '見積書内訳出力
                SetMitumoriDetailData(entMeisai, data)
            End If

            '見積書　工事価格
            '<見積書　工事価格>
            entMeisai.Indent = 0
            entMeisai.Himoku1 = "工事価格"
            entMeisai.Himoku2 = ""
            entMeisai.Himoku3 = ""
            entMeisai.Volume = "1"
            entMeisai.Tani = "式"
            entMeisai.Kingaku = curKentikunKouji
            entMeisai.Tekiyo = ""

            '見積書内訳出力
            SetMitumoriDetailData(entMeisai, data)

            ' Tax is construction price × ShohiZei / 100, rounded by TC, and ShohiZei is trimmed
            ' first so padded text still converts. Example: 5,900,000 at 10 gives 590,000, making
            ' the contract price 6,490,000.
            Dim curMitumoriSyouhiZei As Decimal

            '見積書　消費税
            '課税額
            curMitumoriSyouhiZei = TC(curKentikunKouji * CDec(Trim(entHeader.ShohiZei.ToString)) / 100, 1)

            '<見積書　消費税>
            entMeisai.Indent = 0
            entMeisai.Himoku1 = "消費税"
            entMeisai.Himoku2 = ""
            ' Like the overhead row, this label shows the percentage as entered, converted to
            ' Decimal.
            entMeisai.Himoku3 = USNG(5, 2, 5, ".", CType(Trim(entHeader.ShohiZei.ToString), Decimal)) + " %"
            entMeisai.Volume = "1"
            entMeisai.Tani = "式"
            entMeisai.Kingaku = curMitumoriSyouhiZei
            entMeisai.Tekiyo = ""

            '見積書内訳出力
            SetMitumoriDetailData(entMeisai, data)

            '請負工事費
            Dim curKentikunUkeoiKoujiHi As Decimal = curKentikunKouji + curMitumoriSyouhiZei

            '<見積書　請負工事費>
            entMeisai.Indent = 0
            ' Contract price is construction price plus tax, and it is the last row written.
            entMeisai.Himoku1 = "請負工事費"
            entMeisai.Himoku2 = ""
            entMeisai.Himoku3 = ""
            entMeisai.Volume = "1"
            entMeisai.Tani = "式"
            entMeisai.Kingaku = curKentikunUkeoiKoujiHi
            entMeisai.Tekiyo = ""

            '見積書内訳出力
            SetMitumoriDetailData(entMeisai, data)

        Catch ex As DbException
            ' Only DbException is logged here; any other exception, such as a failed conversion,
            ' leaves the method without being logged.
            Logger.WriteError(ex)
            Throw

        End Try

    End Sub

#End Region

End Class
End Namespace
