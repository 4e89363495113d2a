' Adds one amount into cost totals keyed by expense item and column, choosing the columns from
' single characters at fixed positions of the expense classification string keihiKbn. All three
' shared subs follow one pattern. Each adds the amount to column 00, then tests several
' independent conditions, and each condition that holds adds the amount to one column for both the
' given item and a summary row. The summary row is E in the business-loss sub and F in the two
' temporary-works subs. The overloads that take workArea use it as the outer key, so each work
' area keeps separate totals.
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Operation

Partial Public Class CommonDocumentPrint

#Region "項目毎の加算"
    ''' <summary>
    ''' 仮設工事費及び営業損失経費集計を作成する
    ''' </summary>
    ''' <param name="keihiKbn">経費区分（第２段目を参照とする）</param>
    ''' <param name="kingaku">金額</param>
    ''' <param name="himoku">費目</param>
    ''' <param name="commonTemporaryConstructionCosts">共通仮設工事費及び営業損失経費集計</param>
    ''' <remarks></remarks>
    Public Shared Sub CalcKasetsuBussinessLossExpensesCosts(ByRef commonTemporaryConstructionCosts As Dic4(Of String, String, String, Decimal), ByVal keihiKbn As String,
                              ByVal kingaku As Decimal, ByVal himoku As String, ByVal workArea As String)
        ' The conditions are not exclusive, so one amount can land in several columns, and the
        ' columns other than 00 need not sum to the 00 total. keihiKbn must have at least eight
        ' characters. The first If always evaluates Substring(2, 6), because And and Or here do
        ' not short-circuit, so a shorter value throws at that point. Example: "10000000" passes
        ' only the 11 and 1 tests, giving columns 00, 11 and 1 on both the item row and E.
        Dim flag As Boolean = False

        ' Column 00 takes every amount and is written before any character is tested, so an
        ' exception from a short keihiKbn still leaves 00 increased. If himoku is itself "E", each
        ' addition reaches the E row twice.
        Try
            ''//指定された費目の00欄金額を加算
            commonTemporaryConstructionCosts(workArea, himoku, "00") += kingaku
            ''//指定された費目の00欄金額を加算
            commonTemporaryConstructionCosts(workArea, "E", "00") += kingaku

            ''//経費区分の１段目にフラグが立っていれば集計値を加算する
            If (keihiKbn.Substring(0, 1) = "1" And keihiKbn.Substring(2, 6) = "000000") Or
                (keihiKbn.Substring(0, 1) = "3" And keihiKbn.Substring(7, 1) = "0") Or
                (keihiKbn.Substring(0, 1) = "4" And keihiKbn.Substring(7, 1) = "0") Or
                (keihiKbn.Substring(0, 1) = "7" And keihiKbn.Substring(7, 1) = "0") Then
                ''//費目の積上分に加算する
                commonTemporaryConstructionCosts(workArea, himoku, "11") += kingaku
                ''//費目の積上分に加算する
                commonTemporaryConstructionCosts(workArea, "E", "11") += kingaku

                ' Worked example for 11: "30100000" has first character 3 and eighth character 0,
                ' so it reaches 11. Its Substring(2, 6) is "100000", so it skips column 1 but
                ' reaches columns 3 and 7 below.
                flag = True
            End If

            ''//経費区分の１段目がフラグ'1':労務管理費対象経費」又は'7':共通仮設費対象経費（労災補償相当額控除後)である場合
            If keihiKbn.Substring(0, 1) = "1" And keihiKbn.Substring(2, 6) = "000000" Or
              keihiKbn.Substring(0, 1) = "7" And keihiKbn.Substring(2, 6) = "000000" Then
                ''//費目の労務管理費対象額に加算する
                commonTemporaryConstructionCosts(workArea, himoku, "1") += kingaku
                ''//費目の労務管理費対象額に加算する
                commonTemporaryConstructionCosts(workArea, "E", "1") += kingaku

                ' Column 1 requires Substring(2, 6) to be all zeros, so a 1 at any position from 2
                ' to 7 blocks it. "70000001" reaches column 1 here and column 8 below, but not 11,
                ' because its eighth character is 1.
                flag = True
            End If

            ''//経費区分の１段目がフラグ'2':産廃処分費」であればフラグが立っていることが確認できた時点で集計値を加算する
            If keihiKbn.Substring(0, 1) = "2" And keihiKbn.Substring(2, 6) = "000000" Then '20:産廃処分費
                ''//費目の経費区分が2に加算する
                commonTemporaryConstructionCosts(workArea, himoku, "2") += kingaku
                ''//費目の経費区分が2に加算する
                commonTemporaryConstructionCosts(workArea, "E", "2") += kingaku

                ' Column 2 uses the same all-zero test as column 1, with first character 2. A
                ' first character of 2 never reaches column 11 in this sub.
                flag = True
            End If

            ''//経費区分の2段目にフラグが立っていれば集計値を加算する'3:自社
            If keihiKbn.Substring(2, 1) = "1" Then '30:自社
                ''//費目の３に加算する
                commonTemporaryConstructionCosts(workArea, himoku, "3") += kingaku
                ''//費目の３に加算する
                commonTemporaryConstructionCosts(workArea, "E", "3") += kingaku

                ' Columns 3 to 6 read positions 2 to 5 on their own, whatever the first character
                ' is. They can therefore combine with 11 or 7, but never with columns 1 or 2,
                ' which demand those positions be 0.
                flag = True
            End If

            ''//経費区分の3段目にフラグフラグが立っていれば集計値を加算する'4:社内調定
            If keihiKbn.Substring(3, 1) = "1" Then '40:社内調定
                ''//費目の４に加算する
                commonTemporaryConstructionCosts(workArea, himoku, "4") += kingaku
                ''//費目の４に加算する
                commonTemporaryConstructionCosts(workArea, "E", "4") += kingaku

                flag = True
            End If

            ''//経費区分の4段目にフラグフラグが立っていれば集計値を加算する'5:設計事務所
            If keihiKbn.Substring(4, 1) = "1" Then '50:設計事務所
                ''//費目の５に加算する
                commonTemporaryConstructionCosts(workArea, himoku, "5") += kingaku
                ''//費目の５に加算する
                commonTemporaryConstructionCosts(workArea, "E", "5") += kingaku

                flag = True
            End If

            ''//経費区分の5段目にフラグフラグが立っていれば集計値を加算する'6:他取引先
            If keihiKbn.Substring(5, 1) = "1" Then '60:他取引先
                ''//費目の６に加算する
                commonTemporaryConstructionCosts(workArea, himoku, "6") += kingaku
                ''//費目の６に加算する
                commonTemporaryConstructionCosts(workArea, "E", "6") += kingaku

                flag = True
            End If

            ''//経費区分の1段目がフラグ'3':積上除外対象経費である場合
            If keihiKbn.Substring(0, 1) = "3" Then '30:積上除外対象経費
                ''//費目の積上除外対象経費額に加算する
                commonTemporaryConstructionCosts(workArea, himoku, "7") += kingaku
                ''//費目の積上除外対象経費額に加算する
                commonTemporaryConstructionCosts(workArea, "E", "7") += kingaku

                ' Column 7 takes every amount whose first character is 3, regardless of the eighth
                ' character that gates column 11 for that case.
                flag = True
            End If

            ''//経費区分の8段目にフラグが立っていれば集計値を加算する'9:共通仮設費（率分）(積上分)
            If keihiKbn.Substring(7, 1) = "1" Then
                ''//費目の８に加算する
                commonTemporaryConstructionCosts(workArea, himoku, "8") += kingaku
                ''//費目の８に加算する
                commonTemporaryConstructionCosts(workArea, "E", "8") += kingaku

                ' Column 8 is the only test that needs position 7 to be 1. For first characters 3,
                ' 4 and 7, that same value excludes column 11, which needs position 7 to be 0.
                flag = True
            End If

        Catch ex As Exception
            ' Logs the failure and rethrows it to the caller; any columns already added before the
            ' failure stay added.
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' 仮設工事費及び営業損失経費集計を作成する
    ''' </summary>
    ''' <param name="keihiKbn">経費区分（第２段目を参照とする）</param>
    ''' <param name="kingaku">金額</param>
    ''' <param name="himoku">費目</param>
    ''' <param name="commonTemporaryConstructionCosts">共通仮設工事費及び営業損失経費集計</param>
    ''' <remarks></remarks>
    Public Shared Sub CalcKasetsuExpensesCosts(ByRef commonTemporaryConstructionCosts As Dic3(Of String, String, Decimal), ByVal keihiKbn As String,
                              ByVal kingaku As Decimal, ByVal himoku As String)
        ' Uses the same column layout as the business-loss sub, but with summary row F and
        ' different rules. Characters at indexes 1 and 6 are never read here. Columns 1 and 2 test
        ' individual positions rather than an all-zero run. The highest index read is 7, so
        ' keihiKbn still needs at least eight characters, or the first If throws.
        Dim flag As Boolean = False

        ' As in the other subs, column 00 is increased first and unconditionally.
        Try
            ''//指定された費目の00欄金額を加算
            commonTemporaryConstructionCosts(himoku, "00") += kingaku
            ''//指定された費目の00欄金額を加算
            commonTemporaryConstructionCosts("F", "00") += kingaku

            ''//経費区分の１段目が'01':国土交通省工事」かつ経費区分の2/4段目がフラグ'1:代理請求」が立っていれば集計値を加算する
            ''//又は、経費区分の１段目が'02':委託工事」かつ経費区分の第2段目がフラグ'1:代理請求」が立っていれば集計値を加算する
            ''//又は、経費区分の１段目が'30:自社」であれば集計値を加算する
            ''//又は、経費区分の１段目が'40:社内調定」与えかつ経費区分の第2/4段目がフラグ'1:共通仮設費対象経費」が立っていれば集計値を加算する
            ''//又は、経費区分の第１段目が'94：共通仮設費（他取引先）'、又は’47：設計事務所’であり積上除外分ではない経費区分に加算する
            If (keihiKbn.Substring(0, 1) = "1" And (keihiKbn.Substring(2, 1) = "1" Or keihiKbn.Substring(3, 1) = "1")) Or
                (keihiKbn.Substring(0, 1) = "2" And keihiKbn.Substring(2, 1) = "1") Or
                (keihiKbn.Substring(0, 1) = "3") Or
                (keihiKbn.Substring(0, 1) = "4" And (keihiKbn.Substring(2, 1) = "1" Or keihiKbn.Substring(3, 1) = "1") And keihiKbn.Substring(7, 1) = "0") Or
                (keihiKbn.Substring(0, 1) = "7" And (keihiKbn.Substring(4, 1) = "1" Or keihiKbn.Substring(5, 1) = "1") And keihiKbn.Substring(7, 1) = "0") Then
                ' Column 11 accepts a first character of 3 on its own. A first character of 1
                ' needs position 2 or 3 set, and 2 needs position 2. A first character of 4 needs
                ' position 2 or 3 with position 7 at 0, and 7 needs position 4 or 5 with position
                ' 7 at 0. Example: "40010001" fails because position 7 is 1, yet it reaches
                ' columns 4 and 8.
                commonTemporaryConstructionCosts(himoku, "11") += kingaku
                commonTemporaryConstructionCosts("F", "11") += kingaku

                flag = True
            End If

            ''//経費区分の第1段目がフラグ'1:国土交通省工事」かつ経費区分の第2/4段目がフラグ'1：共通仮設費対象経費」が立っていれば集計値を加算する
            ''//又は'7:共通仮設費対象経費（労災額控除後）'が立っている経費区分の場合
            If (keihiKbn.Substring(0, 1) = "1" And (keihiKbn.Substring(2, 1) = "1" Or keihiKbn.Substring(3, 1) = "1")) Or
             (keihiKbn.Substring(0, 1) = "7" And (keihiKbn.Substring(2, 1) = "1" Or keihiKbn.Substring(3, 1) = "1")) Then
                ' Column 1 shares the first-character-1 clause of column 11, so "10100000" adds to
                ' 00, 11, 1 and 3. A first character of 7 reaches column 1 through positions 2 or
                ' 3, but reaches column 11 only through positions 4 or 5.
                commonTemporaryConstructionCosts(himoku, "1") += kingaku
                commonTemporaryConstructionCosts("F", "1") += kingaku

                flag = True
            End If

            ''//経費区分の1段目がフラグ'2:「委託工事」かつ経費区分の第2/4段目がフラグ'1：共通仮設費対象経費」が立っていれば集計値を加算する
            If (keihiKbn.Substring(0, 1) = "2" And keihiKbn.Substring(2, 1) = "1") Then
                ' Column 2 uses exactly the first-character-2 clause of column 11. Every amount in
                ' column 2 is therefore also in 11, and through position 2 also in column 3.
                commonTemporaryConstructionCosts(himoku, "2") += kingaku
                commonTemporaryConstructionCosts("F", "2") += kingaku

                flag = True
            End If

            ''//経費区分の第2段目がフラグ'1：自社」が立っていれば集計値を加算する
            If (keihiKbn.Substring(2, 1) = "1") Then
                ' Columns 3 to 6 read positions 2 to 5 on their own, whatever the first character
                ' is, so they overlap freely with columns 11, 1 and 2.
                commonTemporaryConstructionCosts(himoku, "3") += kingaku
                commonTemporaryConstructionCosts("F", "3") += kingaku

                flag = True
            End If

            ''//経費区分の4段目にフラグが立っていたら集計値を加算する
            If keihiKbn.Substring(3, 1) = "1" Then
                commonTemporaryConstructionCosts(himoku, "4") += kingaku
                commonTemporaryConstructionCosts("F", "4") += kingaku

                flag = True
            End If

            ''//経費区分の5段目にフラグが立っていれば集計値を加算する
            If keihiKbn.Substring(4, 1) = "1" Then
                commonTemporaryConstructionCosts(himoku, "5") += kingaku
                commonTemporaryConstructionCosts("F", "5") += kingaku

                flag = True
            End If

            ''//経費区分の6段目にフラグが立っていれば集計値を加算する
            If keihiKbn.Substring(5, 1) = "1" Then
                commonTemporaryConstructionCosts(himoku, "6") += kingaku
                commonTemporaryConstructionCosts("F", "6") += kingaku

                flag = True
            End If

            ''//経費区分の1段目がフラグ'3:積上除外対象経費'
            If keihiKbn.Substring(0, 1) = "3" Then
                ' Column 7 and column 11 both accept any first character of 3, so such amounts
                ' always appear in both.
                commonTemporaryConstructionCosts(himoku, "7") += kingaku
                commonTemporaryConstructionCosts("F", "7") += kingaku

                flag = True
            End If

            ''//経費区分の8段目にフラグが立っていれば集計値を加算する
            If keihiKbn.Substring(7, 1) = "1" Then
                ' Column 8 needs position 7 set. That blocks the first-character-4 and
                ' first-character-7 clauses of column 11, but not the 1, 2 or 3 clauses.
                commonTemporaryConstructionCosts(himoku, "8") += kingaku
                commonTemporaryConstructionCosts("F", "8") += kingaku

                flag = True
            End If

        Catch ex As Exception
            ' Logs and rethrows; totals added before the failure remain.
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' 仮設工事費及び営業損失経費集計を作成する
    ''' </summary>
    ''' <param name="keihiKbn">経費区分（第２段目を参照とする）</param>
    ''' <param name="kingaku">金額</param>
    ''' <param name="himoku">費目</param>
    ''' <param name="commonTemporaryConstructionCosts">共通仮設工事費及び営業損失経費集計</param>
    ''' <remarks></remarks>
    Public Shared Sub CalcKasetsuExpensesCosts(ByRef commonTemporaryConstructionCosts As Dic4(Of String, String, String, Decimal), ByVal keihiKbn As String,
                              ByVal kingaku As Decimal, ByVal himoku As String, ByVal workArea As String)
        ' Applies the same rules and columns as the two-key overload, but nests everything under
        ' workArea, so each work area accumulates separately. The F summary row is also kept per
        ' work area, so no total across work areas is built here.
        Dim flag As Boolean = False

        ' Column 00 is increased before any character is tested. With a keihiKbn shorter than
        ' eight characters, the first If throws after this, leaving only 00 changed for that work
        ' area.
        Try
            ''//指定された費目の00欄金額を加算
            commonTemporaryConstructionCosts(workArea, himoku, "00") += kingaku
            ''//指定された費目の00欄金額を加算
            commonTemporaryConstructionCosts(workArea, "F", "00") += kingaku

            ''//経費区分の１段目が'01':国土交通省工事」かつ経費区分の2/4段目がフラグ'1:代理請求」が立っていれば集計値を加算する
            ''//又は、経費区分の１段目が'02':委託工事」かつ経費区分の第2段目がフラグ'1:代理請求」が立っていれば集計値を加算する
            ''//又は、経費区分の１段目が'30:自社」であれば集計値を加算する
            ''//又は、経費区分の１段目が'40:社内調定」与えかつ経費区分の第2/4段目がフラグ'1:共通仮設費対象経費」が立っていれば集計値を加算する
            ''//又は、経費区分の第１段目が'94：共通仮設費（他取引先）'、又は’47：設計事務所’であり積上除外分ではない経費区分に加算する
            If (keihiKbn.Substring(0, 1) = "1" And (keihiKbn.Substring(2, 1) = "1" Or keihiKbn.Substring(3, 1) = "1")) Or
               (keihiKbn.Substring(0, 1) = "2" And keihiKbn.Substring(2, 1) = "1") Or
               (keihiKbn.Substring(0, 1) = "3") Or
               (keihiKbn.Substring(0, 1) = "4" And (keihiKbn.Substring(2, 1) = "1" Or keihiKbn.Substring(3, 1) = "1") And keihiKbn.Substring(7, 1) = "0") Or
               (keihiKbn.Substring(0, 1) = "7" And (keihiKbn.Substring(4, 1) = "1" Or keihiKbn.Substring(5, 1) = "1") And keihiKbn.Substring(7, 1) = "0") Then
                ' Example: "30000000" reaches columns 11 and 7 under the given workArea, and no
                ' other work area's totals change.
                commonTemporaryConstructionCosts(workArea, himoku, "11") += kingaku
                commonTemporaryConstructionCosts(workArea, "F", "11") += kingaku

                flag = True
            End If

            ''//' 経費区分の第1段目がフラグ'1:国土交通省工事」かつ経費区分の第2/4段目がフラグ'1：共通仮設費対象経費」が立っていれば集計値を加算する
            ''//又は'7:共通仮設費対象経費（労災額控除後）'が立っている経費区分に加算する
            If (keihiKbn.Substring(0, 1) = "1" And (keihiKbn.Substring(2, 1) = "1" Or keihiKbn.Substring(3, 1) = "1")) Or
              (keihiKbn.Substring(0, 1) = "7" And (keihiKbn.Substring(2, 1) = "1" Or keihiKbn.Substring(3, 1) = "1")) Then
                ' "70100000" reaches column 1 through position 2, but not column 11, because its
                ' clause for 7 looks only at positions 4 and 5.
                commonTemporaryConstructionCosts(workArea, himoku, "1") += kingaku
                commonTemporaryConstructionCosts(workArea, "F", "1") += kingaku

                flag = True
            End If

            ''//経費区分の1段目がフラグ'2:「委託工事」かつ経費区分の第2/4段目がフラグ'1：共通仮設費対象経費」が立っていれば集計値を加算する
            If (keihiKbn.Substring(0, 1) = "2" And keihiKbn.Substring(2, 1) = "1") Then
                commonTemporaryConstructionCosts(workArea, himoku, "2") += kingaku
                commonTemporaryConstructionCosts(workArea, "F", "2") += kingaku

                flag = True
            End If

            ''//経費区分の第2段目がフラグ'1：自社」が立っていれば集計値を加算する
            If (keihiKbn.Substring(2, 1) = "1") Then
                commonTemporaryConstructionCosts(workArea, himoku, "3") += kingaku
                commonTemporaryConstructionCosts(workArea, "F", "3") += kingaku

                flag = True
            End If

            ''//経費区分の4段目にフラグが立っていたら集計値を加算する
            If keihiKbn.Substring(3, 1) = "1" Then
                commonTemporaryConstructionCosts(workArea, himoku, "4") += kingaku
                commonTemporaryConstructionCosts(workArea, "F", "4") += kingaku

                flag = True
            End If

            ''//経費区分の5段目にフラグが立っていれば集計値を加算する
            If keihiKbn.Substring(4, 1) = "1" Then
                commonTemporaryConstructionCosts(workArea, himoku, "5") += kingaku
                commonTemporaryConstructionCosts(workArea, "F", "5") += kingaku

                flag = True
            End If

            ''//経費区分の6段目にフラグが立っていれば集計値を加算する
            If keihiKbn.Substring(5, 1) = "1" Then
                commonTemporaryConstructionCosts(workArea, himoku, "6") += kingaku
                commonTemporaryConstructionCosts(workArea, "F", "6") += kingaku

                flag = True
            End If

            ''//経費区分の1段目がフラグ'3:積上除外対象経費'
            If keihiKbn.Substring(0, 1) = "3" Then
                commonTemporaryConstructionCosts(workArea, himoku, "7") += kingaku
                commonTemporaryConstructionCosts(workArea, "F", "7") += kingaku

                flag = True
            End If

            ''//経費区分の8段目にフラグが立っていれば集計値を加算する
            If keihiKbn.Substring(7, 1) = "1" Then
                commonTemporaryConstructionCosts(workArea, himoku, "8") += kingaku
                commonTemporaryConstructionCosts(workArea, "F", "8") += kingaku

                flag = True
            End If

        Catch ex As Exception
            ' Logs the error and rethrows it to the caller.
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub
#End Region

End Class
