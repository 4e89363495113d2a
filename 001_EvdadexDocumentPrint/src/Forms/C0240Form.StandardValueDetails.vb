Imports System.Runtime.CompilerServices
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Logging
Imports Evdadex.Common.Base
Imports Evdadex.Common.Constants.Common
Imports Evdadex.Common.General
Imports Evdadex.Common.Systems
Imports Evdadex.DocumentPrint.Common
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Operation

Namespace Forms
Partial Public Class C0240Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region " プロテクトメソッド "

#Region "帳票出力用データ作成"

    ''' <summary>
    ''' Builds the detail table for one page of the standard-value estimate. reportCnt 1 gives the
    ''' job total in the 00 columns and sections 1 to 5 in columns 01 to 05. Any other value leaves
    ''' 00 blank and puts sections 6 to 10 in columns 01 to 05. Every amount is recomputed on each
    ''' call, so building both pages runs the whole calculation twice. Rows are added in the order
    ''' of the code below.
    ''' </summary>
    Private Function MakeStandardValueDetailDataMain(reportCnt As Integer) As DataTable

        ' The table name carries reportCnt, so the two pages get separate tables.
        Dim dtResult As New DataTable(SetTableName(2) & Temp & CStr(reportCnt))
        ' The new table's name is passed to RemoveTable before any column or row is added.
        ' Whatever that call does to a same-named table from an earlier build therefore happens
        ' before this one is filled. Because the name ends with reportCnt, the two pages pass
        ' different names.
        RemoveTable(dtResult.TableName)

        ' One entity is reused for every row. That is why each row block assigns all fourteen
        ' fields, including the empty ones. A block that skipped a field would pass on the
        ' previous row's value.
        Dim setStandarValuedtDetailEntity As New MergerEstimateEntity

        'アセンブリ項目
        Dim hiyouKubun As String = String.Empty
        ' hiyouKubun, typeNbrValue and hiritsuValue are shared by both item loops. Every Case sets
        ' all three, so a loop value without a Case would repeat the previous row's code and
        ' label.
        Dim typeNbrValue As String = String.Empty
        Dim hiritsuValue As String = String.Empty

        ' Everything from the column setup to the last row sits inside this Try. An exception in
        ' any lookup or calculation below, such as a missing dictionary key or a failed
        ' conversion, goes to the one Catch at the end of the method.
        Try

            '項目設定
            With dtResult

                ' The table has an Indent column, a Hiritsu/Kingaku pair for the total (00), and
                ' five pairs for the sections on this page. The value columns are strings, so a
                ' cell can hold "" for blank or "0" for a printed zero.
                .Columns.Add("Indent", GetType(Integer))
                ' Indent is the only column that no entity field in this method is named after.
                ' The other fourteen columns have the same names as the entity fields set below.
                ' Himoku1 carries the heading of a total row and Himoku2 the label of a breakdown
                ' row. Breakdown rows leave Himoku1 as "", and only the general administration and
                ' contract guarantee rows fill both.
                .Columns.Add("Himoku1", GetType(String))
                .Columns.Add("Himoku2", GetType(String))
                ' Hiritsu00 and Kingaku00 form the job-wide column. Every page 2 branch below sets
                ' both to "", so job totals and job rates print only on page 1.
                .Columns.Add("Hiritsu00", GetType(String))
                .Columns.Add("Kingaku00", GetType(String))
                .Columns.Add("Hiritsu01", GetType(String))
                .Columns.Add("Kingaku01", GetType(String))
                .Columns.Add("Hiritsu02", GetType(String))
                .Columns.Add("Kingaku02", GetType(String))
                .Columns.Add("Hiritsu03", GetType(String))
                .Columns.Add("Kingaku03", GetType(String))
                .Columns.Add("Hiritsu04", GetType(String))
                .Columns.Add("Kingaku04", GetType(String))
                .Columns.Add("Hiritsu05", GetType(String))
                .Columns.Add("Kingaku05", GetType(String))

            End With

            '直接工事費
            If reportCnt = 1 Then
                ' Heading rows put their name in Himoku1 and leave Himoku2 empty. The breakdown
                ' rows that follow do the reverse.
                setStandarValuedtDetailEntity.Himoku1 = "直接工事費"
                setStandarValuedtDetailEntity.Himoku2 = ""
                setStandarValuedtDetailEntity.Hiritsu00 = ""
                ' Page 1 takes keys 00 to 05 and page 2 takes keys 06 to 10. The same split is
                ' repeated for every row below.
                setStandarValuedtDetailEntity.Kingaku00 = _workAllChoku.Item("00")
                setStandarValuedtDetailEntity.Hiritsu01 = ""
                setStandarValuedtDetailEntity.Kingaku01 = _workAllChoku.Item("01")
                setStandarValuedtDetailEntity.Hiritsu02 = ""
                setStandarValuedtDetailEntity.Kingaku02 = _workAllChoku.Item("02")
                setStandarValuedtDetailEntity.Hiritsu03 = ""
                setStandarValuedtDetailEntity.Kingaku03 = _workAllChoku.Item("03")
                setStandarValuedtDetailEntity.Hiritsu04 = ""
                setStandarValuedtDetailEntity.Kingaku04 = _workAllChoku.Item("04")
                setStandarValuedtDetailEntity.Hiritsu05 = ""
                setStandarValuedtDetailEntity.Kingaku05 = _workAllChoku.Item("05")
            Else
                ' The heading row is added on page 2 as well, even when _workAreaCnt is 5 or less
                ' and every amount in columns 01 to 05 is therefore zero.
                setStandarValuedtDetailEntity.Himoku1 = "直接工事費"
                setStandarValuedtDetailEntity.Himoku2 = ""
                setStandarValuedtDetailEntity.Hiritsu00 = ""
                setStandarValuedtDetailEntity.Kingaku00 = ""
                setStandarValuedtDetailEntity.Hiritsu01 = ""
                setStandarValuedtDetailEntity.Kingaku01 = _workAllChoku.Item("06")
                setStandarValuedtDetailEntity.Hiritsu02 = ""
                setStandarValuedtDetailEntity.Kingaku02 = _workAllChoku.Item("07")
                setStandarValuedtDetailEntity.Hiritsu03 = ""
                setStandarValuedtDetailEntity.Kingaku03 = _workAllChoku.Item("08")
                setStandarValuedtDetailEntity.Hiritsu04 = ""
                setStandarValuedtDetailEntity.Kingaku04 = _workAllChoku.Item("09")
                setStandarValuedtDetailEntity.Hiritsu05 = ""
                setStandarValuedtDetailEntity.Kingaku05 = _workAllChoku.Item("10")
            End If
            ' The direct cost total row comes before its breakdown rows.
            SetStandardValueDetailData(setStandarValuedtDetailEntity, dtResult, 0)

            '屋外・工作物(02)
            '場内整理費(03)
            '事業損失防止施設費(04)
            '機械器具設置費(07)
            '補償費(05)
            '仮設費(06)
            '一般工事費(08)
            '営繕諸費(09)
            '営繕工事費(10)
            Dim itemCnt As Integer
            ' Rows come out in itemCnt order, not code order, so 07 prints between 04 and 05. To
            ' reorder rows, renumber the Case values rather than the codes.
            For itemCnt = 5 To 14
                ' Each value from 5 to 14 has its own Case, so each pass sets the three shared
                ' variables before they are read. If the range were extended to 15 with no Case,
                ' that pass would keep code "11" and its label and add the same row a second time
                ' whenever its total is non-zero.
                Select Case itemCnt
                    Case 5
                        ' In this loop the cost code and the label key are the same string, for
                        ' example code "02" with Keihi("02"). The second item loop below pairs
                        ' them differently, for example code "24" with Keihi("04").
                        hiyouKubun = "02"
                        typeNbrValue = _keihiList.Keihi.Item("02")
                        ' hiritsuValue is "" for every direct-cost item, so these rows print
                        ' nothing in Hiritsu00 even on page 1.
                        hiritsuValue = ""
                    Case 6
                        hiyouKubun = "03"
                        typeNbrValue = _keihiList.Keihi.Item("03")
                        hiritsuValue = ""
                    Case 7
                        hiyouKubun = "04"
                        typeNbrValue = _keihiList.Keihi.Item("04")
                        hiritsuValue = ""
                    Case 8
                        hiyouKubun = "07"
                        typeNbrValue = _keihiList.Keihi.Item("07")
                        hiritsuValue = ""
                    Case 9
                        hiyouKubun = "05"
                        typeNbrValue = _keihiList.Keihi.Item("05")
                        hiritsuValue = ""
                    Case 10
                        hiyouKubun = "06"
                        typeNbrValue = _keihiList.Keihi.Item("06")
                        hiritsuValue = ""
                    Case 11
                        hiyouKubun = "08"
                        typeNbrValue = _keihiList.Keihi.Item("08")
                        hiritsuValue = ""
                    Case 12
                        hiyouKubun = "09"
                        typeNbrValue = _keihiList.Keihi.Item("09")
                        hiritsuValue = ""
                    Case 13
                        hiyouKubun = "10"
                        typeNbrValue = _keihiList.Keihi.Item("10")
                        hiritsuValue = ""
                    Case 14
                        hiyouKubun = "11"
                        typeNbrValue = _keihiList.Keihi.Item("11")
                        hiritsuValue = ""
                End Select

                ' A row appears only when its job total (key 00) is non-zero. Page 2 uses the same
                ' test, so a row is also left out there whenever the job total is zero.
                If _dispExpensesDirect.Item("00", hiyouKubun) <> 0 Then
                    ' Both branches assign all fourteen fields, so the row written next holds
                    ' nothing left over from the previous row.
                    If reportCnt = 1 Then
                        setStandarValuedtDetailEntity.Himoku1 = ""
                        ' The item label goes in Himoku2 and Himoku1 is cleared, so a breakdown
                        ' row never shows the 直接工事費 heading left in the entity by the row before.
                        setStandarValuedtDetailEntity.Himoku2 = typeNbrValue
                        ' The label in hiritsuValue only reaches page 1; page 2 always blanks
                        ' Hiritsu00.
                        setStandarValuedtDetailEntity.Hiritsu00 = hiritsuValue
                        ' Kingaku00 is the same amount that the test above found non-zero, so a
                        ' page 1 breakdown row never prints a zero job total.
                        setStandarValuedtDetailEntity.Kingaku00 = _dispExpensesDirect.Item("00", hiyouKubun)
                        setStandarValuedtDetailEntity.Hiritsu01 = ""
                        setStandarValuedtDetailEntity.Kingaku01 = _dispExpensesDirect.Item("01", hiyouKubun)
                        setStandarValuedtDetailEntity.Hiritsu02 = ""
                        setStandarValuedtDetailEntity.Kingaku02 = _dispExpensesDirect.Item("02", hiyouKubun)
                        setStandarValuedtDetailEntity.Hiritsu03 = ""
                        setStandarValuedtDetailEntity.Kingaku03 = _dispExpensesDirect.Item("03", hiyouKubun)
                        setStandarValuedtDetailEntity.Hiritsu04 = ""
                        setStandarValuedtDetailEntity.Kingaku04 = _dispExpensesDirect.Item("04", hiyouKubun)
                        setStandarValuedtDetailEntity.Hiritsu05 = ""
                        setStandarValuedtDetailEntity.Kingaku05 = _dispExpensesDirect.Item("05", hiyouKubun)
                    Else
                        setStandarValuedtDetailEntity.Himoku1 = ""
                        setStandarValuedtDetailEntity.Himoku2 = typeNbrValue
                        setStandarValuedtDetailEntity.Hiritsu00 = ""
                        setStandarValuedtDetailEntity.Kingaku00 = ""
                        setStandarValuedtDetailEntity.Hiritsu01 = ""
                        setStandarValuedtDetailEntity.Kingaku01 = _dispExpensesDirect.Item("06", hiyouKubun)
                        setStandarValuedtDetailEntity.Hiritsu02 = ""
                        setStandarValuedtDetailEntity.Kingaku02 = _dispExpensesDirect.Item("07", hiyouKubun)
                        setStandarValuedtDetailEntity.Hiritsu03 = ""
                        setStandarValuedtDetailEntity.Kingaku03 = _dispExpensesDirect.Item("08", hiyouKubun)
                        setStandarValuedtDetailEntity.Hiritsu04 = ""
                        setStandarValuedtDetailEntity.Kingaku04 = _dispExpensesDirect.Item("09", hiyouKubun)
                        setStandarValuedtDetailEntity.Hiritsu05 = ""
                        setStandarValuedtDetailEntity.Kingaku05 = _dispExpensesDirect.Item("10", hiyouKubun)
                    End If
                    ' Every breakdown row in both item loops is written with 99. A code that fails
                    ' the test adds nothing, so the remaining rows keep their relative order with
                    ' no gap.
                    SetStandardValueDetailData(setStandarValuedtDetailEntity, dtResult, 99)

                End If

            Next

            '直接計
            Dim workExpensesAll As New Dictionary(Of String, DocumentPrintEntity)
            ' rowCount is shared by every key-building loop in the method. After this loop it
            ' stands at 11, so each later loop sets it back to 0 first. Without that reset the Do
            ' Until test would already be true, the dictionary would stay empty, and the first
            ' lookup into it would throw.
            Dim rowCount As Integer = 0
            ' strCount and workExpensesEntity are reused by the later key-building loops too. Each
            ' loop assigns them before use, so nothing carries over from one dictionary to the
            ' next.
            Dim strCount As String
            Dim workExpensesEntity As DocumentPrintEntity
            ' Creates eleven entries, for rowCount 0 to 10: one for the job total and one for each
            ' section. Later lookups use "00" to "10" and C_STR_ZERO to C_STR_TEN, so these keys
            ' must come out in that form. A _workAreaCnt above 10 would look up a key that was
            ' never added, and the lookup would throw.
            Do Until rowCount > 10
                strCount = CommonDocumentPrint.ChangeStrings(rowCount, 2)
                workExpensesEntity = New DocumentPrintEntity
                ' Dictionary.Add throws on a duplicate key, so ChangeStrings must give eleven
                ' different strings for 0 to 10. Two equal keys would end the method through the
                ' Catch before any row is written.
                workExpensesAll.Add(strCount, workExpensesEntity)
                rowCount = rowCount + 1
            Loop

            '工事区分別純工事費、工事原価、現場環境改善費、共通仮設費、現場管理費、一般管理費の率分

            '直接計
            Dim workExpenses As New Dictionary(Of String, DocumentPrintEntity)
            ' workExpenses gets its own eleven entities. Sharing them with workExpensesAll would
            ' make the two amounts overwrite each other.
            rowCount = 0
            Dim strCount2 As String
            Dim workExpensesEntity2 As DocumentPrintEntity
            Do Until rowCount > 10
                strCount2 = CommonDocumentPrint.ChangeStrings(rowCount, 2)
                workExpensesEntity2 = New DocumentPrintEntity
                workExpenses.Add(strCount2, workExpensesEntity2)
                rowCount = rowCount + 1
            Loop

            ' cntWorkArea is reused by every section loop below, and each of them runs from 1 to
            ' _workAreaCnt. With _workAreaCnt 0 they do nothing and every entry keeps its starting
            ' value. Only the tax loop, which starts at 0, still runs once, for key 00.
            Dim cntWorkArea As Integer
            ' Sections with no direct cost are skipped, so their entities keep the values they
            ' were created with and add nothing to the 00 total.
            For cntWorkArea = 1 To _workAreaCnt
                ' For cntWorkArea 3 this gives the key "03", the same form the dictionaries were
                ' built with, so every lookup by kariNo finds its entry.
                Dim kariNo As String = CommonDocumentPrint.ChangeStrings(cntWorkArea, 2)
                '直接工事費が発生している工事区分であれば計算実施
                If _workAllChoku.Item(kariNo) <> 0 Then
                    'ワーク金額算出
                    Me.ReplaceToWork(cntWorkArea, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)

                    '直接工事費計算
                    workExpensesAll(kariNo).TargetAmountForMoney = CommonDocumentPrint.CulcCommonTempExDisposal(_initData.WorkKubun, _directConstructionCosts, _commonTemporaryConstruction)

                    ' CalcDisposalCosts reads OrderOrgan from this entity, and it
                    ' takes the target just stored in workExpensesAll for the same section. Both
                    ' must be set before the call.
                    workExpenses(kariNo).OrderOrgan = _initData.OrderOrgan
                    ' OrderOrgan and WorkKubun come from the job-level _initData, so every
                    ' section's entity here gets the same two values. The site environment loop
                    ' further down copies them from the section's own _workExpensesBasic entry
                    ' instead.
                    workExpenses(kariNo).WorkKubun = _initData.WorkKubun
                    ' The G2 target stored here is read three more times later in the method: for
                    ' the common temporary target, for the site management target and for the
                    ' general administration target. This loop must therefore run before all
                    ' three.
                    workExpenses(kariNo).TargetAmountForMoney = CommonDocumentPrint.CalcDisposalCosts(workExpenses(kariNo), _directConstructionCosts, _commonTemporaryConstruction, workExpensesAll(kariNo).TargetAmountForMoney)

                    ' Key 00 collects the sum over the sections; it is never computed on its own.
                    workExpenses.Item(C_STR_ZERO).TargetAmountForMoney += workExpenses.Item(kariNo).TargetAmountForMoney
                End If
            Next

            '共仮・現環計

            Dim workposponeTemporaryExpense As New Dictionary(Of String, DocumentPrintEntity)
            ' workposponeTemporaryExpense holds the common temporary rate share for each section.
            ' TargetAmountForRate is its base, and Costs and CostRate are the results that the
            ' 共通仮設費率分 row prints.
            rowCount = 0
            Do Until rowCount > 10
                strCount = CommonDocumentPrint.ChangeStrings(rowCount, 2)
                workExpensesEntity = New DocumentPrintEntity
                workposponeTemporaryExpense.Add(strCount, workExpensesEntity)
                rowCount = rowCount + 1
            Loop

            ' This pass reads both targets from the loop above, so it must come after it.
            For cntWorkArea = 1 To _workAreaCnt
                ' This pass calls no ReplaceToWork because it only adds targets that the loop
                ' above has already stored. The ratio pass that follows calls it again before each
                ' section.
                Dim kariNo As String = CommonDocumentPrint.ChangeStrings(cntWorkArea, 2)
                '直接工事費が発生している工事区分であれば計算実施
                If _workAllChoku.Item(kariNo) <> 0 Then
                    ' Writes this section's two targets to the console as a trace. The table is
                    ' not affected.
                    Console.WriteLine("(標) G1:" & workExpensesAll.Item(kariNo).TargetAmountForMoney & "G2:" & workExpenses.Item(kariNo).TargetAmountForMoney)
                    ' The common temporary target is G1 + G2. For example, 150,000 + 30,000 =
                    ' 180,000.
                    workposponeTemporaryExpense.Item(kariNo).TargetAmountForMoney = workExpensesAll.Item(kariNo).TargetAmountForMoney + workExpenses.Item(kariNo).TargetAmountForMoney
                    ' The rate base starts equal to the money target. Only TargetAmountForRate is
                    ' summed into key 00, and that sum is the total later passed to
                    ' CalcExpenseRatio.
                    workposponeTemporaryExpense.Item(kariNo).TargetAmountForRate = workposponeTemporaryExpense.Item(kariNo).TargetAmountForMoney

                    ' The 00 rate base has to hold the full sum over all sections before any ratio
                    ' is taken. That is why the ratios are worked out in a separate loop below,
                    ' not here.
                    workposponeTemporaryExpense.Item(C_STR_ZERO).TargetAmountForRate += workposponeTemporaryExpense.Item(kariNo).TargetAmountForRate
                End If
            Next

            ' CalcExpenseRatio is given the summed rate base from key 00. So this loop can only
            ' start once the loop above has covered every section; merging the two loops would
            ' hand early sections a partial total.
            For cntWorkArea = 1 To _workAreaCnt
                ' Costs and CostRate on each section entity are not assigned anywhere in this
                ' method. The values summed next and printed in the 共通仮設費率分 row are therefore what
                ' CalcExpenseRatio leaves in the entity passed as its second argument.
                Dim kariNo As String = CommonDocumentPrint.ChangeStrings(cntWorkArea, 2)
                '直接工事費が発生している工事区分であれば計算実施
                If _workAllChoku.Item(kariNo) <> 0 Then
                    'ワーク金額算出
                    Me.ReplaceToWork(cntWorkArea, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)

                    '経費率計算
                    CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic.Item(kariNo), workposponeTemporaryExpense(kariNo), "1", workposponeTemporaryExpense.Item(C_STR_ZERO).TargetAmountForRate, 0)

                    ' Costs in 00 is the sum of the section results, not a ratio taken on the
                    ' total.
                    workposponeTemporaryExpense(C_STR_ZERO).Costs = workposponeTemporaryExpense(C_STR_ZERO).Costs + workposponeTemporaryExpense.Item(kariNo).Costs
                End If
            Next

            'ワーク格納エリア追加
            Dim workSurroundingsExpenses As New Dictionary(Of String, DocumentPrintEntity)(10)
            rowCount = 0
            Do Until rowCount > 10
                strCount = CommonDocumentPrint.ChangeStrings(rowCount, 2)
                workExpensesEntity = New DocumentPrintEntity
                workSurroundingsExpenses.Add(strCount, workExpensesEntity)
                rowCount = rowCount + 1
            Loop

            ' A section gets a site environment share only when it has a non-zero direct cost and
            ' an ImageUp above "0". Sections left out keep the Costs their entity started with,
            ' and both the G9 sum and the 現場環境改善費率分 row still read that value.
            For cntWorkArea = 1 To _workAreaCnt
                Dim kariNo As String = CommonDocumentPrint.ChangeStrings(cntWorkArea, 2)
                '直接工事費と率計上が発生している工事区分であればここから計算実施
                '率を抽出して判定するように修正_20130208
                If _workAllChoku.Item(kariNo) <> 0 And _workExpensesBasic.Item(kariNo).ImageUp > "0" Then
                    'ワーク金額算出
                    Me.ReplaceToWork(cntWorkArea, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)
                    ' Copies the section's basic data into the entity before
                    ' CalcImageUpCostsTargetAmount reads it.
                    workSurroundingsExpenses.Item(kariNo).WorkKubun = _workExpensesBasic(kariNo).WorkKubun.ToString()
                    ' WorkKubun, TypeNbr and OrderOrgan are copied with ToString, while
                    ' ImageUpForWaterAndSewage is copied as it is. All four come from this
                    ' section's own _workExpensesBasic entry.
                    workSurroundingsExpenses.Item(kariNo).TypeNbr = _workExpensesBasic(kariNo).TypeNbr.ToString()
                    workSurroundingsExpenses.Item(kariNo).OrderOrgan = _workExpensesBasic(kariNo).OrderOrgan.ToString
                    workSurroundingsExpenses.Item(kariNo).ImageUpForWaterAndSewage = _workExpensesBasic(kariNo).ImageUpForWaterAndSewage

                    ' The target is stored once here and mirrored into the rate base on the next
                    ' line, the same pattern as the common temporary share.
                    workSurroundingsExpenses.Item(kariNo).TargetAmountForMoney = CommonDocumentPrint.CalcImageUpCostsTargetAmount(workSurroundingsExpenses.Item(kariNo), _directConstructionCosts, _commonTemporaryConstruction)
                    workSurroundingsExpenses.Item(kariNo).TargetAmountForRate = workSurroundingsExpenses.Item(kariNo).TargetAmountForMoney
                    ' Key 00 must hold the sum over every qualifying section before the ratio pass
                    ' starts. For example, targets of 400,000 and 600,000 leave 1,000,000 in key
                    ' 00.
                    workSurroundingsExpenses.Item(C_STR_ZERO).TargetAmountForRate += workSurroundingsExpenses.Item(kariNo).TargetAmountForRate
                End If
            Next

            ' The test repeats the one in the target loop above. If the two ever differed, a
            ' section could get a ratio against a base it did not add to, or add to the base
            ' without getting a ratio.
            For cntWorkArea = 1 To _workAreaCnt
                Dim kariNo As String = CommonDocumentPrint.ChangeStrings(cntWorkArea, 2)
                '直接工事費と率計上が発生している工事区分であればここから計算実施
                '率を抽出して判定するように修正_20130208
                If _workAllChoku.Item(kariNo) <> 0 And _workExpensesBasic.Item(kariNo).ImageUp > "0" Then
                    ' The third argument is "4" here, "1" for common temporary and "2" for site
                    ' management. Keep each value with its own loop.
                    CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(kariNo), workSurroundingsExpenses(kariNo), "4", workSurroundingsExpenses.Item(C_STR_ZERO).TargetAmountForRate, 0)

                    ' As with the common temporary share, key 00 Costs is the plain sum of the
                    ' qualifying sections' results across both pages.
                    workSurroundingsExpenses.Item(C_STR_ZERO).Costs = workSurroundingsExpenses.Item(C_STR_ZERO).Costs + workSurroundingsExpenses.Item(kariNo).Costs
                End If
            Next

            '共通仮設費
            Dim worknetTobberyExpenses As New Dictionary(Of String, Decimal)
            ' worknetTobberyExpenses holds plain Decimal amounts that start at 0 rather than
            ' entities, since only one figure per section is needed.
            rowCount = 0
            Do Until rowCount > 10
                strCount = CommonDocumentPrint.ChangeStrings(rowCount, 2)
                worknetTobberyExpenses.Add(strCount, 0)
                rowCount = rowCount + 1
            Loop

            ' Unlike the loops above, this one has no direct-cost test, so every section up to
            ' _workAreaCnt gets a common temporary amount. For a section skipped earlier, the G5
            ' and G8 parts come from entities that were never filled.
            For cntWorkArea = 1 To _workAreaCnt
                ' ReplaceToWork is given _commonTemporaryConstruction for this section just before
                ' E11 and F11 are read from it. The two cells therefore reflect whatever that call
                ' leaves for cntWorkArea.
                Dim kariNo As String = CommonDocumentPrint.ChangeStrings(cntWorkArea, 2)
                'ワーク金額算出
                Me.ReplaceToWork(cntWorkArea, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)

                'G9=E11+F11+G5+G8
                worknetTobberyExpenses.Item(kariNo) = _commonTemporaryConstruction.Item("E", "11") + _commonTemporaryConstruction.Item("F", "11") + workposponeTemporaryExpense.Item(kariNo).Costs + workSurroundingsExpenses.Item(kariNo).Costs

                ' The G9 just computed is added to the 00 total. For example, E11 100,000 + F11
                ' 20,000 + G5 50,000 + G8 10,000 = 180,000.
                worknetTobberyExpenses.Item(C_STR_ZERO) = worknetTobberyExpenses.Item(C_STR_ZERO) + worknetTobberyExpenses.Item(kariNo)
                ' Console trace of G9 and its four parts. It does not feed the table.
                Console.WriteLine("(標) G9=E11+F11+G5+G8  " & worknetTobberyExpenses.Item(kariNo) & " = " & _commonTemporaryConstruction.Item("E", "11") & " + " &
                                  _commonTemporaryConstruction.Item("F", "11") & " + " & workposponeTemporaryExpense.Item(kariNo).Costs & " + " & workSurroundingsExpenses.Item(kariNo).Costs)
            Next

            '出力
            If reportCnt = 1 Then
                setStandarValuedtDetailEntity.Himoku1 = "共通仮設費"
                setStandarValuedtDetailEntity.Himoku2 = ""
                setStandarValuedtDetailEntity.Hiritsu00 = ""
                ' Kingaku00 is the sum of the section G9 amounts, not a G9 worked out for the
                ' whole job.
                setStandarValuedtDetailEntity.Kingaku00 = worknetTobberyExpenses.Item("00")
                setStandarValuedtDetailEntity.Hiritsu01 = ""
                setStandarValuedtDetailEntity.Kingaku01 = worknetTobberyExpenses.Item("01")
                setStandarValuedtDetailEntity.Hiritsu02 = ""
                setStandarValuedtDetailEntity.Kingaku02 = worknetTobberyExpenses.Item("02")
                setStandarValuedtDetailEntity.Hiritsu03 = ""
                setStandarValuedtDetailEntity.Kingaku03 = worknetTobberyExpenses.Item("03")
                setStandarValuedtDetailEntity.Hiritsu04 = ""
                setStandarValuedtDetailEntity.Kingaku04 = worknetTobberyExpenses.Item("04")
                setStandarValuedtDetailEntity.Hiritsu05 = ""
                setStandarValuedtDetailEntity.Kingaku05 = worknetTobberyExpenses.Item("05")
            Else
                setStandarValuedtDetailEntity.Himoku1 = "共通仮設費"
                setStandarValuedtDetailEntity.Himoku2 = ""
                setStandarValuedtDetailEntity.Hiritsu00 = ""
                setStandarValuedtDetailEntity.Kingaku00 = ""
                setStandarValuedtDetailEntity.Hiritsu01 = ""
                setStandarValuedtDetailEntity.Kingaku01 = worknetTobberyExpenses.Item("06")
                setStandarValuedtDetailEntity.Hiritsu02 = ""
                setStandarValuedtDetailEntity.Kingaku02 = worknetTobberyExpenses.Item("07")
                setStandarValuedtDetailEntity.Hiritsu03 = ""
                setStandarValuedtDetailEntity.Kingaku03 = worknetTobberyExpenses.Item("08")
                setStandarValuedtDetailEntity.Hiritsu04 = ""
                setStandarValuedtDetailEntity.Kingaku04 = worknetTobberyExpenses.Item("09")
                setStandarValuedtDetailEntity.Hiritsu05 = ""
                setStandarValuedtDetailEntity.Kingaku05 = worknetTobberyExpenses.Item("10")
            End If
            ' Page 1 prints the common temporary total first, followed by its breakdown rows.
            SetStandardValueDetailData(setStandarValuedtDetailEntity, dtResult, 1)

            ' itemCnt2 continues the numbering from the first loop. Each of the ten values from 15
            ' to 24 has a Case, so each pass sets all three shared variables.
            Dim itemCnt2 As Integer
            ' Rows print in itemCnt2 order. Keihi codes 04, 05 and 09 appear twice, once labelled
            ' 事業損失 and once without a label or as その他. The hiyouKubun codes keep the two rows
            ' apart.
            For itemCnt2 = 15 To 24
                Select Case itemCnt2
                    Case 15
                        hiyouKubun = "20"
                        ' This row takes its label from _himokuList rather than _keihiList, and
                        ' hiritsuValue is 積上分. On page 1 that text prints in Hiritsu00.
                        typeNbrValue = _himokuList.n(C_STR_E)
                        hiritsuValue = "積上分"
                    Case 16
                        hiyouKubun = "24"
                        typeNbrValue = _keihiList.Keihi.Item("04")
                        hiritsuValue = "事業損失"
                    Case 17
                        hiyouKubun = "25"
                        typeNbrValue = _keihiList.Keihi.Item("05")
                        hiritsuValue = "事業損失"
                    Case 18
                        hiyouKubun = "29"
                        typeNbrValue = _keihiList.Keihi.Item("09")
                        hiritsuValue = "事業損失"
                    Case 19
                        ' This code comes from the AllFTotalCode constant rather than a literal.
                        ' Like the code 20 row, it is marked 積上分.
                        hiyouKubun = AllFTotalCode
                        typeNbrValue = _himokuList.n(C_STR_F)
                        hiritsuValue = "積上分"
                    Case 20
                        hiyouKubun = "42"
                        typeNbrValue = _keihiList.Keihi.Item("02")
                        hiritsuValue = ""
                    Case 21
                        hiyouKubun = "44"
                        typeNbrValue = _keihiList.Keihi.Item("04")
                        hiritsuValue = ""
                    Case 22
                        hiyouKubun = "45"
                        typeNbrValue = _keihiList.Keihi.Item("05")
                        hiritsuValue = ""
                    Case 23
                        hiyouKubun = "49"
                        typeNbrValue = _keihiList.Keihi.Item("09")
                        ' Code 49 reuses the Keihi 09 label and is marked その他, while code 29 uses
                        ' the same label and is marked 事業損失.
                        hiritsuValue = "その他"
                    Case 24
                        hiyouKubun = "54"
                        ' Code 54 takes its label from Keihi 14. It still goes through the
                        ' non-zero test and the field assignments, but its row is not added in
                        ' this loop.
                        typeNbrValue = _keihiList.Keihi.Item("14")
                        hiritsuValue = ""
                End Select

                ' The same rule applies as for the direct-cost rows: only codes with a non-zero
                ' job total get a row.
                If _dispExpensesCommon.Item("00", hiyouKubun) <> 0 Then
                    ' These rows fill the fields exactly as the direct-cost rows do, but read
                    ' _dispExpensesCommon instead of _dispExpensesDirect.
                    If reportCnt = 1 Then
                        setStandarValuedtDetailEntity.Himoku1 = ""
                        setStandarValuedtDetailEntity.Himoku2 = typeNbrValue
                        ' In this loop Hiritsu00 carries the marks 積上分, 事業損失 or その他 rather than a
                        ' rate. Page 2 drops them.
                        setStandarValuedtDetailEntity.Hiritsu00 = hiritsuValue
                        setStandarValuedtDetailEntity.Kingaku00 = _dispExpensesCommon.Item("00", hiyouKubun)
                        setStandarValuedtDetailEntity.Hiritsu01 = ""
                        setStandarValuedtDetailEntity.Kingaku01 = _dispExpensesCommon.Item("01", hiyouKubun)
                        setStandarValuedtDetailEntity.Hiritsu02 = ""
                        setStandarValuedtDetailEntity.Kingaku02 = _dispExpensesCommon.Item("02", hiyouKubun)
                        setStandarValuedtDetailEntity.Hiritsu03 = ""
                        setStandarValuedtDetailEntity.Kingaku03 = _dispExpensesCommon.Item("03", hiyouKubun)
                        setStandarValuedtDetailEntity.Hiritsu04 = ""
                        setStandarValuedtDetailEntity.Kingaku04 = _dispExpensesCommon.Item("04", hiyouKubun)
                        setStandarValuedtDetailEntity.Hiritsu05 = ""
                        setStandarValuedtDetailEntity.Kingaku05 = _dispExpensesCommon.Item("05", hiyouKubun)
                    Else
                        setStandarValuedtDetailEntity.Himoku1 = ""
                        setStandarValuedtDetailEntity.Himoku2 = typeNbrValue
                        setStandarValuedtDetailEntity.Hiritsu00 = ""
                        setStandarValuedtDetailEntity.Kingaku00 = ""
                        setStandarValuedtDetailEntity.Hiritsu01 = ""
                        setStandarValuedtDetailEntity.Kingaku01 = _dispExpensesCommon.Item("06", hiyouKubun)
                        setStandarValuedtDetailEntity.Hiritsu02 = ""
                        setStandarValuedtDetailEntity.Kingaku02 = _dispExpensesCommon.Item("07", hiyouKubun)
                        setStandarValuedtDetailEntity.Hiritsu03 = ""
                        setStandarValuedtDetailEntity.Kingaku03 = _dispExpensesCommon.Item("08", hiyouKubun)
                        setStandarValuedtDetailEntity.Hiritsu04 = ""
                        setStandarValuedtDetailEntity.Kingaku04 = _dispExpensesCommon.Item("09", hiyouKubun)
                        setStandarValuedtDetailEntity.Hiritsu05 = ""
                        setStandarValuedtDetailEntity.Kingaku05 = _dispExpensesCommon.Item("10", hiyouKubun)
                    End If
                    ' Code 54 is never added as a row here; it is printed on its own under 一括計上価格
                    ' further down.
                    If itemCnt2 <> 24 Then
                        ' Every row added here uses 99, the same value as the direct-cost
                        ' breakdown rows.
                        SetStandardValueDetailData(setStandarValuedtDetailEntity, dtResult, 99)
                    End If
                End If
            Next

            '現場環境改善費
            If reportCnt = 1 Then
                ' This row and the 共通仮設費率分 row are added even when no section qualified. Their
                ' amounts are then the starting Costs of the entities.
                setStandarValuedtDetailEntity.Himoku1 = ""
                setStandarValuedtDetailEntity.Himoku2 = "現場環境改善費率分"
                setStandarValuedtDetailEntity.Hiritsu00 = ""
                ' Kingaku00 is the Costs sum built in the site environment ratio loop.
                setStandarValuedtDetailEntity.Kingaku00 = workSurroundingsExpenses(C_STR_ZERO).Costs
                ' The rate cell is blank when the section lies beyond _workAreaCnt or its rate is
                ' zero; otherwise the rate is shown. Or evaluates both sides, which works because
                ' all keys 00 to 10 exist.
                setStandarValuedtDetailEntity.Hiritsu01 = If(_workAreaCnt < C_AREA_COUNT_1 Or workSurroundingsExpenses(C_STR_ONE).CostRate = 0, "", workSurroundingsExpenses(C_STR_ONE).CostRate)
                ' Amount cells are not blanked the way rate cells are. A section beyond
                ' _workAreaCnt, or one without an ImageUp rate, prints whatever Costs its entity
                ' started with.
                setStandarValuedtDetailEntity.Kingaku01 = workSurroundingsExpenses(C_STR_ONE).Costs
                setStandarValuedtDetailEntity.Hiritsu02 = If(_workAreaCnt < C_AREA_COUNT_2 Or workSurroundingsExpenses(C_STR_TWO).CostRate = 0, "", workSurroundingsExpenses(C_STR_TWO).CostRate)
                setStandarValuedtDetailEntity.Kingaku02 = workSurroundingsExpenses(C_STR_TWO).Costs
                setStandarValuedtDetailEntity.Hiritsu03 = If(_workAreaCnt < C_AREA_COUNT_3 Or workSurroundingsExpenses(C_STR_THREE).CostRate = 0, "", workSurroundingsExpenses(C_STR_THREE).CostRate)
                setStandarValuedtDetailEntity.Kingaku03 = workSurroundingsExpenses(C_STR_THREE).Costs
                setStandarValuedtDetailEntity.Hiritsu04 = If(_workAreaCnt < C_AREA_COUNT_4 Or workSurroundingsExpenses(C_STR_FOUR).CostRate = 0, "", workSurroundingsExpenses(C_STR_FOUR).CostRate)
                setStandarValuedtDetailEntity.Kingaku04 = workSurroundingsExpenses(C_STR_FOUR).Costs
                setStandarValuedtDetailEntity.Hiritsu05 = If(_workAreaCnt < C_AREA_COUNT_5 Or workSurroundingsExpenses(C_STR_FIVE).CostRate = 0, "", workSurroundingsExpenses(C_STR_FIVE).CostRate)
                setStandarValuedtDetailEntity.Kingaku05 = workSurroundingsExpenses(C_STR_FIVE).Costs
            Else
                setStandarValuedtDetailEntity.Himoku1 = ""
                setStandarValuedtDetailEntity.Himoku2 = "現場環境改善費率分"
                setStandarValuedtDetailEntity.Hiritsu00 = ""
                setStandarValuedtDetailEntity.Kingaku00 = ""
                ' Page 2 applies the same rule to sections 6 to 10, checked against C_AREA_COUNT_6
                ' to C_AREA_COUNT_10.
                setStandarValuedtDetailEntity.Hiritsu01 = If(_workAreaCnt < C_AREA_COUNT_6 Or workSurroundingsExpenses(C_STR_SIX).CostRate = 0, "", workSurroundingsExpenses(C_STR_SIX).CostRate)
                setStandarValuedtDetailEntity.Kingaku01 = workSurroundingsExpenses(C_STR_SIX).Costs
                setStandarValuedtDetailEntity.Hiritsu02 = If(_workAreaCnt < C_AREA_COUNT_7 Or workSurroundingsExpenses(C_STR_SEVEN).CostRate = 0, "", workSurroundingsExpenses(C_STR_SEVEN).CostRate)
                setStandarValuedtDetailEntity.Kingaku02 = workSurroundingsExpenses(C_STR_SEVEN).Costs
                setStandarValuedtDetailEntity.Hiritsu03 = If(_workAreaCnt < C_AREA_COUNT_8 Or workSurroundingsExpenses(C_STR_EIGHT).CostRate = 0, "", workSurroundingsExpenses(C_STR_EIGHT).CostRate)
                setStandarValuedtDetailEntity.Kingaku03 = workSurroundingsExpenses(C_STR_EIGHT).Costs
                setStandarValuedtDetailEntity.Hiritsu04 = If(_workAreaCnt < C_AREA_COUNT_9 Or workSurroundingsExpenses(C_STR_NINE).CostRate = 0, "", workSurroundingsExpenses(C_STR_NINE).CostRate)
                setStandarValuedtDetailEntity.Kingaku04 = workSurroundingsExpenses(C_STR_NINE).Costs
                setStandarValuedtDetailEntity.Hiritsu05 = If(_workAreaCnt < C_AREA_COUNT_10 Or workSurroundingsExpenses(C_STR_TEN).CostRate = 0, "", workSurroundingsExpenses(C_STR_TEN).CostRate)
                setStandarValuedtDetailEntity.Kingaku05 = workSurroundingsExpenses(C_STR_TEN).Costs
            End If
            ' The site environment share prints before the common temporary share, the reverse of
            ' the order in which they were calculated.
            SetStandardValueDetailData(setStandarValuedtDetailEntity, dtResult, 8)


            '共通仮設費率分
            If reportCnt = 1 Then
                setStandarValuedtDetailEntity.Himoku1 = ""
                setStandarValuedtDetailEntity.Himoku2 = "共通仮設費率分"
                setStandarValuedtDetailEntity.Hiritsu00 = ""
                ' The common temporary share reads the same way: Kingaku00 is the sum from its
                ' ratio loop, and each section column shows that section's CostRate and Costs.
                setStandarValuedtDetailEntity.Kingaku00 = workposponeTemporaryExpense(C_STR_ZERO).Costs
                setStandarValuedtDetailEntity.Hiritsu01 = If(_workAreaCnt < C_AREA_COUNT_1 Or workposponeTemporaryExpense(C_STR_ONE).CostRate = 0, "", workposponeTemporaryExpense(C_STR_ONE).CostRate)
                setStandarValuedtDetailEntity.Kingaku01 = workposponeTemporaryExpense(C_STR_ONE).Costs
                setStandarValuedtDetailEntity.Hiritsu02 = If(_workAreaCnt < C_AREA_COUNT_2 Or workposponeTemporaryExpense(C_STR_TWO).CostRate = 0, "", workposponeTemporaryExpense(C_STR_TWO).CostRate)
                setStandarValuedtDetailEntity.Kingaku02 = workposponeTemporaryExpense(C_STR_TWO).Costs
                setStandarValuedtDetailEntity.Hiritsu03 = If(_workAreaCnt < C_AREA_COUNT_3 Or workposponeTemporaryExpense(C_STR_THREE).CostRate = 0, "", workposponeTemporaryExpense(C_STR_THREE).CostRate)
                setStandarValuedtDetailEntity.Kingaku03 = workposponeTemporaryExpense(C_STR_THREE).Costs
                setStandarValuedtDetailEntity.Hiritsu04 = If(_workAreaCnt < C_AREA_COUNT_4 Or workposponeTemporaryExpense(C_STR_FOUR).CostRate = 0, "", workposponeTemporaryExpense(C_STR_FOUR).CostRate)
                setStandarValuedtDetailEntity.Kingaku04 = workposponeTemporaryExpense(C_STR_FOUR).Costs
                setStandarValuedtDetailEntity.Hiritsu05 = If(_workAreaCnt < C_AREA_COUNT_5 Or workposponeTemporaryExpense(C_STR_FIVE).CostRate = 0, "", workposponeTemporaryExpense(C_STR_FIVE).CostRate)
                setStandarValuedtDetailEntity.Kingaku05 = workposponeTemporaryExpense(C_STR_FIVE).Costs
            Else
                setStandarValuedtDetailEntity.Himoku1 = ""
                setStandarValuedtDetailEntity.Himoku2 = "共通仮設費率分"
                setStandarValuedtDetailEntity.Hiritsu00 = ""
                setStandarValuedtDetailEntity.Kingaku00 = ""
                setStandarValuedtDetailEntity.Hiritsu01 = If(_workAreaCnt < C_AREA_COUNT_6 Or workposponeTemporaryExpense(C_STR_SIX).CostRate = 0, "", workposponeTemporaryExpense(C_STR_SIX).CostRate)
                setStandarValuedtDetailEntity.Kingaku01 = workposponeTemporaryExpense(C_STR_SIX).Costs
                setStandarValuedtDetailEntity.Hiritsu02 = If(_workAreaCnt < C_AREA_COUNT_7 Or workposponeTemporaryExpense(C_STR_SEVEN).CostRate = 0, "", workposponeTemporaryExpense(C_STR_SEVEN).CostRate)
                setStandarValuedtDetailEntity.Kingaku02 = workposponeTemporaryExpense(C_STR_SEVEN).Costs
                setStandarValuedtDetailEntity.Hiritsu03 = If(_workAreaCnt < C_AREA_COUNT_8 Or workposponeTemporaryExpense(C_STR_EIGHT).CostRate = 0, "", workposponeTemporaryExpense(C_STR_EIGHT).CostRate)
                setStandarValuedtDetailEntity.Kingaku03 = workposponeTemporaryExpense(C_STR_EIGHT).Costs
                setStandarValuedtDetailEntity.Hiritsu04 = If(_workAreaCnt < C_AREA_COUNT_9 Or workposponeTemporaryExpense(C_STR_NINE).CostRate = 0, "", workposponeTemporaryExpense(C_STR_NINE).CostRate)
                setStandarValuedtDetailEntity.Kingaku04 = workposponeTemporaryExpense(C_STR_NINE).Costs
                setStandarValuedtDetailEntity.Hiritsu05 = If(_workAreaCnt < C_AREA_COUNT_10 Or workposponeTemporaryExpense(C_STR_TEN).CostRate = 0, "", workposponeTemporaryExpense(C_STR_TEN).CostRate)
                setStandarValuedtDetailEntity.Kingaku05 = workposponeTemporaryExpense(C_STR_TEN).Costs
            End If
            ' The G9 heading amount printed earlier already includes both rate shares shown in
            ' these two rows.
            SetStandardValueDetailData(setStandarValuedtDetailEntity, dtResult, 1)

            '純工事費
            Dim workNetConstructionCosts As New Dictionary(Of String, Decimal)
            ' workNetConstructionCosts, like worknetTobberyExpenses, holds Decimal amounts that
            ' start at 0.
            rowCount = 0
            Do Until rowCount > 10
                strCount = CommonDocumentPrint.ChangeStrings(rowCount, 2)
                workNetConstructionCosts.Add(strCount, 0)
                rowCount = rowCount + 1
            Loop

            ' There is no direct-cost test here either, so every section up to _workAreaCnt gets a
            ' net cost.
            For cntWorkArea = 1 To _workAreaCnt
                ' The direct cost is turned into a string and back with Convert.ToDecimal before
                ' it is added, so the sum is a Decimal. Parsing the string follows the current
                ' culture's number format.
                Dim kariNo As String = CommonDocumentPrint.ChangeStrings(cntWorkArea, 2)
                ' Net cost is direct cost plus common temporary cost. For example, 1,000,000 +
                ' 180,000 = 1,180,000.
                workNetConstructionCosts.Item(kariNo) = Convert.ToDecimal(_workAllChoku.Item(kariNo).ToString()) + worknetTobberyExpenses.Item(kariNo)

                ' Key 00 is the sum of the section net costs, built up one section at a time.
                workNetConstructionCosts.Item("00") = workNetConstructionCosts.Item("00") + workNetConstructionCosts.Item(kariNo)
                ' Console trace of each net cost and its two parts.
                Console.WriteLine("純工事費 " & workNetConstructionCosts.Item(kariNo) & " = " & _workAllChoku.Item(kariNo).ToString() & " + " & worknetTobberyExpenses.Item(kariNo))
            Next

            '出力
            If reportCnt = 1 Then
                setStandarValuedtDetailEntity.Himoku1 = "純工事費"
                setStandarValuedtDetailEntity.Himoku2 = ""
                setStandarValuedtDetailEntity.Hiritsu00 = ""
                ' Kingaku00 is the sum of the section net costs built in the loop above.
                setStandarValuedtDetailEntity.Kingaku00 = workNetConstructionCosts.Item("00")
                setStandarValuedtDetailEntity.Hiritsu01 = ""
                setStandarValuedtDetailEntity.Kingaku01 = workNetConstructionCosts.Item("01")
                setStandarValuedtDetailEntity.Hiritsu02 = ""
                setStandarValuedtDetailEntity.Kingaku02 = workNetConstructionCosts.Item("02")
                setStandarValuedtDetailEntity.Hiritsu03 = ""
                setStandarValuedtDetailEntity.Kingaku03 = workNetConstructionCosts.Item("03")
                setStandarValuedtDetailEntity.Hiritsu04 = ""
                setStandarValuedtDetailEntity.Kingaku04 = workNetConstructionCosts.Item("04")
                setStandarValuedtDetailEntity.Hiritsu05 = ""
                setStandarValuedtDetailEntity.Kingaku05 = workNetConstructionCosts.Item("05")
            Else
                setStandarValuedtDetailEntity.Himoku1 = "純工事費"
                setStandarValuedtDetailEntity.Himoku2 = ""
                setStandarValuedtDetailEntity.Hiritsu00 = ""
                setStandarValuedtDetailEntity.Kingaku00 = ""
                setStandarValuedtDetailEntity.Hiritsu01 = ""
                setStandarValuedtDetailEntity.Kingaku01 = workNetConstructionCosts.Item("06")
                setStandarValuedtDetailEntity.Hiritsu02 = ""
                setStandarValuedtDetailEntity.Kingaku02 = workNetConstructionCosts.Item("07")
                setStandarValuedtDetailEntity.Hiritsu03 = ""
                setStandarValuedtDetailEntity.Kingaku03 = workNetConstructionCosts.Item("08")
                setStandarValuedtDetailEntity.Hiritsu04 = ""
                setStandarValuedtDetailEntity.Kingaku04 = workNetConstructionCosts.Item("09")
                setStandarValuedtDetailEntity.Hiritsu05 = ""
                setStandarValuedtDetailEntity.Kingaku05 = workNetConstructionCosts.Item("10")
            End If
            SetStandardValueDetailData(setStandarValuedtDetailEntity, dtResult, 2)

            '現場管理費計上額
            Dim workSiteManagementExpense As New Dictionary(Of String, DocumentPrintEntity)
            ' workSiteManagementExpense holds the site management target, rate base and results
            ' for each section, laid out like the common temporary dictionary.
            rowCount = 0
            Do Until rowCount > 10
                strCount = CommonDocumentPrint.ChangeStrings(rowCount, 2)
                workExpensesEntity = New DocumentPrintEntity
                workSiteManagementExpense.Add(strCount, workExpensesEntity)
                rowCount = rowCount + 1
            Loop

            ' Only sections with a direct cost get a site management target. The others keep their
            ' starting values, and the cost price loop below still adds their Costs.
            For cntWorkArea = 1 To _workAreaCnt
                Dim kariNo As String = CommonDocumentPrint.ChangeStrings(cntWorkArea, 2)
                '直接工事費が発生している工事区分であれば計算実施
                If _workAllChoku.Item(kariNo) <> 0 Then
                    'ワーク金額算出
                    Me.ReplaceToWork(cntWorkArea, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)

                    ' The site management target needs G2 from workExpenses and this section's net
                    ' cost, so the loops that fill both must have run first.
                    workSiteManagementExpense.Item(kariNo).TargetAmountForMoney = CommonDocumentPrint.Genbakanritaisyogaku(_initData.WorkKubun, workExpenses.Item(kariNo).TargetAmountForMoney, workNetConstructionCosts.Item(kariNo), _directConstructionCosts, _commonTemporaryConstruction, Nothing)
                    ' The rate base again mirrors the money target. Only the rate base is summed
                    ' into key 00.
                    workSiteManagementExpense.Item(kariNo).TargetAmountForRate = workSiteManagementExpense.Item(kariNo).TargetAmountForMoney
                    ' As with the other rates, the base in 00 must be complete before the ratio
                    ' loop below runs.
                    workSiteManagementExpense.Item("00").TargetAmountForRate += workSiteManagementExpense.Item(kariNo).TargetAmountForRate
                End If
            Next

            ' Two passes for the same reason as above: each ratio needs the full 00 base.
            For cntWorkArea = 1 To _workAreaCnt
                ' Unlike the common temporary ratio pass, this one calls no ReplaceToWork.
                ' CalcExpenseRatio gets only the section's basic data, the entity and the 00 base.
                Dim kariNo As String = CommonDocumentPrint.ChangeStrings(cntWorkArea, 2)
                '直接工事費が発生している工事区分であれば計算実施
                If _workAllChoku.Item(kariNo) <> 0 Then
                    '経費率計算
                    CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic.Item(kariNo), workSiteManagementExpense(kariNo), "2", workSiteManagementExpense.Item("00").TargetAmountForRate, 0)

                    ' Key 00 Costs is the sum of the section site management costs. That sum
                    ' prints as the 現場管理費 job total.
                    workSiteManagementExpense("00").Costs = workSiteManagementExpense("00").Costs + workSiteManagementExpense.Item(kariNo).Costs
                End If
            Next

            '出力
            If reportCnt = 1 Then
                ' The site management row prints the summed Costs in 00 and, for each section, its
                ' RateAssignment and Costs.
                setStandarValuedtDetailEntity.Himoku1 = "現場管理費"
                setStandarValuedtDetailEntity.Himoku2 = ""
                setStandarValuedtDetailEntity.Hiritsu00 = ""
                setStandarValuedtDetailEntity.Kingaku00 = workSiteManagementExpense("00").Costs
                ' Site management shows RateAssignment, not the CostRate used in the rate-share
                ' rows. It compares _workAreaCnt with plain 1 to 10 rather than the C_AREA_COUNT
                ' constants.
                setStandarValuedtDetailEntity.Hiritsu01 = If(_workAreaCnt < 1 Or workSiteManagementExpense("01").RateAssignment = 0, "", workSiteManagementExpense("01").RateAssignment)
                setStandarValuedtDetailEntity.Kingaku01 = workSiteManagementExpense("01").Costs
                setStandarValuedtDetailEntity.Hiritsu02 = If(_workAreaCnt < 2 Or workSiteManagementExpense("02").RateAssignment = 0, "", workSiteManagementExpense("02").RateAssignment)
                setStandarValuedtDetailEntity.Kingaku02 = workSiteManagementExpense("02").Costs
                setStandarValuedtDetailEntity.Hiritsu03 = If(_workAreaCnt < 3 Or workSiteManagementExpense("03").RateAssignment = 0, "", workSiteManagementExpense("03").RateAssignment)
                setStandarValuedtDetailEntity.Kingaku03 = workSiteManagementExpense("03").Costs
                setStandarValuedtDetailEntity.Hiritsu04 = If(_workAreaCnt < 4 Or workSiteManagementExpense("04").RateAssignment = 0, "", workSiteManagementExpense("04").RateAssignment)
                setStandarValuedtDetailEntity.Kingaku04 = workSiteManagementExpense("04").Costs
                setStandarValuedtDetailEntity.Hiritsu05 = If(_workAreaCnt < 5 Or workSiteManagementExpense("05").RateAssignment = 0, "", workSiteManagementExpense("05").RateAssignment)
                setStandarValuedtDetailEntity.Kingaku05 = workSiteManagementExpense("05").Costs
            Else
                setStandarValuedtDetailEntity.Himoku1 = "現場管理費"
                setStandarValuedtDetailEntity.Himoku2 = ""
                setStandarValuedtDetailEntity.Hiritsu00 = ""
                setStandarValuedtDetailEntity.Kingaku00 = ""
                setStandarValuedtDetailEntity.Hiritsu01 = If(_workAreaCnt < 6 Or workSiteManagementExpense("06").RateAssignment = 0, "", workSiteManagementExpense("06").RateAssignment)
                setStandarValuedtDetailEntity.Kingaku01 = workSiteManagementExpense("06").Costs
                setStandarValuedtDetailEntity.Hiritsu02 = If(_workAreaCnt < 7 Or workSiteManagementExpense("07").RateAssignment = 0, "", workSiteManagementExpense("07").RateAssignment)
                setStandarValuedtDetailEntity.Kingaku02 = workSiteManagementExpense("07").Costs
                setStandarValuedtDetailEntity.Hiritsu03 = If(_workAreaCnt < 8 Or workSiteManagementExpense("08").RateAssignment = 0, "", workSiteManagementExpense("08").RateAssignment)
                setStandarValuedtDetailEntity.Kingaku03 = workSiteManagementExpense("08").Costs
                setStandarValuedtDetailEntity.Hiritsu04 = If(_workAreaCnt < 9 Or workSiteManagementExpense("09").RateAssignment = 0, "", workSiteManagementExpense("09").RateAssignment)
                setStandarValuedtDetailEntity.Kingaku04 = workSiteManagementExpense("09").Costs
                setStandarValuedtDetailEntity.Hiritsu05 = If(_workAreaCnt < 10 Or workSiteManagementExpense("10").RateAssignment = 0, "", workSiteManagementExpense("10").RateAssignment)
                setStandarValuedtDetailEntity.Kingaku05 = workSiteManagementExpense("10").Costs
            End If
            SetStandardValueDetailData(setStandarValuedtDetailEntity, dtResult, 3)

            '工事原価
            Dim workConstructionCost As New Dictionary(Of String, Decimal)
            rowCount = 0
            Do Until rowCount > 10
                strCount = CommonDocumentPrint.ChangeStrings(rowCount, 2)
                workConstructionCost.Add(strCount, 0)
                rowCount = rowCount + 1
            Loop

            ' There is no direct-cost test here. Every section up to _workAreaCnt gets a cost
            ' price, built from its net cost and whatever Costs its site management entity holds.
            For cntWorkArea = 1 To _workAreaCnt
                Dim kariNo As String = CommonDocumentPrint.ChangeStrings(cntWorkArea, 2)
                ' Cost price is net cost plus site management. For example, 1,180,000 + 220,000 =
                ' 1,400,000.
                workConstructionCost.Item(kariNo) = workNetConstructionCosts.Item(kariNo) + workSiteManagementExpense.Item(kariNo).Costs

                ' Key 00 accumulates the section cost prices. It is read later as the job-wide
                ' cost price when OrderOrgan does not start with 1.
                workConstructionCost.Item("00") = workConstructionCost.Item("00") + workConstructionCost.Item(kariNo)
                ' Console trace of each cost price and its two parts.
                Console.WriteLine("工事原価 " & workConstructionCost.Item(kariNo) & " = " & workNetConstructionCosts.Item(kariNo) & " + " & workSiteManagementExpense.Item(kariNo).Costs)
            Next

            '出力
            If reportCnt = 1 Then
                ' The cost price row is added on both pages. Its 00 amount is the sum built in the
                ' loop above.
                setStandarValuedtDetailEntity.Himoku1 = "工事原価"
                setStandarValuedtDetailEntity.Himoku2 = ""
                setStandarValuedtDetailEntity.Hiritsu00 = ""
                setStandarValuedtDetailEntity.Kingaku00 = workConstructionCost.Item("00")
                setStandarValuedtDetailEntity.Hiritsu01 = ""
                setStandarValuedtDetailEntity.Kingaku01 = workConstructionCost.Item("01")
                setStandarValuedtDetailEntity.Hiritsu02 = ""
                setStandarValuedtDetailEntity.Kingaku02 = workConstructionCost.Item("02")
                setStandarValuedtDetailEntity.Hiritsu03 = ""
                setStandarValuedtDetailEntity.Kingaku03 = workConstructionCost.Item("03")
                setStandarValuedtDetailEntity.Hiritsu04 = ""
                setStandarValuedtDetailEntity.Kingaku04 = workConstructionCost.Item("04")
                setStandarValuedtDetailEntity.Hiritsu05 = ""
                setStandarValuedtDetailEntity.Kingaku05 = workConstructionCost.Item("05")
            Else
                setStandarValuedtDetailEntity.Himoku1 = "工事原価"
                setStandarValuedtDetailEntity.Himoku2 = ""
                setStandarValuedtDetailEntity.Hiritsu00 = ""
                setStandarValuedtDetailEntity.Kingaku00 = ""
                setStandarValuedtDetailEntity.Hiritsu01 = ""
                setStandarValuedtDetailEntity.Kingaku01 = workConstructionCost.Item("06")
                setStandarValuedtDetailEntity.Hiritsu02 = ""
                setStandarValuedtDetailEntity.Kingaku02 = workConstructionCost.Item("07")
                setStandarValuedtDetailEntity.Hiritsu03 = ""
                setStandarValuedtDetailEntity.Kingaku03 = workConstructionCost.Item("08")
                setStandarValuedtDetailEntity.Hiritsu04 = ""
                setStandarValuedtDetailEntity.Kingaku04 = workConstructionCost.Item("09")
                setStandarValuedtDetailEntity.Hiritsu05 = ""
                setStandarValuedtDetailEntity.Kingaku05 = workConstructionCost.Item("10")
            End If
            SetStandardValueDetailData(setStandarValuedtDetailEntity, dtResult, 4)

            '一般管理費計上額
            '現場管理費までは前払い計上部の膨らみ等の関係上同一工事で一度にやるしかないがここは分けてよい(50kb軽減)_20130222
            Dim workExpenseOfSce = New Dictionary(Of String, DocumentPrintEntity)
            ' This holds the sum of every section's general administration target. It is the
            ' denominator used below to share the job-wide amounts out to the sections.
            Dim calcResultFromAverage2 As Decimal = 0D
            ' workExpenseOfSce holds the general administration entity for each section, plus the
            ' job-wide entity under key 00.
            rowCount = 0
            Do Until rowCount > 10
                strCount = CommonDocumentPrint.ChangeStrings(rowCount, 2)
                workExpensesEntity = New DocumentPrintEntity
                workExpenseOfSce.Add(strCount, workExpensesEntity)
                rowCount = rowCount + 1
            Loop

            ' This reads the first character of OrderOrgan for section 00; an empty OrderOrgan
            ' makes Substring throw. The same first-character-is-1 test picks the branch again for
            ' the calculation and for the general administration, contract guarantee, lump-sum and
            ' tax rows. Keep these tests in step.
            If _workExpensesBasic(C_STR_ZERO).OrderOrgan.Substring(0, 1) = 1 Then
                ' There is no direct-cost test here, so every section up to _workAreaCnt adds its
                ' target to calcResultFromAverage2.
                For cntWorkArea = 1 To _workAreaCnt
                    ' Only orders whose OrderOrgan starts with 1 reach this loop. For other orders
                    ' every target stays at its starting value and calcResultFromAverage2 stays 0.
                    Dim kariNo As String = CommonDocumentPrint.ChangeStrings(cntWorkArea, 2)
                    'ワーク金額算出
                    Me.ReplaceToWork(cntWorkArea, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)
                    ' Each section's target is worked out from its cost price and its G2 target
                    ' from workExpenses, after ReplaceToWork has been called for that section.
                    workExpenseOfSce(kariNo).TargetAmountForMoney = CommonDocumentPrint.CalcGeneralManagementCostAmount(workConstructionCost.Item(kariNo), _directConstructionCosts, _commonTemporaryConstruction, workExpenses(kariNo).TargetAmountForMoney)

                    ' Sections with no direct cost still add their target here. They get no share
                    ' in the shared-out loop below.
                    calcResultFromAverage2 += workExpenseOfSce(kariNo).TargetAmountForMoney
                Next
            End If

            ' Eleven entries each for the rate text, the guarantee rate, the guarantee amount, the
            ' general administration total, and the amount used for the contract price. Sections
            ' not computed below keep "" or 0.
            Dim wariaiForIPan As New Dictionary(Of String, String)

            Dim keiyakuHoshoWariaiTax As New Dictionary(Of String, Decimal)
            Dim keiyakuHoshoKingaku As New Dictionary(Of String, Decimal)
            Dim ipankanrihiTotalKingaku As New Dictionary(Of String, Decimal)
            Dim cosutomaezaraikeijogakux As New Dictionary(Of String, Decimal)
            rowCount = 0
            Do Until rowCount > 10
                strCount = CommonDocumentPrint.ChangeStrings(rowCount, 2)
                ' wariaiForIPan starts as "" for every key. Only key 00 is ever printed, as the
                ' contract guarantee label.
                wariaiForIPan.Add(strCount, "")
                keiyakuHoshoWariaiTax.Add(strCount, 0)
                keiyakuHoshoKingaku.Add(strCount, 0)
                ipankanrihiTotalKingaku.Add(strCount, 0)
                cosutomaezaraikeijogakux.Add(strCount, 0)
                rowCount = rowCount + 1
            Loop

            ' This block fills the general administration and guarantee dictionaries. Orders whose
            ' OrderOrgan starts with 1 get per-section figures. Other orders go to the ElseIf
            ' below and get a job-wide 00 figure only.
            If _workExpensesBasic(C_STR_ZERO).OrderOrgan.Substring(0, 1) = 1 Then
                ' total, totalKingaku and totalIpantodokedetotal accumulate the section guarantee
                ' amounts, general administration totals and contract price amounts. After the
                ' loops they replace the 00 entries.
                Dim total As Decimal
                Dim totalKingaku As Decimal
                Dim totalIpantodokedetotal As Decimal
                ' This branch also requires WorkKubun 1. Other WorkKubun values under the same
                ' first character go to the Else branch, where the job-wide result is shared out
                ' by target.
                If _workExpensesBasic(C_STR_ZERO).OrderOrgan.Substring(0, 1) = 1 And _workExpensesBasic(C_STR_ZERO).WorkKubun = 1 Then
                    '全量が公共工事の場合
                    GetTotalIpankanrihi1(workExpenseOfSce, keiyakuHoshoKingaku, keiyakuHoshoWariaiTax, wariaiForIPan)
                    '→Ａ / （Ａ＋Ｂ＋Ｃ）
                    total = 0D
                    totalKingaku = 0D
                    totalIpantodokedetotal = 0D
                    ' When the 00 direct cost is zero, no section is computed and all three 00
                    ' totals end up 0.
                    If Not _workAllChoku.Item(C_STR_ZERO) = 0 Then  '追加 時系列対応
                        ' Neither workExpenseOfSce Costs nor keiyakuHoshoKingaku for a section is
                        ' assigned in this branch before IPankanrihikeisan reads it. Both
                        ' therefore hold what GetTotalIpankanrihi1 left in the dictionaries it was
                        ' given.
                        For cntWorkArea = 1 To _workAreaCnt
                            Dim kariNo As String = CommonDocumentPrint.ChangeStrings(cntWorkArea, 2)
                            ' A section with no direct cost is not calculated, but it still goes
                            ' through the sums below.
                            If Not _workAllChoku.Item(kariNo) = 0 Then
                                ' This section's lump-sum amount for code 54 goes into the
                                ' calculation.
                                CommonDocumentPrint.IPankanrihikeisan(_workExpensesBasic(kariNo), workConstructionCost(kariNo), workExpenseOfSce(kariNo).Costs, keiyakuHoshoKingaku(kariNo), ipankanrihiTotalKingaku(kariNo), cosutomaezaraikeijogakux(kariNo), 0D, _dispExpensesCommon(kariNo, "54"))
                            End If
                            ' The sums run for every section, so a skipped section adds the zeros
                            ' it was created with. Once the loop ends, the 00 entries are replaced
                            ' by these sums.
                            total += keiyakuHoshoKingaku(kariNo)
                            totalKingaku += ipankanrihiTotalKingaku(kariNo)
                            totalIpantodokedetotal += cosutomaezaraikeijogakux(kariNo)
                        Next
                    End If
                    keiyakuHoshoKingaku(C_STR_ZERO) = total
                    ipankanrihiTotalKingaku(C_STR_ZERO) = totalKingaku
                    cosutomaezaraikeijogakux(C_STR_ZERO) = totalIpantodokedetotal
                Else
                    ' ReplaceToWork is called with 0 instead of a section number, before the
                    ' job-wide calculation on the 00 entries.
                    Me.ReplaceToWork(0, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)
                    ' The loop below reads keiyakuHoshoKingaku 00 as the job-wide guarantee and
                    ' workExpenseOfSce 00 Costs as the job-wide general administration cost.
                    ' Neither is assigned in this method before then, so both come from this call.
                    GetTotalIpankanrihi(workExpenseOfSce(C_STR_ZERO), keiyakuHoshoKingaku(C_STR_ZERO), keiyakuHoshoWariaiTax(C_STR_ZERO), wariaiForIPan(C_STR_ZERO))
                    total = 0D
                    totalKingaku = 0D
                    totalIpantodokedetotal = 0D
                    If Not _workAllChoku.Item(C_STR_ZERO) = 0 Then  '追加 時系列対応
                        For cntWorkArea = 1 To _workAreaCnt
                            Dim kariNo As String = CommonDocumentPrint.ChangeStrings(cntWorkArea, 2)
                            ' Only sections with a direct cost get a share of the 00 Costs and
                            ' guarantee produced by GetTotalIpankanrihi.
                            If Not _workAllChoku.Item(kariNo) = 0 Then
                                ' Shares the job-wide general administration cost out to this
                                ' section by its share of the summed targets. For example, 300,000
                                ' × 2,000,000 / 5,000,000 = 120,000. Int rounds down, so the
                                ' section shares can add up to less than the original 00 amount.
                                ' If calcResultFromAverage2 is zero, the Decimal division throws;
                                ' the Catch then logs and rethrows.
                                workExpenseOfSce(kariNo).Costs = Int(workExpenseOfSce(C_STR_ZERO).Costs * workExpenseOfSce(kariNo).TargetAmountForMoney / calcResultFromAverage2)
                                ' Reads the job-wide guarantee amount from key 00 before that
                                ' entry is replaced by the section sum after the loop. If the
                                ' overwrite moved into the loop, every later section would be
                                ' shared from a different base.
                                keiyakuHoshoKingaku(kariNo) = Int(keiyakuHoshoKingaku(C_STR_ZERO) * workExpenseOfSce(kariNo).TargetAmountForMoney / calcResultFromAverage2)

                                ' ipankanrihiTotalKingaku and cosutomaezaraikeijogakux for the
                                ' section are not assigned anywhere else in this method. The
                                ' values summed next, and printed later, are what this call leaves
                                ' there after being given the section's shared Costs and shared
                                ' guarantee.
                                CommonDocumentPrint.IPankanrihikeisan(_workExpensesBasic(kariNo), workConstructionCost(kariNo), workExpenseOfSce(kariNo).Costs, keiyakuHoshoKingaku(kariNo), ipankanrihiTotalKingaku(kariNo), cosutomaezaraikeijogakux(kariNo), 0D, _dispExpensesCommon(kariNo, "54"))
                            End If
                            total += keiyakuHoshoKingaku(kariNo)
                            totalKingaku += ipankanrihiTotalKingaku(kariNo)
                            totalIpantodokedetotal += cosutomaezaraikeijogakux(kariNo)
                        Next
                    End If
                    ' From here on the 00 amounts are the sums of the rounded section shares, not
                    ' the job-wide figures they were shared from. The rows printed below use these
                    ' sums.
                    keiyakuHoshoKingaku(C_STR_ZERO) = total
                    ipankanrihiTotalKingaku(C_STR_ZERO) = totalKingaku
                    cosutomaezaraikeijogakux(C_STR_ZERO) = totalIpantodokedetotal
                End If
            ElseIf _workAllChoku.Item(C_STR_ZERO) > 0 Then  '追加 時系列対応
                ' When OrderOrgan does not start with 1, only key 00 is calculated, and only when
                ' the 00 direct cost is above zero. With a zero or negative direct cost, every
                ' general administration and guarantee value keeps its starting "" or 0.
                Me.ReplaceToWork(0, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)
                GetTotalIpankanrihi(workExpenseOfSce(C_STR_ZERO), keiyakuHoshoKingaku(C_STR_ZERO), keiyakuHoshoWariaiTax(C_STR_ZERO), wariaiForIPan(C_STR_ZERO))
                ' This call uses the 00 entries throughout: the job-wide cost price from
                ' workConstructionCost 00 and the code 54 amount for key 00.
                CommonDocumentPrint.IPankanrihikeisan(_workExpensesBasic(C_STR_ZERO), workConstructionCost(C_STR_ZERO), workExpenseOfSce(C_STR_ZERO).Costs, keiyakuHoshoKingaku(C_STR_ZERO), ipankanrihiTotalKingaku(C_STR_ZERO), cosutomaezaraikeijogakux(C_STR_ZERO), 0D, _dispExpensesCommon(C_STR_ZERO, "54"))
            End If

            ' The rows under this test print section rates and amounts for orders whose OrderOrgan
            ' starts with 1. Other orders get a job-wide rate and "0" in each section column.
            If _workExpensesBasic(C_STR_ZERO).OrderOrgan.Substring(0, 1) = 1 _
               OrElse (_workExpensesBasic(C_STR_ZERO).OrderOrgan.Substring(0, 1) = 1 And _workExpensesBasic(C_STR_ZERO).WorkKubun = 3) Then

                '出力
                If reportCnt = 1 Then
                    setStandarValuedtDetailEntity.Himoku1 = "一般管理費"
                    ' For example, a BeforPayRate of 40 prints as 前払金率40%.
                    setStandarValuedtDetailEntity.Himoku2 = "前払金率" & _workExpensesBasic(C_STR_ZERO).BeforPayRate & "%"
                    setStandarValuedtDetailEntity.Hiritsu00 = ""
                    ' Kingaku00 is ipankanrihiTotalKingaku 00, which at this point is the sum of
                    ' the section totals.
                    setStandarValuedtDetailEntity.Kingaku00 = ipankanrihiTotalKingaku(C_STR_ZERO)
                    setStandarValuedtDetailEntity.Hiritsu01 = If(_workAreaCnt < C_AREA_COUNT_1 Or workExpenseOfSce(C_STR_ONE).CostRate = 0, "", workExpenseOfSce(C_STR_ONE).CostRate)
                    ' The amount printed is the section's total from IPankanrihikeisan, while the
                    ' rate beside it is the section entity's CostRate.
                    setStandarValuedtDetailEntity.Kingaku01 = ipankanrihiTotalKingaku(C_STR_ONE)
                    setStandarValuedtDetailEntity.Hiritsu02 = If(_workAreaCnt < C_AREA_COUNT_2 Or workExpenseOfSce(C_STR_TWO).CostRate = 0, "", workExpenseOfSce(C_STR_TWO).CostRate)
                    setStandarValuedtDetailEntity.Kingaku02 = ipankanrihiTotalKingaku(C_STR_TWO)
                    setStandarValuedtDetailEntity.Hiritsu03 = If(_workAreaCnt < C_AREA_COUNT_3 Or workExpenseOfSce(C_STR_THREE).CostRate = 0, "", workExpenseOfSce(C_STR_THREE).CostRate)
                    setStandarValuedtDetailEntity.Kingaku03 = ipankanrihiTotalKingaku(C_STR_THREE)
                    setStandarValuedtDetailEntity.Hiritsu04 = If(_workAreaCnt < C_AREA_COUNT_4 Or workExpenseOfSce(C_STR_FOUR).CostRate = 0, "", workExpenseOfSce(C_STR_FOUR).CostRate)
                    setStandarValuedtDetailEntity.Kingaku04 = ipankanrihiTotalKingaku(C_STR_FOUR)
                    setStandarValuedtDetailEntity.Hiritsu05 = If(_workAreaCnt < C_AREA_COUNT_5 Or workExpenseOfSce(C_STR_FIVE).CostRate = 0, "", workExpenseOfSce(C_STR_FIVE).CostRate)
                    setStandarValuedtDetailEntity.Kingaku05 = ipankanrihiTotalKingaku(C_STR_FIVE)
                Else
                    setStandarValuedtDetailEntity.Himoku1 = "一般管理費"
                    setStandarValuedtDetailEntity.Himoku2 = "前払金率" & _workExpensesBasic(C_STR_ZERO).BeforPayRate & "%"
                    setStandarValuedtDetailEntity.Hiritsu00 = ""
                    setStandarValuedtDetailEntity.Kingaku00 = ""
                    setStandarValuedtDetailEntity.Hiritsu01 = If(_workAreaCnt < C_AREA_COUNT_6 Or workExpenseOfSce(C_STR_SIX).CostRate = 0, "", workExpenseOfSce(C_STR_SIX).CostRate)
                    setStandarValuedtDetailEntity.Kingaku01 = ipankanrihiTotalKingaku(C_STR_SIX)
                    setStandarValuedtDetailEntity.Hiritsu02 = If(_workAreaCnt < C_AREA_COUNT_7 Or workExpenseOfSce(C_STR_SEVEN).CostRate = 0, "", workExpenseOfSce(C_STR_SEVEN).CostRate)
                    setStandarValuedtDetailEntity.Kingaku02 = ipankanrihiTotalKingaku(C_STR_SEVEN)
                    setStandarValuedtDetailEntity.Hiritsu03 = If(_workAreaCnt < C_AREA_COUNT_8 Or workExpenseOfSce(C_STR_EIGHT).CostRate = 0, "", workExpenseOfSce(C_STR_EIGHT).CostRate)
                    setStandarValuedtDetailEntity.Kingaku03 = ipankanrihiTotalKingaku(C_STR_EIGHT)
                    setStandarValuedtDetailEntity.Hiritsu04 = If(_workAreaCnt < C_AREA_COUNT_9 Or workExpenseOfSce(C_STR_NINE).CostRate = 0, "", workExpenseOfSce(C_STR_NINE).CostRate)
                    setStandarValuedtDetailEntity.Kingaku04 = ipankanrihiTotalKingaku(C_STR_NINE)
                    setStandarValuedtDetailEntity.Hiritsu05 = If(_workAreaCnt < C_AREA_COUNT_10 Or workExpenseOfSce(C_STR_TEN).CostRate = 0, "", workExpenseOfSce(C_STR_TEN).CostRate)
                    setStandarValuedtDetailEntity.Kingaku05 = ipankanrihiTotalKingaku(C_STR_TEN)
                End If
            Else
                ' For orders whose OrderOrgan does not start with 1, only the 00 rate and amount
                ' carry calculated figures.
                If reportCnt = 1 Then
                    setStandarValuedtDetailEntity.Himoku1 = "一般管理費"
                    setStandarValuedtDetailEntity.Himoku2 = "前払金率" & _workExpensesBasic(C_STR_ZERO).BeforPayRate & "%"
                    ' The 00 rate is shown only when it is strictly between 0 and 1000; otherwise
                    ' the cell is blank.
                    If workExpenseOfSce(C_STR_ZERO).RateAssignment > 0 AndAlso workExpenseOfSce(C_STR_ZERO).RateAssignment < 1000 Then
                        ' For example, a RateAssignment of 12.5 prints as it is, while 0 or 1000
                        ' leaves the cell blank.
                        setStandarValuedtDetailEntity.Hiritsu00 = workExpenseOfSce(C_STR_ZERO).RateAssignment
                    Else
                        setStandarValuedtDetailEntity.Hiritsu00 = ""
                        '計算不能状態時0表示で係数を表示できるように修正_20130307
                    End If
                    ' Kingaku00 comes from the single IPankanrihikeisan call on the 00 entries. It
                    ' stays 0 when that call was skipped because the 00 direct cost was not above
                    ' zero.
                    setStandarValuedtDetailEntity.Kingaku00 = ipankanrihiTotalKingaku(C_STR_ZERO)
                    setStandarValuedtDetailEntity.Hiritsu01 = ""
                    ' Section cells print "0" rather than blank, because these orders have no
                    ' per-section figures.
                    setStandarValuedtDetailEntity.Kingaku01 = "0"
                    setStandarValuedtDetailEntity.Hiritsu02 = ""
                    setStandarValuedtDetailEntity.Kingaku02 = "0"
                    setStandarValuedtDetailEntity.Hiritsu03 = ""
                    setStandarValuedtDetailEntity.Kingaku03 = "0"
                    setStandarValuedtDetailEntity.Hiritsu04 = ""
                    setStandarValuedtDetailEntity.Kingaku04 = "0"
                    setStandarValuedtDetailEntity.Hiritsu05 = ""
                    setStandarValuedtDetailEntity.Kingaku05 = "0"
                Else
                    setStandarValuedtDetailEntity.Himoku1 = "一般管理費"
                    setStandarValuedtDetailEntity.Himoku2 = "前払金率" & _workExpensesBasic(C_STR_ZERO).BeforPayRate & "%"
                    setStandarValuedtDetailEntity.Hiritsu00 = ""
                    setStandarValuedtDetailEntity.Kingaku00 = ""
                    setStandarValuedtDetailEntity.Hiritsu01 = ""
                    setStandarValuedtDetailEntity.Kingaku01 = "0"
                    setStandarValuedtDetailEntity.Hiritsu02 = ""
                    setStandarValuedtDetailEntity.Kingaku02 = "0"
                    setStandarValuedtDetailEntity.Hiritsu03 = ""
                    setStandarValuedtDetailEntity.Kingaku03 = "0"
                    setStandarValuedtDetailEntity.Hiritsu04 = ""
                    setStandarValuedtDetailEntity.Kingaku04 = "0"
                    setStandarValuedtDetailEntity.Hiritsu05 = ""
                    setStandarValuedtDetailEntity.Kingaku05 = "0"
                End If
            End If
            SetStandardValueDetailData(setStandarValuedtDetailEntity, dtResult, 5)

            '契約保証費
            If _workExpensesBasic(C_STR_ZERO).OrderOrgan.Substring(0, 1) = 1 Then
                ' The guarantee row shows per-section rates and amounts here. Himoku2 holds the
                ' job-wide label from wariaiForIPan 00 on both pages.
                If reportCnt = 1 Then
                    setStandarValuedtDetailEntity.Himoku1 = "契約保証費"
                    ' The label text comes from wariaiForIPan 00. It stays "" when neither
                    ' GetTotalIpankanrihi call is made.
                    setStandarValuedtDetailEntity.Himoku2 = wariaiForIPan(C_STR_ZERO)
                    setStandarValuedtDetailEntity.Hiritsu00 = ""
                    ' In both sub-branches above, this is the sum of the section guarantee
                    ' amounts, not the job-wide figure the shares were taken from.
                    setStandarValuedtDetailEntity.Kingaku00 = keiyakuHoshoKingaku(C_STR_ZERO)
                    ' Only GetTotalIpankanrihi1 receives the whole keiyakuHoshoWariaiTax
                    ' dictionary. In the shared-out branch, the section entries are never passed
                    ' anywhere, so they stay 0 and these rate cells print blank.
                    setStandarValuedtDetailEntity.Hiritsu01 = If(_workAreaCnt < 1 Or keiyakuHoshoWariaiTax(C_STR_ONE) = 0, "", keiyakuHoshoWariaiTax(C_STR_ONE))
                    setStandarValuedtDetailEntity.Kingaku01 = keiyakuHoshoKingaku(C_STR_ONE)
                    setStandarValuedtDetailEntity.Hiritsu02 = If(_workAreaCnt < 2 Or keiyakuHoshoWariaiTax(C_STR_TWO) = 0, "", keiyakuHoshoWariaiTax(C_STR_TWO))
                    setStandarValuedtDetailEntity.Kingaku02 = keiyakuHoshoKingaku(C_STR_TWO)
                    setStandarValuedtDetailEntity.Hiritsu03 = If(_workAreaCnt < 3 Or keiyakuHoshoWariaiTax(C_STR_THREE) = 0, "", keiyakuHoshoWariaiTax(C_STR_THREE))
                    setStandarValuedtDetailEntity.Kingaku03 = keiyakuHoshoKingaku(C_STR_THREE)
                    setStandarValuedtDetailEntity.Hiritsu04 = If(_workAreaCnt < 4 Or keiyakuHoshoWariaiTax(C_STR_FOUR) = 0, "", keiyakuHoshoWariaiTax(C_STR_FOUR))
                    setStandarValuedtDetailEntity.Kingaku04 = keiyakuHoshoKingaku(C_STR_FOUR)
                    setStandarValuedtDetailEntity.Hiritsu05 = If(_workAreaCnt < 5 Or keiyakuHoshoWariaiTax(C_STR_FIVE) = 0, "", keiyakuHoshoWariaiTax(C_STR_FIVE))
                    setStandarValuedtDetailEntity.Kingaku05 = keiyakuHoshoKingaku(C_STR_FIVE)
                Else
                    setStandarValuedtDetailEntity.Himoku1 = "契約保証費"
                    setStandarValuedtDetailEntity.Himoku2 = wariaiForIPan(C_STR_ZERO)
                    setStandarValuedtDetailEntity.Hiritsu00 = ""
                    setStandarValuedtDetailEntity.Kingaku00 = ""
                    setStandarValuedtDetailEntity.Hiritsu01 = If(_workAreaCnt < 6 Or keiyakuHoshoWariaiTax(C_STR_SIX) = 0, "", keiyakuHoshoWariaiTax(C_STR_SIX))
                    setStandarValuedtDetailEntity.Kingaku01 = keiyakuHoshoKingaku(C_STR_SIX)
                    setStandarValuedtDetailEntity.Hiritsu02 = If(_workAreaCnt < 7 Or keiyakuHoshoWariaiTax(C_STR_SEVEN) = 0, "", keiyakuHoshoWariaiTax(C_STR_SEVEN))
                    setStandarValuedtDetailEntity.Kingaku02 = keiyakuHoshoKingaku(C_STR_SEVEN)
                    setStandarValuedtDetailEntity.Hiritsu03 = If(_workAreaCnt < 8 Or keiyakuHoshoWariaiTax(C_STR_EIGHT) = 0, "", keiyakuHoshoWariaiTax(C_STR_EIGHT))
                    setStandarValuedtDetailEntity.Kingaku03 = keiyakuHoshoKingaku(C_STR_EIGHT)
                    setStandarValuedtDetailEntity.Hiritsu04 = If(_workAreaCnt < 9 Or keiyakuHoshoWariaiTax(C_STR_NINE) = 0, "", keiyakuHoshoWariaiTax(C_STR_NINE))
                    setStandarValuedtDetailEntity.Kingaku04 = keiyakuHoshoKingaku(C_STR_NINE)
                    setStandarValuedtDetailEntity.Hiritsu05 = If(_workAreaCnt < 10 Or keiyakuHoshoWariaiTax(C_STR_TEN) = 0, "", keiyakuHoshoWariaiTax(C_STR_TEN))
                    setStandarValuedtDetailEntity.Kingaku05 = keiyakuHoshoKingaku(C_STR_TEN)
                End If
            Else
                If reportCnt = 1 Then
                    setStandarValuedtDetailEntity.Himoku1 = "契約保証費"
                    setStandarValuedtDetailEntity.Himoku2 = wariaiForIPan(C_STR_ZERO)
                    ' For these orders the guarantee rate is printed in the 00 column, where the
                    ' branch above prints it per section.
                    setStandarValuedtDetailEntity.Hiritsu00 = keiyakuHoshoWariaiTax(C_STR_ZERO)
                    ' Kingaku00 is the guarantee left by GetTotalIpankanrihi on the 00 entries, or
                    ' 0 when the 00 direct cost was not above zero.
                    setStandarValuedtDetailEntity.Kingaku00 = keiyakuHoshoKingaku(C_STR_ZERO)
                    setStandarValuedtDetailEntity.Hiritsu01 = ""
                    setStandarValuedtDetailEntity.Kingaku01 = "0"
                    setStandarValuedtDetailEntity.Hiritsu02 = ""
                    setStandarValuedtDetailEntity.Kingaku02 = "0"
                    setStandarValuedtDetailEntity.Hiritsu03 = ""
                    setStandarValuedtDetailEntity.Kingaku03 = "0"
                    setStandarValuedtDetailEntity.Hiritsu04 = ""
                    setStandarValuedtDetailEntity.Kingaku04 = "0"
                    setStandarValuedtDetailEntity.Hiritsu05 = ""
                    setStandarValuedtDetailEntity.Kingaku05 = "0"
                Else
                    setStandarValuedtDetailEntity.Himoku1 = "契約保証費"
                    setStandarValuedtDetailEntity.Himoku2 = wariaiForIPan(C_STR_ZERO)
                    setStandarValuedtDetailEntity.Hiritsu00 = ""
                    setStandarValuedtDetailEntity.Kingaku00 = ""
                    setStandarValuedtDetailEntity.Hiritsu01 = ""
                    setStandarValuedtDetailEntity.Kingaku01 = "0"
                    setStandarValuedtDetailEntity.Hiritsu02 = ""
                    setStandarValuedtDetailEntity.Kingaku02 = "0"
                    setStandarValuedtDetailEntity.Hiritsu03 = ""
                    setStandarValuedtDetailEntity.Kingaku03 = "0"
                    setStandarValuedtDetailEntity.Hiritsu04 = ""
                    setStandarValuedtDetailEntity.Kingaku04 = "0"
                    setStandarValuedtDetailEntity.Hiritsu05 = ""
                    setStandarValuedtDetailEntity.Kingaku05 = "0"
                End If
            End If
            SetStandardValueDetailData(setStandarValuedtDetailEntity, dtResult, 16)

            '一括計上価格
            If _dispExpensesCommon.Item("00", "54") <> 0 Then
                '公共工事
                If _workExpensesBasic(C_STR_ZERO).OrderOrgan.Substring(0, 1) = 1 Then
                    ' A lump-sum row exists only when the code 54 job total is non-zero. Here it
                    ' is added on both pages, with each section's code 54 amount.
                    If reportCnt = 1 Then
                        If _workExpensesBasic(C_STR_ZERO).OrderOrgan.ToString.Substring(0, 1) = 0 Then
                            setStandarValuedtDetailEntity.Himoku1 = "業務委託料"
                        Else
                            setStandarValuedtDetailEntity.Himoku1 = "一括計上価格"
                        End If
                        setStandarValuedtDetailEntity.Himoku2 = ""
                        setStandarValuedtDetailEntity.Hiritsu00 = ""
                        ' This is the same value tested above, so the row never shows a zero job
                        ' total.
                        setStandarValuedtDetailEntity.Kingaku00 = _dispExpensesCommon.Item("00", "54")
                        setStandarValuedtDetailEntity.Hiritsu01 = ""
                        setStandarValuedtDetailEntity.Kingaku01 = _dispExpensesCommon.Item("01", "54")
                        setStandarValuedtDetailEntity.Hiritsu02 = ""
                        setStandarValuedtDetailEntity.Kingaku02 = _dispExpensesCommon.Item("02", "54")
                        setStandarValuedtDetailEntity.Hiritsu03 = ""
                        setStandarValuedtDetailEntity.Kingaku03 = _dispExpensesCommon.Item("03", "54")
                        setStandarValuedtDetailEntity.Hiritsu04 = ""
                        setStandarValuedtDetailEntity.Kingaku04 = _dispExpensesCommon.Item("04", "54")
                        setStandarValuedtDetailEntity.Hiritsu05 = ""
                        setStandarValuedtDetailEntity.Kingaku05 = _dispExpensesCommon.Item("05", "54")
                    Else
                        setStandarValuedtDetailEntity.Himoku1 = "一括計上価格"
                        setStandarValuedtDetailEntity.Himoku2 = ""
                        setStandarValuedtDetailEntity.Hiritsu00 = ""
                        setStandarValuedtDetailEntity.Kingaku00 = ""
                        setStandarValuedtDetailEntity.Hiritsu01 = ""
                        setStandarValuedtDetailEntity.Kingaku01 = _dispExpensesCommon.Item("06", "54")
                        setStandarValuedtDetailEntity.Hiritsu02 = ""
                        setStandarValuedtDetailEntity.Kingaku02 = _dispExpensesCommon.Item("07", "54")
                        setStandarValuedtDetailEntity.Hiritsu03 = ""
                        setStandarValuedtDetailEntity.Kingaku03 = _dispExpensesCommon.Item("08", "54")
                        setStandarValuedtDetailEntity.Hiritsu04 = ""
                        setStandarValuedtDetailEntity.Kingaku04 = _dispExpensesCommon.Item("09", "54")
                        setStandarValuedtDetailEntity.Hiritsu05 = ""
                        setStandarValuedtDetailEntity.Kingaku05 = _dispExpensesCommon.Item("10", "54")
                    End If

                    SetStandardValueDetailData(setStandarValuedtDetailEntity, dtResult, 5)

                Else
                    '公共工事以外
                    If reportCnt = 1 Then
                        ' A first character of 0 changes the label to 業務委託料.
                        If _workExpensesBasic(C_STR_ZERO).OrderOrgan.ToString.Substring(0, 1) = 0 Then
                            setStandarValuedtDetailEntity.Himoku1 = "業務委託料"
                        Else
                            setStandarValuedtDetailEntity.Himoku1 = "一括計上価格"
                        End If
                        setStandarValuedtDetailEntity.Himoku2 = ""
                        setStandarValuedtDetailEntity.Hiritsu00 = ""
                        setStandarValuedtDetailEntity.Kingaku00 = _dispExpensesCommon.Item("00", "54")
                        setStandarValuedtDetailEntity.Hiritsu01 = ""
                        setStandarValuedtDetailEntity.Kingaku01 = "0"
                        setStandarValuedtDetailEntity.Hiritsu02 = ""
                        setStandarValuedtDetailEntity.Kingaku02 = "0"
                        setStandarValuedtDetailEntity.Hiritsu03 = ""
                        setStandarValuedtDetailEntity.Kingaku03 = "0"
                        setStandarValuedtDetailEntity.Hiritsu04 = ""
                        setStandarValuedtDetailEntity.Kingaku04 = "0"
                        setStandarValuedtDetailEntity.Hiritsu05 = ""
                        setStandarValuedtDetailEntity.Kingaku05 = "0"

                        ' For these orders no lump-sum row is added on page 2, so the two page
                        ' tables can differ in row count.
                        SetStandardValueDetailData(setStandarValuedtDetailEntity, dtResult, 5)
                    End If
                End If
            End If

            '工事価格
            If reportCnt = 1 Then
                ' The contract price row is added on every call, whatever the order type. It reads
                ' cosutomaezaraikeijogakux, which stays 0 for any section that was never
                ' calculated.
                setStandarValuedtDetailEntity.Himoku1 = "工事価格"
                setStandarValuedtDetailEntity.Himoku2 = ""
                setStandarValuedtDetailEntity.Hiritsu00 = ""
                ' The contract price for each column is the amount from the general administration
                ' step plus code ChangeStrings(24, 2) of _workExpensesCommon1. For example,
                ' 1,500,000 + 100,000 = 1,600,000.
                setStandarValuedtDetailEntity.Kingaku00 = cosutomaezaraikeijogakux(C_STR_ZERO) + _workExpensesCommon1.Item("00", CommonDocumentPrint.ChangeStrings(24, 2))
                setStandarValuedtDetailEntity.Hiritsu01 = ""
                ' Each section column uses the same code as the 00 column, looked up under the
                ' section's own key, for example "01" for section 1.
                setStandarValuedtDetailEntity.Kingaku01 = cosutomaezaraikeijogakux(C_STR_ONE) + _workExpensesCommon1.Item("01", CommonDocumentPrint.ChangeStrings(24, 2))
                setStandarValuedtDetailEntity.Hiritsu02 = ""
                setStandarValuedtDetailEntity.Kingaku02 = cosutomaezaraikeijogakux(C_STR_TWO) + _workExpensesCommon1.Item("02", CommonDocumentPrint.ChangeStrings(24, 2))
                setStandarValuedtDetailEntity.Hiritsu03 = ""
                setStandarValuedtDetailEntity.Kingaku03 = cosutomaezaraikeijogakux(C_STR_THREE) + _workExpensesCommon1.Item("03", CommonDocumentPrint.ChangeStrings(24, 2))
                setStandarValuedtDetailEntity.Hiritsu04 = ""
                setStandarValuedtDetailEntity.Kingaku04 = cosutomaezaraikeijogakux(C_STR_FOUR) + _workExpensesCommon1.Item("04", CommonDocumentPrint.ChangeStrings(24, 2))
                setStandarValuedtDetailEntity.Hiritsu05 = ""
                setStandarValuedtDetailEntity.Kingaku05 = cosutomaezaraikeijogakux(C_STR_FIVE) + _workExpensesCommon1.Item("05", CommonDocumentPrint.ChangeStrings(24, 2))
            Else
                setStandarValuedtDetailEntity.Himoku1 = "工事価格"
                setStandarValuedtDetailEntity.Himoku2 = ""
                setStandarValuedtDetailEntity.Hiritsu00 = ""
                setStandarValuedtDetailEntity.Kingaku00 = ""
                setStandarValuedtDetailEntity.Hiritsu01 = ""
                setStandarValuedtDetailEntity.Kingaku01 = cosutomaezaraikeijogakux(C_STR_SIX) + _workExpensesCommon1.Item("06", CommonDocumentPrint.ChangeStrings(24, 2))
                setStandarValuedtDetailEntity.Hiritsu02 = ""
                setStandarValuedtDetailEntity.Kingaku02 = cosutomaezaraikeijogakux(C_STR_SEVEN) + _workExpensesCommon1.Item("07", CommonDocumentPrint.ChangeStrings(24, 2))
                setStandarValuedtDetailEntity.Hiritsu03 = ""
                setStandarValuedtDetailEntity.Kingaku03 = cosutomaezaraikeijogakux(C_STR_EIGHT) + _workExpensesCommon1.Item("08", CommonDocumentPrint.ChangeStrings(24, 2))
                setStandarValuedtDetailEntity.Hiritsu04 = ""
                setStandarValuedtDetailEntity.Kingaku04 = cosutomaezaraikeijogakux(C_STR_NINE) + _workExpensesCommon1.Item("09", CommonDocumentPrint.ChangeStrings(24, 2))
                setStandarValuedtDetailEntity.Hiritsu05 = ""
                setStandarValuedtDetailEntity.Kingaku05 = cosutomaezaraikeijogakux(C_STR_TEN) + _workExpensesCommon1.Item("10", CommonDocumentPrint.ChangeStrings(24, 2))
            End If
            SetStandardValueDetailData(setStandarValuedtDetailEntity, dtResult, 5)


            '消費税
            Dim shouhizei As New Dictionary(Of String, Decimal)
            ' keiyakuHosho_kingaku, with the underscore, holds price plus tax for the contract
            ' total row. keiyakuHoshoKingaku, without it, holds the guarantee amounts. Mixing the
            ' two up would print guarantee figures as the contract total.
            Dim keiyakuHosho_kingaku As New Dictionary(Of String, Decimal)
            rowCount = 0
            Do Until rowCount > 10
                strCount = CommonDocumentPrint.ChangeStrings(rowCount, 2)
                ' Both start at 0. The tax loop runs only up to _workAreaCnt, so sections beyond
                ' it print 0 in the tax and contract total rows.
                shouhizei.Add(strCount, 0)
                keiyakuHosho_kingaku.Add(strCount, 0)
                rowCount = rowCount + 1
            Loop

            ' The loop starts at 0, so the 00 column is taxed on its own total rather than summed
            ' from the section taxes. Because TC is applied to each column separately, the 00 tax
            ' need not equal the sum of the section taxes. Every column uses the ShohiZei rate of
            ' key 00.
            For cntWorkArea = 0 To _workAreaCnt
                ' kariNo is "00" on the first pass, so key 00 is taxed from its own price figures.
                Dim kariNo As String = CommonDocumentPrint.ChangeStrings(cntWorkArea, 2)
                ' For example, (1,500,000 + 100,000) × 10 / 100 = 160,000 before TC.
                shouhizei.Item(kariNo) = OriginalFunctions.TC((cosutomaezaraikeijogakux(kariNo) + _workExpensesCommon1.Item(kariNo, CommonDocumentPrint.ChangeStrings(24, 2))) * _workExpensesBasic.Item(C_STR_ZERO).ShohiZei / 100, 1)
                ' The contract amount is the price plus its tax. For example, 1,600,000 + 160,000
                ' = 1,760,000 when TC leaves 160,000 unchanged.
                keiyakuHosho_kingaku.Item(kariNo) = cosutomaezaraikeijogakux(kariNo) + _workExpensesCommon1.Item(kariNo, CommonDocumentPrint.ChangeStrings(24, 2)) + shouhizei.Item(kariNo)
            Next

            ' The tax row follows the same split as the guarantee row. It shows per-section rates
            ' when OrderOrgan starts with 1; otherwise the rate appears in the 00 column and each
            ' section prints "0".
            If _workExpensesBasic(C_STR_ZERO).OrderOrgan.Substring(0, 1) = 1 Then
                '出力
                If reportCnt = 1 Then
                    setStandarValuedtDetailEntity.Himoku1 = "消費税"
                    setStandarValuedtDetailEntity.Himoku2 = ""
                    setStandarValuedtDetailEntity.Hiritsu00 = ""
                    setStandarValuedtDetailEntity.Kingaku00 = shouhizei(C_STR_ZERO)
                    ' The rate cell is blank when the section lies beyond _workAreaCnt or its tax
                    ' is zero. Otherwise it shows that section's own ShohiZei, while the amount
                    ' was taxed at the rate of key 00.
                    setStandarValuedtDetailEntity.Hiritsu01 = If(_workAreaCnt < 1 Or shouhizei(C_STR_ONE) = 0, "", _workExpensesBasic(C_STR_ONE).ShohiZei)
                    setStandarValuedtDetailEntity.Kingaku01 = shouhizei(C_STR_ONE)
                    setStandarValuedtDetailEntity.Hiritsu02 = If(_workAreaCnt < 2 Or shouhizei(C_STR_TWO) = 0, "", _workExpensesBasic(C_STR_TWO).ShohiZei)
                    setStandarValuedtDetailEntity.Kingaku02 = shouhizei(C_STR_TWO)
                    setStandarValuedtDetailEntity.Hiritsu03 = If(_workAreaCnt < 3 Or shouhizei(C_STR_THREE) = 0, "", _workExpensesBasic(C_STR_THREE).ShohiZei)
                    setStandarValuedtDetailEntity.Kingaku03 = shouhizei(C_STR_THREE)
                    setStandarValuedtDetailEntity.Hiritsu04 = If(_workAreaCnt < 4 Or shouhizei(C_STR_FOUR) = 0, "", _workExpensesBasic(C_STR_FOUR).ShohiZei)
                    setStandarValuedtDetailEntity.Kingaku04 = shouhizei(C_STR_FOUR)
                    setStandarValuedtDetailEntity.Hiritsu05 = If(_workAreaCnt < 5 Or shouhizei(C_STR_FIVE) = 0, "", _workExpensesBasic(C_STR_FIVE).ShohiZei)
                    setStandarValuedtDetailEntity.Kingaku05 = shouhizei(C_STR_FIVE)
                Else
                    setStandarValuedtDetailEntity.Himoku1 = "消費税"
                    setStandarValuedtDetailEntity.Himoku2 = ""
                    setStandarValuedtDetailEntity.Hiritsu00 = ""
                    setStandarValuedtDetailEntity.Kingaku00 = ""
                    setStandarValuedtDetailEntity.Hiritsu01 = If(_workAreaCnt < 6 Or shouhizei(C_STR_SIX) = 0, "", _workExpensesBasic(C_STR_SIX).ShohiZei)
                    setStandarValuedtDetailEntity.Kingaku01 = shouhizei(C_STR_SIX)
                    setStandarValuedtDetailEntity.Hiritsu02 = If(_workAreaCnt < 7 Or shouhizei(C_STR_SEVEN) = 0, "", _workExpensesBasic(C_STR_SEVEN).ShohiZei)
                    setStandarValuedtDetailEntity.Kingaku02 = shouhizei(C_STR_SEVEN)
                    setStandarValuedtDetailEntity.Hiritsu03 = If(_workAreaCnt < 8 Or shouhizei(C_STR_EIGHT) = 0, "", _workExpensesBasic(C_STR_EIGHT).ShohiZei)
                    setStandarValuedtDetailEntity.Kingaku03 = shouhizei(C_STR_EIGHT)
                    setStandarValuedtDetailEntity.Hiritsu04 = If(_workAreaCnt < 9 Or shouhizei(C_STR_NINE) = 0, "", _workExpensesBasic(C_STR_NINE).ShohiZei)
                    setStandarValuedtDetailEntity.Kingaku04 = shouhizei(C_STR_NINE)
                    setStandarValuedtDetailEntity.Hiritsu05 = If(_workAreaCnt < 10 Or shouhizei(C_STR_TEN) = 0, "", _workExpensesBasic(C_STR_TEN).ShohiZei)
                    setStandarValuedtDetailEntity.Kingaku05 = shouhizei(C_STR_TEN)
                End If
            Else
                If reportCnt = 1 Then
                    setStandarValuedtDetailEntity.Himoku1 = "消費税"
                    setStandarValuedtDetailEntity.Himoku2 = ""
                    ' For these orders the tax rate is printed in the 00 column only.
                    setStandarValuedtDetailEntity.Hiritsu00 = _workExpensesBasic(C_STR_ZERO).ShohiZei
                    ' Section columns print "0" here whatever the tax loop worked out for them.
                    setStandarValuedtDetailEntity.Kingaku00 = shouhizei(C_STR_ZERO)
                    setStandarValuedtDetailEntity.Hiritsu01 = ""
                    setStandarValuedtDetailEntity.Kingaku01 = "0"
                    setStandarValuedtDetailEntity.Hiritsu02 = ""
                    setStandarValuedtDetailEntity.Kingaku02 = "0"
                    setStandarValuedtDetailEntity.Hiritsu03 = ""
                    setStandarValuedtDetailEntity.Kingaku03 = "0"
                    setStandarValuedtDetailEntity.Hiritsu04 = ""
                    setStandarValuedtDetailEntity.Kingaku04 = "0"
                    setStandarValuedtDetailEntity.Hiritsu05 = ""
                    setStandarValuedtDetailEntity.Kingaku05 = "0"
                Else
                    setStandarValuedtDetailEntity.Himoku1 = "消費税"
                    setStandarValuedtDetailEntity.Himoku2 = ""
                    setStandarValuedtDetailEntity.Hiritsu00 = ""
                    setStandarValuedtDetailEntity.Kingaku00 = ""
                    setStandarValuedtDetailEntity.Hiritsu01 = ""
                    setStandarValuedtDetailEntity.Kingaku01 = "0"
                    setStandarValuedtDetailEntity.Hiritsu02 = ""
                    setStandarValuedtDetailEntity.Kingaku02 = "0"
                    setStandarValuedtDetailEntity.Hiritsu03 = ""
                    setStandarValuedtDetailEntity.Kingaku03 = "0"
                    setStandarValuedtDetailEntity.Hiritsu04 = ""
                    setStandarValuedtDetailEntity.Kingaku04 = "0"
                    setStandarValuedtDetailEntity.Hiritsu05 = ""
                    setStandarValuedtDetailEntity.Kingaku05 = "0"
                End If
            End If
            SetStandardValueDetailData(setStandarValuedtDetailEntity, dtResult, 15)

            '請負工事費
            If reportCnt = 1 Then
                ' This row prints keiyakuHosho_kingaku, the price plus tax for each column.
                setStandarValuedtDetailEntity.Himoku1 = "請負工事費"
                setStandarValuedtDetailEntity.Himoku2 = ""
                setStandarValuedtDetailEntity.Hiritsu00 = ""
                ' Kingaku00 is the 00 price plus the tax worked out on that price alone.
                setStandarValuedtDetailEntity.Kingaku00 = keiyakuHosho_kingaku(C_STR_ZERO)
                setStandarValuedtDetailEntity.Hiritsu01 = ""
                setStandarValuedtDetailEntity.Kingaku01 = keiyakuHosho_kingaku(C_STR_ONE)
                setStandarValuedtDetailEntity.Hiritsu02 = ""
                setStandarValuedtDetailEntity.Kingaku02 = keiyakuHosho_kingaku(C_STR_TWO)
                setStandarValuedtDetailEntity.Hiritsu03 = ""
                setStandarValuedtDetailEntity.Kingaku03 = keiyakuHosho_kingaku(C_STR_THREE)
                setStandarValuedtDetailEntity.Hiritsu04 = ""
                setStandarValuedtDetailEntity.Kingaku04 = keiyakuHosho_kingaku(C_STR_FOUR)
                setStandarValuedtDetailEntity.Hiritsu05 = ""
                setStandarValuedtDetailEntity.Kingaku05 = keiyakuHosho_kingaku(C_STR_FIVE)
            Else
                setStandarValuedtDetailEntity.Himoku1 = "請負工事費"
                setStandarValuedtDetailEntity.Himoku2 = ""
                setStandarValuedtDetailEntity.Hiritsu00 = ""
                setStandarValuedtDetailEntity.Kingaku00 = ""
                setStandarValuedtDetailEntity.Hiritsu01 = ""
                setStandarValuedtDetailEntity.Kingaku01 = keiyakuHosho_kingaku(C_STR_SIX)
                setStandarValuedtDetailEntity.Hiritsu02 = ""
                setStandarValuedtDetailEntity.Kingaku02 = keiyakuHosho_kingaku(C_STR_SEVEN)
                setStandarValuedtDetailEntity.Hiritsu03 = ""
                setStandarValuedtDetailEntity.Kingaku03 = keiyakuHosho_kingaku(C_STR_EIGHT)
                setStandarValuedtDetailEntity.Hiritsu04 = ""
                setStandarValuedtDetailEntity.Kingaku04 = keiyakuHosho_kingaku(C_STR_NINE)
                setStandarValuedtDetailEntity.Hiritsu05 = ""
                setStandarValuedtDetailEntity.Kingaku05 = keiyakuHosho_kingaku(C_STR_TEN)
            End If
            ' The contract total is the last row added.
            SetStandardValueDetailData(setStandarValuedtDetailEntity, dtResult, 14)

            ' The table is returned only after every row has been added. Any exception above skips
            ' this line and goes to the Catch.
            Return dtResult


        Catch ex As Exception
            'エラーの時、ログを記録
            Logger.WriteError(ex)
            ' Any failure is logged and then passed to the caller, so no partly built table is
            ' returned.
            Throw ex
        End Try
    End Function

#End Region

#End Region

End Class
End Namespace
