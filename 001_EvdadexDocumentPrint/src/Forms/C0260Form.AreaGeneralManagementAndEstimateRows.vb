' Builds report data for the estimate printout, covering a per-work-area chain of cost amounts
' that ends in the general management cost target and its compensation, plus detail and footer
' rows. GetTotalIpankanrihi1 works through a fixed sequence of stages: site management target and
' cost, compensation target, the G9 amount, net construction cost, compensation-like costs,
' construction cost, and finally the general management target with its rate and compensation.
' Each stage keeps a dictionary holding an entry per work area and adds every area's value into
' the "00" entry, which later stages read as the combined total. Before each per-area calculation,
' ReplaceToWork(i, ...) is called with the shared _directConstructionCosts and
' _commonTemporaryConstruction fields, and the calculation reads those fields right after.
' SetMitumoriDetailData and the footer methods add rows to report tables.
Imports System.Collections.Generic
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Utilities
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Common
Imports Tortalix.Standard.Logging
Imports Evdadex.Common.DocumentPrint

Namespace Forms
Partial Public Class C0260Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "定数定義"
#End Region
#Region "変数"


#End Region
#Region "新規工種"
    '参照：01_共通関数.xlsm, Module1, Private Sub test_一般管理費の対象額()
    Private Sub GetTotalIpankanrihi1(ByRef entGeneralManagementCosts As Dictionary(Of String, DocumentPrintEntity),
                                  ByRef contractIndemnifyCostTargetAmount As Dictionary(Of String, Decimal),
                                  ByRef contractIndemnifyRate As Dictionary(Of String, Decimal),
                                  ByRef contractIndemnifyName As Dictionary(Of String, String))
        ' Stage results go into the three contract dictionaries and entGeneralManagementCosts, all
        ' passed by the caller. The caller must have filled them with key "00" and with each area
        ' key from 1 to _workAreaCnt. Areas whose _workAllChoku value is zero are skipped in most
        ' stages, so their entries keep default values.
        Try

            '一般管理費の対象額を計算する
            Dim todoukenikisao_f As New Dictionary(Of String, DocumentPrintEntity)                        ' 道都府県一般管理費費用　 始工時始工額 
            ' Entries are created for indexes 0 to 10, which gives the "00" total and at most ten
            ' area keys. If _workAreaCnt is above 10, later loops would look up keys that were
            ' never added.
            For i As Integer = 0 To 10
                Dim workKubunStr = CommonDocumentPrint.ChangeStrings(i, 2)
                Dim entGeneralManagementCost = New DocumentPrintEntity
                todoukenikisao_f.Add(workKubunStr, entGeneralManagementCost)
            Next

            Dim gentakei As New Dictionary(Of String, DocumentPrintEntity)                           ' 現場管理費の計
            For i As Integer = 0 To 10
                Dim workKubunStr = CommonDocumentPrint.ChangeStrings(i, 2)
                Dim entGeneralManagementCost = New DocumentPrintEntity
                gentakei.Add(workKubunStr, entGeneralManagementCost)
            Next

            For i As Integer = 1 To _workAreaCnt
                Dim s = CommonDocumentPrint.ChangeStrings(i, 2)
                ' Areas with zero direct cost get no site management values, so they add nothing
                ' to the "00" total.
                If _workAllChoku(s) <> 0 Then
                    ReplaceToWork(i, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)
                    todoukenikisao_f.Item(s).TargetAmountForMoney = CommonDocumentPrint.CulcCommonTempExDisposal(_initData.WorkKubun, _directConstructionCosts, _commonTemporaryConstruction)
                    gentakei.Item(s).OrderOrgan = _initData.OrderOrgan
                    ' The site management cost for an area depends on that area's common temporary
                    ' target amount computed just above, so the two lines must stay in this order.
                    gentakei.Item(s).TargetAmountForMoney = CommonDocumentPrint.CalcDisposalCosts(gentakei(s), _directConstructionCosts, _commonTemporaryConstruction, todoukenikisao_f(s).TargetAmountForMoney)
                    gentakei("00").TargetAmountForMoney += gentakei(s).TargetAmountForMoney                                         '現場管理費（共通仮設分空白）=IF(SUM(F14:F16)＝0,"",SUM(F14:F16))
                End If
            Next

            Dim genbagankeisoko As New Dictionary(Of String, DocumentPrintEntity)                    ' 現場管理費（共通仮設分空白）
            For i As Integer = 0 To 10
                Dim workKubunStr = CommonDocumentPrint.ChangeStrings(i, 2)
                Dim entGeneralManagementCost = New DocumentPrintEntity
                genbagankeisoko.Add(workKubunStr, entGeneralManagementCost)
            Next
            For i As Integer = 1 To _workAreaCnt
                Dim s = CommonDocumentPrint.ChangeStrings(i, 2)
                If _workAllChoku(s) <> 0 Then
                    Console.WriteLine("(標) G1:" & todoukenikisao_f(s).TargetAmountForMoney & "G2:" & gentakei(s).TargetAmountForMoney)
                    ' Per area, the site management base is the sum of the two earlier amounts.
                    ' For example, 800 + 1200 gives 2000, which is also copied to the rate target.
                    genbagankeisoko.Item(s).TargetAmountForMoney = todoukenikisao_f.Item(s).TargetAmountForMoney + gentakei(s).TargetAmountForMoney
                    genbagankeisoko.Item(s).TargetAmountForRate = genbagankeisoko.Item(s).TargetAmountForMoney
                    genbagankeisoko("00").TargetAmountForMoney += genbagankeisoko(s).TargetAmountForMoney
                    genbagankeisoko("00").TargetAmountForRate += genbagankeisoko(s).TargetAmountForRate
                End If
            Next

            ' This runs as a separate loop because CalcExpenseRatio receives the combined "00"
            ' rate target. The combined target is only complete once the previous loop has added
            ' every area into it.
            For i As Integer = 1 To _workAreaCnt
                Dim s = CommonDocumentPrint.ChangeStrings(i, 2)
                If _workAllChoku(s) <> 0 Then
                    genbagankeisoko.Item(s).FirstOrChange = 1
                    ' Ratio type "1" is used with the combined target. Each area's resulting Costs
                    ' value is then added into the "00" Costs total.
                    CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic("00"), genbagankeisoko.Item(s), "1", genbagankeisoko("00").TargetAmountForRate, 1)
                    genbagankeisoko("00").Costs += genbagankeisoko(s).Costs
                End If
            Next

            ' 補償費の対象額 = 補償費の対象額
            Dim hosyouhinotaisyougaku As New Dictionary(Of String, DocumentPrintEntity)(10)
            For i As Integer = 0 To 10
                Dim workKugunStr = CommonDocumentPrint.ChangeStrings(i, 2)
                Dim entHosyouhinotaisyougaku = New DocumentPrintEntity
                hosyouhinotaisyougaku.Add(workKugunStr, entHosyouhinotaisyougaku)
            Next
            For i As Integer = 1 To _workAreaCnt
                Dim s = CommonDocumentPrint.ChangeStrings(i, 2)
                If _workAllChoku(s) <> 0 Then
                    ReplaceToWork(i, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)
                    ' The area's identifying fields come from its _workExpensesBasic entry and are
                    ' converted to strings. The compensation target is calculated from them.
                    hosyouhinotaisyougaku(s).WorkKubun = _workExpensesBasic(s).WorkKubun.ToString
                    hosyouhinotaisyougaku(s).TypeNbr = _workExpensesBasic(s).TypeNbr.ToString
                    hosyouhinotaisyougaku(s).OrderOrgan = _workExpensesBasic(s).OrderOrgan.ToString
                    hosyouhinotaisyougaku(s).FirstOrChange = 1

                    If _workExpensesBasic.Item(s).FirstOrChange = 1 Then
                        hosyouhinotaisyougaku(s).ImageUpForWaterAndSewage = 0 ' 「明示がない場合」を設定値する
                    Else
                        hosyouhinotaisyougaku(s).ImageUpForWaterAndSewage = 1 ' 「明示がある場合」を設定値とする
                    End If

                    ' The target is computed after ImageUpForWaterAndSewage is set, because that
                    ' value is part of the entity passed in.
                    hosyouhinotaisyougaku(s).TargetAmountForMoney = CommonDocumentPrint.CalcImageUpCostsTargetAmount(hosyouhinotaisyougaku(s), _directConstructionCosts, _commonTemporaryConstruction)
                    hosyouhinotaisyougaku(s).TargetAmountForRate = hosyouhinotaisyougaku(s).TargetAmountForMoney
                    ' 補償額の対象額　(共通)
                    hosyouhinotaisyougaku("00").TargetAmountForMoney += hosyouhinotaisyougaku(s).TargetAmountForMoney
                    hosyouhinotaisyougaku("00").TargetAmountForRate += hosyouhinotaisyougaku(s).TargetAmountForRate
                End If
            Next

            ' 補償費の対象額（下位コード）
            For i As Integer = 1 To _workAreaCnt
                Dim s = CommonDocumentPrint.ChangeStrings(i, 2)
                '「対象となる工事項目である」
                If _workAllChoku(s) <> 0 And _workExpensesBasic.Item(s).ImageUp > "0" Then
                    ' Ratio type "4" runs only for areas that also have an ImageUp value greater
                    ' than "0", compared as strings. Every other area keeps a default Costs value,
                    ' which the G9 sum below still adds.
                    CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic("00"), hosyouhinotaisyougaku(s), "4", hosyouhinotaisyougaku("00").TargetAmountForRate, 1)
                    hosyouhinotaisyougaku("00").Costs += hosyouhinotaisyougaku(s).Costs
                End If
            Next

            ' 直接工事費
            Dim chokusetsu As New Dictionary(Of String, Decimal)
            For i As Integer = 0 To 10
                Dim strWorkKubun = CommonDocumentPrint.ChangeStrings(i, 2)
                chokusetsu.Add(strWorkKubun, 0)
            Next
            ' This loop has no zero-cost check, so every area gets a G9 value. For example, E11 =
            ' 1000, F11 = 200, G5 = 300 and G8 = 50 give 1550.
            For i As Integer = 1 To _workAreaCnt
                Dim s = CommonDocumentPrint.ChangeStrings(i, 2)
                ReplaceToWork(i, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)
                '参照：(標)一般管理費の対象額（G9)=E11+F11+G5+G8　
                chokusetsu.Item(s) = _commonTemporaryConstruction("E", "11") + _commonTemporaryConstruction("F", "11") + genbagankeisoko(s).Costs + hosyouhinotaisyougaku(s).Costs
                chokusetsu("00") += chokusetsu(s)
                Console.WriteLine("(標) G9=E11+F11+G5+G8  " & chokusetsu(s) & " = " & _commonTemporaryConstruction("E", "11") & " + " & _commonTemporaryConstruction("F", "11") & " + " & genbagankeisoko(s).Costs & " + " & hosyouhinotaisyougaku(s).Costs)
            Next

            ' 純工事費
            Dim junkoujihi As New Dictionary(Of String, Decimal)
            For i As Integer = 0 To 10
                Dim strWorkKubun = CommonDocumentPrint.ChangeStrings(i, 2)
                junkoujihi.Add(strWorkKubun, 0)
            Next
            For i As Integer = 1 To _workAreaCnt
                Dim strWorkKubun = CommonDocumentPrint.ChangeStrings(i, 2)
                '  =G3+G9
                junkoujihi.Item(strWorkKubun) = Convert.ToDecimal(_workAllChoku(strWorkKubun).ToString) + chokusetsu(strWorkKubun)
                junkoujihi("00") += junkoujihi(strWorkKubun)
                Console.WriteLine("純工事費 " & junkoujihi(strWorkKubun) & " = " & _workAllChoku(strWorkKubun).ToString & " + " & chokusetsu(strWorkKubun))
            Next

            ' 補償費のうち工事原価に準ずるもの・定額等の対象額
            Dim hosyouhi As New Dictionary(Of String, DocumentPrintEntity)
            For i As Integer = 0 To 10
                Dim workKubunStr = CommonDocumentPrint.ChangeStrings(i, 2)
                Dim entGeneralManagementCost = New DocumentPrintEntity
                hosyouhi.Add(workKubunStr, entGeneralManagementCost)
            Next

            For i As Integer = 1 To _workAreaCnt
                Dim s = CommonDocumentPrint.ChangeStrings(i, 2)
                If _workAllChoku(s) <> 0 Then
                    ReplaceToWork(i, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)
                    hosyouhi.Item(s).FirstOrChange = 1
                    '＝IF(E14<>"","定額等",IF(G9=1,ROUNDDOWN(Sheet2!BH26*Sheet2!CQ26,0)+ROUND(ROUNDDOWN((Sheet2!BH27+Sheet2!BH28+基本情報!G17+基本情報!G18+工事件番4確認書!G8)*ROUNDDOWN(Sheet2!CQ26,3),0),0)-G20,""))
                    hosyouhi.Item(s).TargetAmountForMoney = CommonDocumentPrint.Genbakanritaisyogaku(_initData.WorkKubun, gentakei(s).TargetAmountForMoney, junkoujihi(s), _directConstructionCosts, _commonTemporaryConstruction, Nothing)
                    hosyouhi.Item(s).TargetAmountForRate = hosyouhi.Item(s).TargetAmountForMoney
                    ' 補償額の対象額　(共通)
                    hosyouhi("00").TargetAmountForMoney += hosyouhi(s).TargetAmountForMoney
                    hosyouhi("00").TargetAmountForRate += hosyouhi(s).TargetAmountForRate
                End If
            Next

            Dim hosyouhinosaisyouryou As New Dictionary(Of String, Decimal)
            For i As Integer = 0 To 10
                Dim workKubunStr = CommonDocumentPrint.ChangeStrings(i, 2)
                hosyouhinosaisyouryou.Add(workKubunStr, 0)
            Next
            ' 補償費のうち工事原価に準ずるもの・定額等の対象額（下位コード）
            For i As Integer = 1 To _workAreaCnt
                Dim s = CommonDocumentPrint.ChangeStrings(i, 2)
                If _workAllChoku(s) <> 0 Then
                    ' Ratio type "2" is applied against the combined compensation-like target. It
                    ' runs only after the previous loop has finished summing every area.
                    CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic("00"), hosyouhi(s), "2", hosyouhi("00").TargetAmountForRate, 1)
                    hosyouhi("00").Costs += hosyouhi(s).Costs
                End If
            Next

            ' 工事原価
            Dim kojigenka As New Dictionary(Of String, Decimal)
            For i As Integer = 0 To 10
                Dim strWorkKubun = CommonDocumentPrint.ChangeStrings(i, 2)
                kojigenka.Add(strWorkKubun, 0)
            Next
            For i As Integer = 1 To _workAreaCnt
                Dim s = CommonDocumentPrint.ChangeStrings(i, 2)
                ' Construction cost is net construction cost plus the compensation-like cost. For
                ' example, 11550 + 120 gives 11670. This runs for every area, including those with
                ' zero direct cost.
                kojigenka.Item(s) = junkoujihi(s) + hosyouhi(s).Costs
                kojigenka("00") += kojigenka(s)
                Console.WriteLine("工事原価 " & kojigenka(s) & " = " & junkoujihi(s) & " + " & hosyouhi(s).Costs)
            Next


            ' 一般管理費等の対象額
            entGeneralManagementCosts("00").TargetAmountForMoney = 0
            entGeneralManagementCosts("00").TargetAmountForRate = 0

            ' 一般管理費のうち工事原価に準ずるもの・定額等の対象額（下位コード）
            Dim ippankanrihi As New Dictionary(Of String, Decimal)
            For i As Integer = 0 To 10
                Dim s = CommonDocumentPrint.ChangeStrings(i, 2)
                ippankanrihi.Add(s, 0)
            Next
            ' 一般管理費のうち工事原価に準ずるもの・定額等の対象額（下位コード）
            If _workExpensesBasic("00").OrderOrgan.Substring(0, 1) = 1 OrElse (_workExpensesBasic("00").OrderOrgan.Substring(0, 1) = 1 And _workExpensesBasic("00").WorkKubun = 3) Then
                For i As Integer = 1 To _workAreaCnt
                    Dim s = CommonDocumentPrint.ChangeStrings(i, 2)
                    If _workAllChoku(s) <> 0 Then
                        ReplaceToWork(i, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)
                        entGeneralManagementCosts.Item(s).FirstOrChange = 1
                        ' The target is built from the area's construction cost, the shared cost
                        ' fields and the site management target. The trace line below shows the
                        ' terms.
                        entGeneralManagementCosts.Item(s).TargetAmountForMoney = CommonDocumentPrint.CalcGeneralManagementCostAmount(kojigenka(s), _directConstructionCosts, _commonTemporaryConstruction, gentakei(s).TargetAmountForMoney)
                        entGeneralManagementCosts.Item(s).TargetAmountForRate = entGeneralManagementCosts.Item(s).TargetAmountForMoney
                        entGeneralManagementCosts("00").TargetAmountForMoney += entGeneralManagementCosts(s).TargetAmountForMoney
                        entGeneralManagementCosts("00").TargetAmountForRate += entGeneralManagementCosts(s).TargetAmountForRate
                        ' この計算だけで、一般管理費の対象額・定額等が算出される。純工事費に準ずるもの・定額等も、工事原価に準ずるもの・定額等も同額になる。
                        ippankanrihi(s) = entGeneralManagementCosts.Item(s).TargetAmountForMoney
                        ippankanrihi("00") += ippankanrihi(s)
                        Console.WriteLine("一般管理費の対象額（G15)＝G14-D2-D6+D8+(-E6+E8)+(-D\F2+F6+F8)+G2  " & entGeneralManagementCosts.Item(s).TargetAmountForMoney & " = " & kojigenka(s) & " - " & _directConstructionCosts("D2") & " - " & _directConstructionCosts("D6") & " + " & _directConstructionCosts("D8") & " + " & (-_commonTemporaryConstruction("E", "6") & " + " & _commonTemporaryConstruction("E", "8")) & "  + " & (-_commonTemporaryConstruction("F", "2") & " - " & _commonTemporaryConstruction("F", "6") & " + " & _commonTemporaryConstruction("F", "8")) & " + " & gentakei(s).TargetAmountForMoney)
                    End If
                Next
            End If

            ' This block is separate from the one above so that ippankanrihi("00") already holds
            ' every area's target when CalcExpenseRatio runs with type "3".
            If _workExpensesBasic("00").OrderOrgan.Substring(0, 1) = 1 OrElse (_workExpensesBasic("00").OrderOrgan.Substring(0, 1) = 1 And _workExpensesBasic("00").WorkKubun = 3) Then
                For i As Integer = 1 To _workAreaCnt
                    Dim s = CommonDocumentPrint.ChangeStrings(i, 2)
                    If _workAllChoku(s) <> 0 Then
                        CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic("00"), entGeneralManagementCosts.Item(s), "3", ippankanrihi("00"), 1)
                        ' The name and rate are reset for each area before GetHosyohi receives
                        ' them, together with the area's general management target. Its return
                        ' value becomes the area's compensation target amount.
                        contractIndemnifyName.Item(s) = ""
                        contractIndemnifyRate.Item(s) = 0
                        contractIndemnifyCostTargetAmount(s) = CommonDocumentPrint.GetHosyohi(_workExpensesBasic("00"), ippankanrihi(s), contractIndemnifyRate(s), contractIndemnifyName(s), MyBase.DatabaseConnectionName)
                    End If
                Next
                ' The combined rate and name are not aggregated. They are copied from area "01",
                ' so that key must exist in both dictionaries.
                contractIndemnifyRate("00") = contractIndemnifyRate("01")
                contractIndemnifyName("00") = contractIndemnifyName("01")
            End If

        Catch ex As System.Data.Common.DbException
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub
#End Region
#Region "積算書データ作成"

    ''' <summary>
    ''' Adds one row to data from ent. The table must already have the columns Indent, Himoku1,
    ''' Himoku2, Volume, Tani, Kingaku, Hosei and BaseKingaku. expensesName decides how a non-empty
    ''' Hosei is turned into percent text.
    ''' </summary>
    Private Sub SetMitumoriDetailData(ByVal ent As ConstructionEstimatesEntity, ByRef data As DataTable, ByVal expensesName As Integer)
        Dim row = data.NewRow
        Try
            row("Indent") = ent.Indent
            row("Himoku1") = ent.Himoku1
            row("Himoku2") = ent.Himoku2
            row("Volume") = ent.Volume
            row("Tani") = ent.Tani
            row("Kingaku") = ent.Kingaku
            ' An empty Hosei is copied through unchanged. Any other value must be numeric for
            ' CDec, otherwise the conversion throws, the error is logged and rethrown, and no row
            ' is added.
            If Not (ent.Hosei = String.Empty Or ent.Hosei.Length = 0) Then
                'パーセント表示に変換
                Select Case expensesName
                    ' Codes 0, 1, 2, 3, 5 and 10 hold a fraction that is multiplied by 100. For
                    ' example, 0.125 becomes "12.50 %".
                    Case 0
                        ent.Hosei = (CDec(ent.Hosei) * 100).ToString("#0.00") & " %"
                    Case 1
                        ent.Hosei = (CDec(ent.Hosei) * 100).ToString("#0.00") & " %"
                    Case 2
                        ent.Hosei = (CDec(ent.Hosei) * 100).ToString("#0.00") & " %"
                    Case 3
                        ent.Hosei = (CDec(ent.Hosei) * 100).ToString("#0.00") & " %"
                    Case 5
                        ent.Hosei = (CDec(ent.Hosei) * 100).ToString("#0.00") & " %"
                    ' Codes 6, 7 and 13 are already percentages and are shown with four decimals.
                    ' For example, 1.5 becomes "1.5000 %".
                    Case 6
                        ent.Hosei = CDec(ent.Hosei).ToString("#0.0000") & " %"
                    Case 7
                        ent.Hosei = CDec(ent.Hosei).ToString("#0.0000") & " %"
                    Case 10
                        ent.Hosei = (CDec(ent.Hosei) * 100).ToString("#0.00") & " %"
                    ' Code 12 is also unscaled but keeps two decimals. For example, 3 becomes
                    ' "3.00 %".
                    Case 12
                        ent.Hosei = CDec(ent.Hosei).ToString("#0.00") & " %"
                    Case 13
                        ent.Hosei = CDec(ent.Hosei).ToString("#0.0000") & " %"
                End Select
            End If
            row("Hosei") = ent.Hosei
            row("BaseKingaku") = ent.BaseKingaku
            ' The row is added only after every field has been set and Hosei has been formatted. A
            ' failure partway through therefore leaves the table unchanged.
            data.Rows.Add(row)
            System.Console.WriteLine(ent.Himoku1 & " 調査基準価格　=　" & ent.BaseKingaku)


        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Adds the two footer tables, named SetTableName(5) and SetTableName(4), to the report
    ''' DataSet. Each table is added only when its builder returns True. The left footer is built
    ''' first, then the right footer, which receives the user master data.
    ''' </summary>
    Private Sub SetMitumoriDataFooter(ByRef data As DataSet)
        Try
            Dim reportTable = New DataTable(SetTableName(5))
            If MakeReportDataFooterLeft(reportTable) = True Then
                data.Tables.Add(reportTable)
            End If
            ' ユーザーマスタの会社名取得
            Dim userData = GetUserMasterData()
            Dim reportTable2 = New DataTable(SetTableName(4))
            If MakeReportDataFooterRight(reportTable2, userData) = True Then
                data.Tables.Add(reportTable2)
            End If


        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Defines the four footer columns and adds one row: FontName, size 10, page False and a blank
    ''' Tekiyo. The size column is typed as String, so the 10 is stored as text.
    ''' </summary>
    Private Function MakeReportDataFooterRight(ByRef data As DataTable, ByVal userdata As DataTable) As Boolean
        Try
            data.Columns.Add("font", GetType(String))
            data.Columns.Add("fontSize", GetType(String))
            data.Columns.Add("page", GetType(Boolean))
            data.Columns.Add("Tekiyo", GetType(String))
            Dim row = data.NewRow
            row("font") = FontName
            row("fontSize") = 10
            row("page") = False
            row("Tekiyo") = ""

            data.Rows.Add(row)
        Catch ex As Exception
            Logger.WriteError(ex)
            Return False

        End Try
        Return True
    End Function
#End Region
End Class
End Namespace
