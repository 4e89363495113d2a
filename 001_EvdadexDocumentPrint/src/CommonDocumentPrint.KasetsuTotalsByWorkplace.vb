' Accumulates individual cost amounts into multi-key Decimal tables that feed the
' temporary-expense summary reports. The caller makes one call per source amount and passes the
' same table each time. Each method keys an entry by the cost item himoku and a two-character
' column code, then repeats the addition on a total row keyed "E" or "F"; the Dic4 overloads add a
' work-area key. Column "00" is filled only when the detail flag is off, and item "8" stops after
' that column. The other columns come either unconditionally or, in the two methods taking
' keihiKbn, from exact division codes or a leading digit. Every result lives in the caller's
' table, and each method logs and rethrows any exception.
Imports Tortalix.Standard
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Base.Data
Imports Tortalix.Standard.Logging



Imports System.Drawing.Printing
Imports Evdadex
Imports Evdadex.Common.Utilities
Imports Evdadex.Common
Imports Evdadex.Operation
Imports System.Windows.Forms


''' <summary>
''' 帳票出力共通処理(仮設経費集計)
''' </summary>
Partial Public Class CommonDocumentPrint


#Region "定数"

#End Region

#Region "リンク集計"

#Region "作業場別集計(事業損失科目工事原価用)"

    ''' <summary>
    ''' 仮設経費集計
    ''' </summary>
    ''' <param name="commonTemporaryConstructionCosts">仮設経費科目別集計結果</param>
    ''' <param name="keihiKbn">経費区分</param>
    ''' <param name="kingaku">金額</param>
    ''' <param name="himoku">費目[3]</param>
    ''' <param name="breakdownDetailDataFlag">内訳書細目データフラグ</param>
    ''' <remarks>2023.12.25 バグ修正(リーダー指摘対応)</remarks>
    Public Shared Sub CalcReportBussinessLossKasetsuExpensesCosts(ByRef commonTemporaryConstructionCosts As Dic4(Of String, String, String, Decimal), keihiKbn As String, kingaku As Decimal, himoku As String,
                                                     breakdownDetailDataFlag As Int32, workArea As String)
        ' Fills a Dic4 keyed (himoku, column, workArea), with row "E" as the total for the same
        ' column and work area. The category tests run one after another without Else, so one
        ' keihiKbn can match several columns. For example, "70000101" passes both the "08" and the
        ' "09" test, so its amount is added to both columns.
        Dim sumFlag As Boolean = False

        Try

            '外壁工事金額
            If breakdownDetailDataFlag = 0 Then
                ' Only breakdownDetailDataFlag = 0 adds to column "00"; any other value skips both
                ' "00" additions. Example: flag 0, himoku "3", kingaku 500 adds 500 to ("3", "00",
                ' workArea).
                commonTemporaryConstructionCosts(himoku, "00", workArea) += kingaku
            End If

            'カーテンウォール工事金額
            If himoku = "8" Then
                ' Item "8" returns here, so its amount reaches only its own "00" cell, never row
                ' "E" or any category column.
                Exit Sub
            End If

            '内部仕上経費はカーテンウォールで頭から集計されていないパターンあり
            '(前項で加算した場所をキャンセル。前項で前に足してもらい、ここで引くことで0になるという流れになっている)
            If breakdownDetailDataFlag = 0 Then
                ' Because item "8" has already returned, row "E" column "00" is the sum over every
                ' item except "8".
                commonTemporaryConstructionCosts("E", "00", workArea) += kingaku
            End If

            '事業損失除く(残り) ⇒ 工事区分が10000000('仮設費合計)と70000000 (内部仕上経費 事業損失を除く社員労務費)の場合(工事価額の集計)
            If keihiKbn = BaseDivision OrElse keihiKbn = "70000000" Then
                ' Column "01" takes BaseDivision or "70000000". Example: himoku "3", 500 adds 500
                ' to ("3", "01", workArea) and to ("E", "01", workArea).
                commonTemporaryConstructionCosts(himoku, "01", workArea) += kingaku
                commonTemporaryConstructionCosts("E", "01", workArea) += kingaku
                sumFlag = True
            End If

            '常用従業員給料手当 ⇒ 経費区分が20000000 (常用従業員給料手当)の場合
            If keihiKbn = "20000000" Then
                commonTemporaryConstructionCosts(himoku, "02", workArea) += kingaku
                commonTemporaryConstructionCosts("E", "02", workArea) += kingaku
                sumFlag = True
            End If

            '法定福利費 ⇒ 経費区分が41110000 or 70110000 or 41010000 or 70010000の場合
            If keihiKbn = "41110000" OrElse keihiKbn = "70110000" _
                OrElse keihiKbn = "41010000" OrElse keihiKbn = "70010000" Then

                ' Four division codes share the "03" column, each adding to the item cell and to
                ' the "E" total.
                commonTemporaryConstructionCosts(himoku, "03", workArea) += kingaku
                commonTemporaryConstructionCosts("E", "03", workArea) += kingaku
                sumFlag = True
            End If

            '労災保険料 ⇒ 経費区分が42111000かつ科目が景気下請連刊会加入者の場合
            If keihiKbn = "42111000" OrElse keihiKbn = "70111000" Then '景気下請連刊会加入外は特別と違うことになる
                ' Column "04" takes "42111000" and its "70111000" counterpart.
                commonTemporaryConstructionCosts(himoku, "04", workArea) += kingaku
                commonTemporaryConstructionCosts("E", "04", workArea) += kingaku
                sumFlag = True
            End If

            '雇用保険料 ⇒ 経費区分が43111100の場合
            If keihiKbn = "43111100" OrElse keihiKbn = "70111100" Then '瑕疵は何にはいるねん？
                ' Column "05" takes "43111100" and "70111100".
                commonTemporaryConstructionCosts(himoku, "05", workArea) += kingaku
                commonTemporaryConstructionCosts("E", "05", workArea) += kingaku
                sumFlag = True
            End If

            '福利厚生費 ⇒ 経費区分が3から始まる場合
            If keihiKbn.Substring(0, 1) = "3" _
                Or keihiKbn = "70000010" OrElse keihiKbn = "70000010" Then

                ' Reached for any keihiKbn whose first character is "3". The Substring test needs
                ' at least one character: an empty string throws, and the Catch rethrows after any
                ' "00" additions above have already been made.
                commonTemporaryConstructionCosts(himoku, "06", workArea) += kingaku
                commonTemporaryConstructionCosts("E", "06", workArea) += kingaku
                sumFlag = True
            End If

            '事業税 ⇒ 経費区分が70001100の場合
            If keihiKbn = "70001100" Then
                ' Column "07" takes only the exact code "70001100".
                commonTemporaryConstructionCosts(himoku, "07", workArea) += kingaku
                commonTemporaryConstructionCosts("E", "07", workArea) += kingaku
                sumFlag = True
            End If

            '設計費 ⇒ 経費区分が50000101の場合
            If keihiKbn = "50000101" OrElse keihiKbn = "70000101" Then
                ' Column "08" takes "50000101" or "70000101"; the second code also reaches "09"
                ' below.
                commonTemporaryConstructionCosts(himoku, "08", workArea) += kingaku
                commonTemporaryConstructionCosts("E", "08", workArea) += kingaku
                sumFlag = True
            End If

            '現場管理費 ⇒ 経費が6から始まる場合
            If keihiKbn.Substring(0, 1) = "6" OrElse keihiKbn = "70000101" Then
                ' The leading "6" test covers a whole family of codes, and "70000101" is added
                ' here as well as in "08".
                commonTemporaryConstructionCosts(himoku, "09", workArea) += kingaku
                commonTemporaryConstructionCosts("E", "09", workArea) += kingaku
                sumFlag = True
            End If

            '事業損失(単独で指定)  ⇒ 経費区分44000000 (事業損失)の場合
            If keihiKbn = "44000000" Then
                ' "44000000" matches no test that writes to the table, so a business-loss amount
                ' reaches only column "00" (when the flag is 0) and no column from "01" to "09".
                sumFlag = True
            End If

        Catch ex As Exception
            ' Throw rethrows the original exception. Any additions made before the failure stay in
            ' the caller's table.
            Logger.WriteError(ex)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' 仮設経費集計(工種計)
    ''' </summary>
    '''<param name="commonTemporaryConstructionCosts">仮設経費科目別集計結果</param>
    ''' <param name="kingaku">金額</param>
    ''' <param name="breakdownDetailDataFlag">内訳書細目データフラグ</param>
    Public Shared Sub CalcReportKasetsuExpensesCostsForWorkItemLevel(ByRef commonTemporaryConstructionCosts As Dic3(Of String, String, Decimal), kingaku As Decimal, himoku As String,
                                                            breakdownDetailDataFlag As Boolean)
        ' Work-item-level version with a Boolean flag and total row "F". It has no keihiKbn, so
        ' every item except "8" always adds to column "01".
        Try
            '外壁工事金額
            If breakdownDetailDataFlag = False Then
                ' Column "00" takes the amount only when breakdownDetailDataFlag is False.
                commonTemporaryConstructionCosts(himoku,
                                                 "00") += kingaku '頭は科目指定じゃなくて内訳書の科目の23
            End If

            'カーテンウォール工事金額
            If himoku = "8" Then
                ' Item "8" leaves here and never reaches row "F" or column "01".
                Exit Sub
            End If

            '内部仕上経費はカーテンウォールで頭から集計されていないパターンあり
            '(前項で加算した場所をキャンセル。前項で前に足してもらい、ここで引くことで0になるという流れになっている)
            If breakdownDetailDataFlag = False Then
                ' Row "F" column "00" therefore sums every item but "8".
                commonTemporaryConstructionCosts("F", "00") += kingaku
            End If

            '事業損失を除く(残り)
            commonTemporaryConstructionCosts(himoku, "01") += kingaku
            ' Example: himoku "2", 300, flag True skips both "00" additions and adds 300 to ("2",
            ' "01") and ("F", "01").
            commonTemporaryConstructionCosts("F", "01") += kingaku


        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub

#End Region

#Region "作業場別集計(事業損失科目内訳書用)"

    ''' <summary>
    ''' 仮設経費集計(工種計)
    ''' </summary>
    ''' <param name="commonTemporaryConstructionCosts">仮設経費科目別集計結果</param>
    ''' <param name="kingaku">金額</param>
    ''' <param name="himoku">費目</param>
    ''' <param name="breakdownDetailDataFlag">内訳書細目出力フラグ</param>
    Public Shared Sub CalcReportBussinessLossKasetsuExpensesCostsForWorkItemLevel(ByRef commonTemporaryConstructionCosts As Dic3(Of String, String, Decimal), kingaku As Decimal, himoku As String,
                                                                         breakdownDetailDataFlag As Int32)
        ' Same flow as the Boolean work-item version, except that an Int32 flag equal to 0 enables
        ' column "00" and the total row is "E".
        Try
            '外壁工事金額
            If breakdownDetailDataFlag = 0 Then
                commonTemporaryConstructionCosts(himoku,
                                                 "00") += kingaku '頭は科目指定じゃなくて内訳書の科目の23
            End If

            'カーテンウォール工事金額
            If himoku = "8" Then
                Exit Sub
            End If

            '内部仕上経費はカーテンウォールで頭から集計されていないパターンあり
            '(前項で加算した場所をキャンセル。前項で前に足してもらい、ここで引くことで0になるという流れになっている)
            If breakdownDetailDataFlag = 0 Then
                ' Row "E" column "00" excludes item "8", which returned above.
                commonTemporaryConstructionCosts("E", "00") += kingaku
            End If

            '事業損失を除く(残り)
            commonTemporaryConstructionCosts(himoku, "01") += kingaku
            ' Column "01" takes every remaining item unconditionally, mirrored on row "E".
            commonTemporaryConstructionCosts("E", "01") += kingaku


        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub

#End Region

#End Region


#Region "作業場別集計(工事原価+内訳書)"

    ''' <summary>
    ''' 仮設経費集計
    ''' </summary>
    ''' <param name="commonTemporaryConstructionCosts">仮設経費科目別集計結果</param>
    ''' <param name="keihiKbn">経費区分</param>
    ''' <param name="kingaku">金額</param>
    ''' <param name="himoku">費目[3]</param>
    ''' <param name="breakdownDetailDataFlag">内訳書細目データフラグ</param>
    ''' <param name="hasuAdjustment">端数調整</param>
    Public Shared Sub CalcReportKasetsuExpensesCosts(ByRef commonTemporaryConstructionCosts As Dic3(Of String, String, Decimal), keihiKbn As String, kingaku As Decimal, himoku As String,
                                                     breakdownDetailDataFlag As Boolean, hasuAdjustment As Boolean)
        ' Fills a Dic3 keyed (himoku, column) with total row "F". When hasuAdjustment is True,
        ' columns "00" and "01" are skipped, but the category columns "02" to "12" still receive
        ' the amount. Example: hasuAdjustment True, keihiKbn "70110000" adds nothing to "01" but
        ' adds to "03". With False, the same code adds to both "01" and "03".
        Dim sumFlag As Boolean = False

        Try

            '外壁工事金額
            If hasuAdjustment = False Then

                ' Column "00" needs both hasuAdjustment and breakdownDetailDataFlag to be False.
                If breakdownDetailDataFlag = False Then '内訳書ないので集計
                    commonTemporaryConstructionCosts(himoku,
                                                     "00") += kingaku '頭は科目指定じゃなくて内訳書の科目の23
                End If
            End If

            'カーテンウォール工事金額
            If himoku = "8" Then
                ' Item "8" exits before any category column, whatever hasuAdjustment is.
                Exit Sub '集計終了
            End If

            ' This block is the only place column "01" and row "F" column "00" are written.
            If hasuAdjustment = False Then
                '内部仕上経費はカーテンウォールで頭から集計されていないパターンあり
                '(前項で加算した場所をキャンセル。前項で前に足してもらい、ここで引くことで0になるという流れになっている)
                If breakdownDetailDataFlag = False Then '内訳書ないので集計
                    'Fは内部仕上げ工事金額
                    commonTemporaryConstructionCosts("F",
                                                     "00") += kingaku

                End If

                '事業損失除く(残り) ⇒ 工事区分が10000000('仮設費合計)の場合(工事価額の集計)
                If keihiKbn = "10110000" OrElse keihiKbn = "70110000" Then
                    ' Here column "01" takes only "10110000" or "70110000", unlike the
                    ' business-loss method, which uses BaseDivision.
                    commonTemporaryConstructionCosts(himoku, "01") += kingaku
                    commonTemporaryConstructionCosts("F", "01") += kingaku
                    sumFlag = True
                End If

            Else
                '端数調整ありの場合
                'キャンセル
                sumFlag = True
            End If

            '20100000 (内部仕上経費 事業損失を除く社員労務費)の場合(工事価額の集計)
            If keihiKbn = "20100000" Then
                ' "20100000" is the only code for column "02" in this method.
                commonTemporaryConstructionCosts(himoku, "02") += kingaku
                commonTemporaryConstructionCosts("F", "02") += kingaku
                sumFlag = True
            End If

            '法定福利費 ⇒ 経費区分が41110000 or 70110000の場合
            If keihiKbn = "41110000" OrElse keihiKbn = "70110000" Then

                ' Column "03" takes two codes here, and "70110000" is one of the two codes that
                ' also reach "01".
                commonTemporaryConstructionCosts(himoku, "03") += kingaku
                commonTemporaryConstructionCosts("F", "03") += kingaku
                sumFlag = True
            End If

            '労災保険料 ⇒ 経費区分が42111000かつ科目が景気下請連刊会加入者の場合
            If keihiKbn = "42111000" Then '景気下請連刊会加入外は特別と違うことになる
                commonTemporaryConstructionCosts(himoku, "04") += kingaku
                commonTemporaryConstructionCosts("F", "04") += kingaku
                sumFlag = True
            End If

            '雇用保険料 ⇒ 経費区分が43111100の場合
            If keihiKbn = "43111100" Then '瑕疵は何にはいるねん？
                commonTemporaryConstructionCosts(himoku, "05") += kingaku
                commonTemporaryConstructionCosts("F", "05") += kingaku
                sumFlag = True
            End If

            '福利厚生費 ⇒ 経費区分が3から始まる場合
            If keihiKbn.Substring(0, 1) = "3" Then

                ' The Substring test needs a non-empty keihiKbn; an empty string throws into the
                ' Catch.
                commonTemporaryConstructionCosts(himoku, "06") += kingaku
                commonTemporaryConstructionCosts("F", "06") += kingaku
                sumFlag = True
            End If

            '事業税 ⇒ 経費区分が70001100の場合
            If keihiKbn = "70001100" Then
                commonTemporaryConstructionCosts(himoku, "07") += kingaku
                commonTemporaryConstructionCosts("F", "07") += kingaku
                sumFlag = True
            End If

            '設計費 ⇒ 経費区分が50110101の場合
            If keihiKbn = "50110101" OrElse keihiKbn = "70000101" Then
                ' "70000101" matches both this test and the "09" test, so the amount is added
                ' twice.
                commonTemporaryConstructionCosts(himoku, "08") += kingaku
                commonTemporaryConstructionCosts("F", "08") += kingaku
                sumFlag = True
            End If

            '現場管理費 ⇒ 経費が6から始まる場合
            If keihiKbn.Substring(0, 1) = "6" OrElse keihiKbn = "70000101" Then
                commonTemporaryConstructionCosts(himoku, "09") += kingaku
                commonTemporaryConstructionCosts("F", "09") += kingaku
                sumFlag = True
            End If

            '事業損失(単独で指定)  ⇒ 経費区分44000000 (事業損失)の場合
            If keihiKbn = "44000000" Then
                ' Unlike the business-loss method, "44000000" is recorded here in column "12" and
                ' on row "F".
                commonTemporaryConstructionCosts(himoku, "12") += kingaku
                commonTemporaryConstructionCosts("F", "12") += kingaku
                sumFlag = True
            End If

        Catch ex As Exception
            ' Logs, then rethrows unchanged; partial additions remain in the table.
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' 仮設経費集計
    ''' </summary>
    ''' <param name="commonTemporaryConstructionCosts">仮設経費科目別集計結果</param>
    ''' <param name="keihiKbn">経費区分</param>
    ''' <param name="kingaku">金額</param>
    ''' <param name="himoku">費目[3]</param>
    ''' <param name="breakdownDetailDataFlag">内訳書細目データフラグ</param>
    ''' <param name="hasuAdjustment">端数調整</param>
    Public Shared Sub CalcReportKasetsuExpensesCosts(ByRef commonTemporaryConstructionCosts As Dic4(Of String, String, String, Decimal), keihiKbn As String, kingaku As Decimal, himoku As String,
                                                     breakdownDetailDataFlag As Boolean, hasuAdjustment As Boolean, workArea As String)
        ' Same rules as the Dic3 overload, but keyed (workArea, himoku, column), with workArea
        ' first. CalcReportBussinessLossKasetsuExpensesCosts puts workArea last, so a table must
        ' be read in the key order of the method that filled it.
        Dim sumFlag As Boolean = False

        Try

            '外壁工事金額
            If hasuAdjustment = False Then
                If breakdownDetailDataFlag = False Then '内訳書ないので集計
                    ' Column "00" for this work area is written only when both hasuAdjustment and
                    ' breakdownDetailDataFlag are False.
                    commonTemporaryConstructionCosts(workArea, himoku,
                                                     "00") += kingaku '頭は科目指定じゃなくて内訳書の科目の23
                End If
            End If

            'カーテンウォール工事金額
            If himoku = "8" Then
                ' Item "8" stops here for every work area.
                Exit Sub
            End If

            ' With hasuAdjustment True, this block is skipped and the category tests below still
            ' run.
            If hasuAdjustment = False Then
                '内部仕上経費はカーテンウォールで頭から集計されていないパターンあり
                '(前項で加算した場所をキャンセル。前項で前に足してもらい、ここで引くことで0になるという流れになっている)
                If breakdownDetailDataFlag = False Then '内訳書ないので集計
                    'Fは内部仕上げ工事金額
                    commonTemporaryConstructionCosts(workArea, "F",
                                                     "00") += kingaku

                End If

                '事業損失除く(残り) ⇒ 工事区分が10000000('仮設費合計)の場合(工事価額の集計)
                If keihiKbn = "10110000" OrElse keihiKbn = "70110000" Then
                    ' Column "01" for this work area takes "10110000" or "70110000" only.
                    commonTemporaryConstructionCosts(workArea, himoku, "01") += kingaku
                    commonTemporaryConstructionCosts(workArea, "F", "01") += kingaku
                    sumFlag = True
                End If

            Else
                '端数調整ありの場合
                'キャンセル
                sumFlag = True
            End If

            '20100000 (内部仕上経費 事業損失を除く社員労務費)の場合(工事価額の集計)
            If keihiKbn = "20100000" Then
                commonTemporaryConstructionCosts(workArea, himoku, "02") += kingaku
                commonTemporaryConstructionCosts(workArea, "F", "02") += kingaku
                sumFlag = True
            End If

            '法定福利費 ⇒ 経費区分が41110000 or 70110000の場合
            If keihiKbn = "41110000" OrElse keihiKbn = "70110000" Then

                ' "70110000" lands here as well as in "01" when hasuAdjustment is False.
                commonTemporaryConstructionCosts(workArea, himoku, "03") += kingaku
                commonTemporaryConstructionCosts(workArea, "F", "03") += kingaku
                sumFlag = True
            End If

            '労災保険料 ⇒ 経費区分が42111000かつ科目が景気下請連刊会加入者の場合
            If keihiKbn = "42111000" Then '景気下請連刊会加入外は特別と違うことになる
                commonTemporaryConstructionCosts(workArea, himoku, "04") += kingaku
                commonTemporaryConstructionCosts(workArea, "F", "04") += kingaku
                sumFlag = True
            End If

            '雇用保険料 ⇒ 経費区分が43111100の場合
            If keihiKbn = "43111100" Then '瑕疵は何にはいるねん？
                commonTemporaryConstructionCosts(workArea, himoku, "05") += kingaku
                commonTemporaryConstructionCosts(workArea, "F", "05") += kingaku
                sumFlag = True
            End If

            '福利厚生費 ⇒ 経費区分が3から始まる場合
            If keihiKbn.Substring(0, 1) = "3" Then

                ' An empty keihiKbn makes the Substring test above throw before this line.
                commonTemporaryConstructionCosts(workArea, himoku, "06") += kingaku
                commonTemporaryConstructionCosts(workArea, "F", "06") += kingaku
                sumFlag = True
            End If

            '事業税 ⇒ 経費区分が70001100の場合
            If keihiKbn = "70001100" Then
                commonTemporaryConstructionCosts(workArea, himoku, "07") += kingaku
                commonTemporaryConstructionCosts(workArea, "F", "07") += kingaku
                sumFlag = True
            End If

            '設計費 ⇒ 経費区分が50110101の場合
            If keihiKbn = "50110101" OrElse keihiKbn = "70000101" Then
                commonTemporaryConstructionCosts(workArea, himoku, "08") += kingaku
                commonTemporaryConstructionCosts(workArea, "F", "08") += kingaku
                sumFlag = True
            End If

            '現場管理費 ⇒ 経費が6から始まる場合
            If keihiKbn.Substring(0, 1) = "6" OrElse keihiKbn = "70000101" Then
                ' "70000101" is added here and also in "08" above.
                commonTemporaryConstructionCosts(workArea, himoku, "09") += kingaku
                commonTemporaryConstructionCosts(workArea, "F", "09") += kingaku
                sumFlag = True
            End If

            '事業損失(単独で指定)  ⇒ 経費区分44000000 (事業損失)の場合
            If keihiKbn = "44000000" Then
                ' Business-loss amounts go to column "12" and row "F" for this work area.
                commonTemporaryConstructionCosts(workArea, himoku, "12") += kingaku
                commonTemporaryConstructionCosts(workArea, "F", "12") += kingaku
                sumFlag = True
            End If

        Catch ex As Exception
            ' Logged, then rethrown to the caller.
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub

#End Region

End Class
