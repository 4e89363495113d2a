' Recalculates the amounts in the breakdown detail tables of the form's report data, and builds
' the small header, footer and estimate tables that go with them. RecalculationUchiwakeDetailData
' fills unit prices and amounts for KousyuNbr 6 rows and sums them into the rows above.
' RecalculationUchiwake rounds the amounts at one chosen KousyuNbr level of reportData, sums those
' rounded values back into the levels with smaller KousyuNbr, and rounds the form's cost
' collections in place. Both roll-ups walk rows from last to first, so child rows, which have
' larger Nbr values, are settled before their parents read them. The header, footer and estimate
' methods each build DataTables whose names come from SetTableName.
Option Explicit On

Imports Tortalix.Standard.BaseClass
Imports Evdadex.DocumentPrint.Definition
Imports Tortalix.Standard.Utilities
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Common.DocumentPrint
Imports Tortalix.Standard.CommonFunctions
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Logging
Imports Evdadex.Operation


Namespace Forms

    Partial Public Class C0260Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region " 定数定義 "
        ''' <summary>
        ''' Font name written into the font column of the single header row that
        ''' MakeReportDataHeader builds.
        ''' </summary>
        Private Const FontName As String = "ＭＳ 明朝"

#End Region

#Region "定義定義"

#End Region

#Region " メンバー変数 "


        '2008/01/17 工事原価(1.直接工事費)の項目名を追加対応 --->>>>>
        '2008/01/17 工事原価(1.直接工事費)の項目名を追加対応 ---<<<<<

#End Region

#Region " プロパティ "
#End Region

#Region " コンストラクター "
#End Region

#Region " 小工種金額丸処理 "

        ''' <summary>
        ''' 小工種金額丸処理
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub RecalculationUchiwake(ByVal areaCnt As Integer)
            '2008/01/17 工事原価(1.直接工事費)の項目名を追加対応 --->>>>>
            Dim calckeihi As KeyValuePair(Of String, String)
            Dim komoku As KeyValuePair(Of String, String)
            Dim calckeihitemporary As KeyValuePair(Of String, String)
            '2008/01/17 工事原価(1.直接工事費)の項目名を追加対応 ---<<<<<
            Dim keyString As String = areaCnt.ToString.PadLeft(2, "0"c)
            Dim tableName As String = String.Empty
            Dim changeTable As String = String.Empty
            ' The details table is KU_DETAILS when ChangeTableOfCommon is 1 and KK_DETAILS for any
            ' other value. The same flag later decides which cost collections are rounded.
            tableName = "{0}_DETAILS"
            If _initData.ChangeTableOfCommon = 1 Then
                changeTable = "KU"
            Else
                changeTable = "KK"
            End If
            tableName = String.Format(tableName, changeTable)

            Dim temporary_DETAILS As New DataTable("WK_DETAILS")
            ' A full copy is taken before any amount is rewritten. The roll-up below reads a row's
            ' pre-rounding SumKingaku1 from it by Nbr when that row's children sum to zero.
            temporary_DETAILS = reportData.Tables(tableName).Copy()
            temporary_DETAILS.TableName = SetTableName(6)
            Dim maruFlg As Integer = 0
            Dim posFlg As Integer = 0

            Try

                ' WorkKubun sets the rounding mode and the starting level. "3" gives maruFlg 1
                ' (RO) and posFlg 3. "2" gives maruFlg 0 (TC), with posFlg taken from KosyuSu when
                ' ChangeTableOfCommon is 1 and 1 otherwise. Any other value returns and leaves
                ' every table unchanged.
                Select Case _workExpensesBasic(keyString).WorkKubun
                    Case "3"

                        maruFlg = 1
                        If _initData.ChangeTableOfCommon = 1 Then
                            If reportData.Tables(tableName).Rows(0)("meisyo").ToString.Substring(0, 1) = "直" Then
                                posFlg = 3
                            Else
                                posFlg = 3
                            End If
                        Else
                            posFlg = 3
                        End If
                    Case "2"

                        maruFlg = 0
                        If _initData.ChangeTableOfCommon = 1 Then
                            posFlg = _workExpensesBasic(keyString).KosyuSu
                        Else
                            posFlg = 1
                        End If

                    Case Else
                        Return
                End Select
                Dim workKousyuArray() As DataRow = Nothing
                Dim workKousyu As Integer = 0
                ' With ChangeTableOfCommon 1 the first search looks one level above posFlg, so
                ' WorkKubun "3" starts at KousyuNbr 2. Otherwise the search starts at posFlg
                ' itself.
                If _initData.ChangeTableOfCommon = 1 Then
                    workKousyu = posFlg - 1
                Else
                    workKousyu = posFlg
                End If
                workKousyuArray = reportData.Tables(tableName).Select("KousyuNbr=" & CStr(workKousyu))
                ' When nothing matches, posFlg steps down and the search repeats with posFlg
                ' itself, not posFlg - 1. Reaching 1 or less shows a warning and leaves
                ' workKousyuArray empty. That skips the rounding block, but the roll-up below
                ' still runs.
                While (workKousyuArray Is Nothing OrElse workKousyuArray.Count <= 0)

                    posFlg = posFlg - 1
                    If posFlg <= 1 Then
                        MsgBox("工種位置を確認してください。", MsgBoxStyle.Exclamation, "工種位置チェック")
                        Exit While
                    End If

                    workKousyuArray = reportData.Tables(tableName).Select("KousyuNbr=" & CStr(posFlg))
                End While

                ' workKousyu is reset to the final posFlg, not to the level that was searched. It
                ' is the bound the roll-up below uses.
                workKousyu = posFlg

                ' The level is stored in KosyuSu only when _initData.WorkKubun is 3. This tests
                ' _initData, not the WorkKubun read from _workExpensesBasic above.
                If _initData.WorkKubun = 3 Then
                    _initData.KosyuSu = workKousyu
                End If


                ' Running total of the rounded amounts of the selected rows. A total of exactly
                ' zero ends the method before any roll-up or cost rounding.
                Dim sumKingaku As Decimal = 0

                If workKousyuArray IsNot Nothing AndAlso workKousyuArray.Count > 0 Then

                    '作業費基礎導出
                    Dim constructionDetail As New ConstructionDetailEntity
                    Dim iSumKingaku As Decimal = 0
                    ' This repeats until the rounded total is positive. A zero or negative total
                    ' steps posFlg down, and when it reaches 1 a warning is shown and the loop ends.
                    While (sumKingaku <= 0)

                        For Each workKousyuArrayrow As DataRow In workKousyuArray

                            iSumKingaku = workKousyuArrayrow("SumKingaku1")


                            ' Only amounts with a positive remainder modulo 1000 are passed to TC
                            ' or RO with -2. For example, 1500 (remainder 500) is processed and
                            ' 2000 is kept as is. -1500 is also kept, because VB Mod takes the
                            ' dividend's sign and gives -500.
                            If (iSumKingaku Mod 1000 > 0) Then
                                If maruFlg = 0 Then
                                    '*** 端数処理（切り捨て）***
                                    iSumKingaku = OriginalFunctions.TC(iSumKingaku, -2)
                                Else
                                    '*** 端数処理（四捨五入）***
                                    iSumKingaku = OriginalFunctions.RO(iSumKingaku, -2)
                                End If
                            End If

                            ' Convert.ToInt64 on a Decimal rounds any remaining fraction to the
                            ' nearest whole number, ties to even, before the value is written
                            ' back.
                            constructionDetail.CulcKingaku1 = Convert.ToInt64(iSumKingaku)

                            constructionDetail.KeihiKbn = workKousyuArrayrow("KeihiKbn").ToString

                            sumKingaku = sumKingaku + iSumKingaku

                            ' Rows.Find looks the row up by the table's primary key, so the
                            ' details table must have one. The value overwrites both Kingaku1 and
                            ' SumKingaku1 of that row.
                            Dim workDetailRowRec As DataRow = reportData.Tables(tableName).Rows.Find(workKousyuArrayrow("Nbr").ToString())
                            If (workDetailRowRec IsNot Nothing) Then
                                workDetailRowRec("Kingaku1") = constructionDetail.CulcKingaku1
                                workDetailRowRec("SumKingaku1") = constructionDetail.CulcKingaku1
                            End If
                        Next

                        If (sumKingaku <= 0) Then
                            If posFlg = 1 Then
                                MsgBox("工種位置を確認してください。", MsgBoxStyle.Exclamation, "工種位置チェック")
                                Exit While
                            End If

                            posFlg = posFlg - 1
                        End If
                    End While

                    ' A negative total does not stop here and goes on to the roll-up. Only exactly
                    ' zero exits.
                    If sumKingaku = 0 Then Exit Sub
                End If
                Console.WriteLine(" 指定した工種の丸め合計金額　= " & sumKingaku)

                Dim targetNbr As Integer = 0
                Dim maxNbr As Integer = reportData.Tables(tableName).Rows.Count
                Dim WorkKousyuNbr As Integer = 0
                Dim ret As Object = Nothing

                ' Rows are walked from last to first, so each parent, which has a smaller Nbr than
                ' its children, is summed after those children were rewritten. Rows at KousyuNbr 6
                ' and 9 are never changed here.
                For recordNbr As Integer = reportData.Tables(tableName).Rows.Count - 1 To 0 Step -1
                    ' KousyuNbr is converted from its string form to an Integer implicitly, so a
                    ' non-numeric value throws, and the Catch logs and rethrows it.
                    WorkKousyuNbr = reportData.Tables(tableName).Rows(recordNbr)("KousyuNbr").ToString()
                    targetNbr = Integer.Parse(reportData.Tables(tableName).Rows(recordNbr)("Nbr").ToString())
                    Select Case WorkKousyuNbr
                        Case 6
                            Continue For
                        Case 9
                            Continue For
                    End Select

                    ' Only levels with a smaller KousyuNbr than workKousyu are recomputed. Rows at
                    ' or below workKousyu keep their values.
                    If WorkKousyuNbr < workKousyu Then

                        Dim detailRows() As DataRow
                        ' The next row of the same level, by ascending Nbr, bounds this row's
                        ' children; without one, the bound is the row count. For example, a
                        ' level-1 row at Nbr 10 followed by a level-1 row at Nbr 25 sums the
                        ' level-2 rows with Nbr 11 to 24.
                        detailRows = reportData.Tables(tableName).Select("KousyuNbr=" & CStr(WorkKousyuNbr) & " AND " & CStr(targetNbr) & " < Nbr", "Nbr")
                        If detailRows.Count > 0 Then
                            maxNbr = detailRows(0)("Nbr").ToString()    '検索対象の行の１つ下
                        Else
                            maxNbr = reportData.Tables(tableName).Rows.Count    '検索対象の行の１つ下
                        End If
                        Dim strWhere As String
                        strWhere = "KousyuNbr = " & CStr(WorkKousyuNbr + 1) & " and " & CStr(targetNbr) & " < Nbr and Nbr < " & CStr(maxNbr)

                        ret = reportData.Tables(tableName).Compute("Sum(SumKingaku1)", strWhere)
                        ' When IsNull reports the sum as null, it becomes 0. That sends the row
                        ' into the zero branch below unless the row sits directly above
                        ' workKousyu.
                        If IsNull(ret) Then
                            ret = 0
                        End If
                        ' Rows one level above workKousyu always take the child sum, even when
                        ' that sum is 0.
                        If WorkKousyuNbr = workKousyu - 1 Then
                            reportData.Tables(tableName).Rows(recordNbr)("Kingaku1") = ret
                            reportData.Tables(tableName).Rows(recordNbr)("SumKingaku1") = ret
                        ElseIf ret = 0 Then
                            ' A zero child sum at a higher level falls back to the row's own
                            ' pre-rounding SumKingaku1 from temporary_DETAILS, passed through TC
                            ' or RO with -2 when it is nonzero. Only SumKingaku1 is written;
                            ' Kingaku1 keeps its value.
                            Dim tempRows() As DataRow = temporary_DETAILS.Select("Nbr = " & reportData.Tables(tableName).Rows(recordNbr)("Nbr").ToString)
                            Dim sumWk As Decimal = 0
                            For Each tempRow As DataRow In tempRows
                                sumWk = tempRow("SumKingaku1").ToString
                                If sumWk <> 0 Then
                                    If maruFlg = 0 Then
                                        reportData.Tables(tableName).Rows(recordNbr)("SumKingaku1") = OriginalFunctions.TC(sumWk, -2)
                                    Else
                                        reportData.Tables(tableName).Rows(recordNbr)("SumKingaku1") = OriginalFunctions.RO(sumWk, -2)
                                    End If
                                End If
                            Next
                        Else
                            reportData.Tables(tableName).Rows(recordNbr)("Kingaku1") = ret
                            reportData.Tables(tableName).Rows(recordNbr)("SumKingaku1") = ret

                        End If
                    End If
                Next

                ' Sum of the workKousyu level after the roll-up. It is written to the console
                ' only.
                ret = reportData.Tables(tableName).Compute("Sum(SumKingaku1)", "KousyuNbr = " & CStr(workKousyu))

                Console.WriteLine(" 丸め後の１レベル合計金額　= " & ret)


                ' The last step rounds the form's cost collections in place. When
                ' ChangeTableOfCommon is 1 these are _directConstructionCosts1 and 2. Otherwise
                ' they are _commonTemporaryConstruction1 and 2, for every pair of komoku in pro.n
                ' and CalcKeihi key.
                If _initData.ChangeTableOfCommon = 1 Then
                    If maruFlg = 0 Then
                        Dim decimalParam As Integer = 0
                        For Each calckeihi In _calckeihiList.CalcKeihi
                            ' With TC, CalcKeihi keys below 7 use 1 and all others use -2. For
                            ' example, key "03" gives 1, while "07" and "12" give -2. A
                            ' non-numeric key makes CInt throw.
                            If CInt(calckeihi.Key) < 7 Then
                                decimalParam = 1
                            Else
                                decimalParam = -2
                            End If
                            _directConstructionCosts1(calckeihi) = OriginalFunctions.TC(_directConstructionCosts1(calckeihi), decimalParam)
                            _directConstructionCosts2(calckeihi) = OriginalFunctions.TC(_directConstructionCosts2(calckeihi), decimalParam)
                        Next
                    Else
                        ' With RO every key uses DocumentPrintDefinition.RoundParam.Param_2. These
                        ' collections are indexed by calckeihi.Key, not by the pair itself.
                        For Each calckeihi In _calckeihiList.CalcKeihi
                            '*** 端数処理（四捨五入）***
                            _directConstructionCosts1(calckeihi.Key) = OriginalFunctions.RO(_directConstructionCosts1(calckeihi.Key), DocumentPrintDefinition.RoundParam.Param_2)
                            _directConstructionCosts2(calckeihi.Key) = OriginalFunctions.RO(_directConstructionCosts2(calckeihi.Key), DocumentPrintDefinition.RoundParam.Param_2)
                        Next
                    End If
                Else
                    Dim pro As New DocumentPrintDefinition.Himoku
                    ' The TC branch passes 1 and the RO branch passes -2 for every komoku and key
                    ' pair.
                    If maruFlg = 0 Then
                        For Each komoku In pro.n
                            For Each calckeihitemporary In _calckeihiList.CalcKeihi
                                '*** 端数処理（切り捨て）***
                                _commonTemporaryConstruction1(komoku.Key, calckeihitemporary.Key) = OriginalFunctions.TC(_commonTemporaryConstruction1(komoku.Key, calckeihitemporary.Key), 1)
                                _commonTemporaryConstruction2(komoku.Key, calckeihitemporary.Key) = OriginalFunctions.TC(_commonTemporaryConstruction2(komoku.Key, calckeihitemporary.Key), 1)

                            Next
                        Next
                    Else
                        For Each komoku In pro.n
                            For Each calckeihitemporary In _calckeihiList.CalcKeihi
                                '*** 端数処理（四捨五入）***
                                _commonTemporaryConstruction1(komoku.Key, calckeihitemporary.Key) = OriginalFunctions.RO(_commonTemporaryConstruction1(komoku.Key, calckeihitemporary.Key), -2)
                                _commonTemporaryConstruction2(komoku.Key, calckeihitemporary.Key) = OriginalFunctions.RO(_commonTemporaryConstruction2(komoku.Key, calckeihitemporary.Key), -2)

                            Next
                        Next
                    End If
                End If

            Catch ex As Exception
                ' Errors are logged and rethrown to the caller. Because every change is made in
                ' place, a failure can leave reportData and the cost collections partly rewritten.
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub
#End Region

#Region "変更伝票明細　丸め前処理"

        ''' <summary>
        ''' 変更伝票明細　丸め前金額・数量設定処理
        ''' </summary>
        Private Sub RecalculationUchiwakeDetailData(ByRef data As DataTable)

            Try
                Dim workKousyuArray() As DataRow = Nothing
                ' Only KousyuNbr 6 rows get new unit prices and amounts. All other rows are filled
                ' by the summing loop further down.
                workKousyuArray = data.Select("KousyuNbr=6")

                If workKousyuArray IsNot Nothing AndAlso workKousyuArray.Count > 0 Then

                    '作業費基礎導出
                    Dim constructionDetail As New ConstructionDetailEntity

                    ' When FirstOrChange is 1, only the second side is computed, from Tanka2 and
                    ' Volume2, and it is held in the entity's "1" fields. Otherwise both sides are
                    ' computed. Each unit price goes through TrancateNumber with
                    ' TankaRateTextBoxEx.Text, and each amount goes through TrancateNumber with
                    ' that price and the volume.
                    For Each workKousyuArrayrow As DataRow In workKousyuArray
                        '変更前、変更後のどちらに数量と金額を設定するかのフラグにより項目の振り分け
                        If _initData.FirstOrChange = 1 Then
                            '2015/12/11　暫定～変更伝票作業費計上対応
                            constructionDetail.CulcTanka1 = CommonDocumentPrint.TrancateNumber(workKousyuArrayrow("Tanka2"), TankaRateTextBoxEx.Text)
                            constructionDetail.CulcKingaku1 = CommonDocumentPrint.TrancateNumber(constructionDetail.CulcTanka1.ToString(), workKousyuArrayrow("Volume2").ToString())
                        Else
                            constructionDetail.CulcTanka1 = CommonDocumentPrint.TrancateNumber(workKousyuArrayrow("Tanka1"), TankaRateTextBoxEx.Text)
                            constructionDetail.CulcKingaku1 = CommonDocumentPrint.TrancateNumber(constructionDetail.CulcTanka1.ToString(), workKousyuArrayrow("Volume1").ToString())
                            constructionDetail.CulcTanka2 = CommonDocumentPrint.TrancateNumber(workKousyuArrayrow("Tanka2"), TankaRateTextBoxEx.Text)
                            constructionDetail.CulcKingaku2 = CommonDocumentPrint.TrancateNumber(constructionDetail.CulcTanka2.ToString(), workKousyuArrayrow("Volume2").ToString())
                        End If

                        constructionDetail.KeihiKbn = workKousyuArrayrow("KeihiKbn").ToString

                        '工事原価計算を行う
                        Dim workDetailRowRec As DataRow = data.Rows.Find(workKousyuArrayrow("Nbr").ToString())
                        ' With FirstOrChange 1 the computed values land in Tanka2, Kingaku2 and
                        ' SumKingaku2, so the row's first-side columns stay unchanged.
                        If (workDetailRowRec IsNot Nothing) Then
                            '変更前、変更後のどちらに数量と金額を設定するかのフラグにより項目の振り分け
                            If _initData.FirstOrChange = 1 Then
                                '2015/12/11 暫定～変更伝票作業費計上対応
                                workDetailRowRec("Tanka2") = constructionDetail.CulcTanka1
                                workDetailRowRec("Kingaku2") = constructionDetail.CulcKingaku1
                                workDetailRowRec("SumKingaku2") = constructionDetail.CulcKingaku1
                            Else
                                workDetailRowRec("Tanka1") = constructionDetail.CulcTanka1
                                workDetailRowRec("Kingaku1") = constructionDetail.CulcKingaku1
                                workDetailRowRec("SumKingaku1") = constructionDetail.CulcKingaku1
                                workDetailRowRec("Tanka2") = constructionDetail.CulcTanka2
                                workDetailRowRec("Kingaku2") = constructionDetail.CulcKingaku2
                                workDetailRowRec("SumKingaku2") = constructionDetail.CulcKingaku2
                            End If

                            ' The string Kingaku fields are set from the computed amounts before
                            ' EditSikyuHinKingaku receives the entity with the row. That call is
                            ' made only when ChangeTableOfCommon is 1.
                            constructionDetail.Kingaku1 = constructionDetail.CulcKingaku1.ToString()
                            constructionDetail.Kingaku2 = constructionDetail.CulcKingaku2.ToString()

                            '行項目取得後、工種外の直接工事費の端数処理
                            If _initData.ChangeTableOfCommon = 1 Then
                                '基礎の内訳表の場合
                                EditSikyuHinKingaku(constructionDetail, workDetailRowRec)
                            Else
                                '中間内訳表の場合
                                'タブの「工事原価」を使用する
                            End If

                        End If
                    Next
                End If

                ' kingaku1 and kingaku2 carry the running totals of a run of KousyuNbr 6 rows,
                ' counted from the bottom up. middleNbr holds the KousyuNbr of the row processed
                ' just before, which is the row directly below.
                Dim targetNbr As Integer = 0
                Dim middleNbr As Integer = 0
                Dim maxNbr As Integer = data.Rows.Count
                Dim kingaku1 As Long = 0
                Dim kingaku2 As Long = 0
                Dim WorkKousyuNbr As Integer = 0
                Dim ret As Object = Nothing
                Dim ret2 As Object = Nothing
                Dim keihiKbn As String = String.Empty

                ' Walking from last to first lets the totals of the 6 rows and the lower-level
                ' sums be complete before the parent above them is written.
                For recordNbr As Integer = data.Rows.Count - 1 To 0 Step -1
                    WorkKousyuNbr = data.Rows(recordNbr)("KousyuNbr").ToString()
                    targetNbr = Integer.Parse(data.Rows(recordNbr)("Nbr").ToString())
                    Select Case WorkKousyuNbr
                        Case 6
                            '経費区分判定
                            keihiKbn = CommonDocumentPrint.JudgeExpensesCode(data.Rows(recordNbr)("KeihiKbn").ToString())

                            ' A blank code from JudgeExpensesCode leaves the row out of the
                            ' totals. If the row is the first 6 row of a run, the totals are also
                            ' cleared, so an earlier run's amounts are not carried into this one.
                            If String.IsNullOrEmpty(keihiKbn) Then
                                System.Console.WriteLine("経費区分変換エラー :" & data.Rows(recordNbr)("KeihiKbn").ToString)
                                If middleNbr < 6 Then
                                    kingaku1 = 0
                                    kingaku2 = 0
                                End If
                                Exit Select
                            End If

                            ' middleNbr below 6 marks the first 6 row of a run, which restarts the
                            ' totals; a row below with KousyuNbr 6 or more adds to them instead.
                            ' Codes are compared as strings, and "07" and above are left out, so
                            ' "06" counts while "07" and "10" do not.
                            If middleNbr < 6 Then
                                If keihiKbn >= "07" Then
                                    '仮設工事費
                                    kingaku1 = 0
                                    kingaku2 = 0
                                    Exit Select
                                Else
                                    '仮設工事費以外
                                    kingaku1 = Int(data.Rows(recordNbr)("SumKingaku1").ToString())      '数量 x 単価
                                    kingaku2 = Int(data.Rows(recordNbr)("SumKingaku2").ToString())      '数量 x 単価
                                End If
                            Else
                                If keihiKbn >= "07" Then
                                    '仮設工事費
                                    Exit Select
                                Else
                                    '仮設工事費以外
                                    kingaku1 += Int(data.Rows(recordNbr)("SumKingaku1").ToString())      '数量 x 単価
                                    kingaku2 += Int(data.Rows(recordNbr)("SumKingaku2").ToString())      '数量 x 単価
                                End If
                            End If
                            Exit Select
                        Case 9
                            Exit Select
                        Case Else
                            ' A row directly above a run of 6 rows takes the run's totals. For
                            ' example, take 6 rows at Nbr 21, 22 and 23, with codes "01", "08" and
                            ' "02" and SumKingaku1 values 100, 50 and 30, and Nbr 23 as the last
                            ' row. The total is 30 at Nbr 23, Nbr 22 is skipped, it reaches 130 at
                            ' Nbr 21, and the row at Nbr 20 gets 130.
                            If middleNbr = 6 Then
                                '前の工種が歩掛基礎の場合
                                If _initData.FirstOrChange = 1 Then
                                    '２次内訳の場合
                                    data.Rows(recordNbr)("Kingaku2") = kingaku2
                                    data.Rows(recordNbr)("SumKingaku2") = kingaku2
                                Else
                                    '1次内訳の場合
                                    data.Rows(recordNbr)("Kingaku1") = kingaku1
                                    data.Rows(recordNbr)("SumKingaku1") = kingaku1
                                    data.Rows(recordNbr)("Kingaku2") = kingaku2
                                    data.Rows(recordNbr)("SumKingaku2") = kingaku2
                                End If
                            Else
                                '前の工種が歩掛基礎以外の場合
                                Dim detailRows() As DataRow
                                ' The child range is found the same way as in
                                ' RecalculationUchiwake, but with no following sibling the bound
                                ' is the row count plus one. A child whose Nbr equals the row
                                ' count is then inside the range.
                                detailRows = data.Select("KousyuNbr=" & CStr(WorkKousyuNbr) & " AND " & CStr(targetNbr) & " < Nbr", "Nbr")
                                If detailRows.Count > 0 Then
                                    maxNbr = detailRows(0)("Nbr").ToString()    '検索対象の行の１つ下
                                Else
                                    maxNbr = data.Rows.Count + 1    '検索対象の行の１つ下
                                End If
                                Dim strWhere As String
                                strWhere = "KousyuNbr = " & CStr(WorkKousyuNbr + 1) & " and " & CStr(targetNbr) & " < Nbr and Nbr < " & CStr(maxNbr)

                                ' With FirstOrChange 1 only the second-side columns are summed and
                                ' written. A DBNull sum, from an empty range, leaves the row's
                                ' values untouched.
                                If _initData.FirstOrChange = 1 Then
                                    '２次内訳の場合
                                    ret2 = data.Compute("Sum(SumKingaku2)", strWhere)
                                    If Not IsDBNull(ret2) Then
                                        data.Rows(recordNbr)("Kingaku2") = ret2
                                        data.Rows(recordNbr)("SumKingaku2") = ret2
                                    End If
                                Else
                                    '１次内訳の場合
                                    ret = data.Compute("Sum(SumKingaku1)", strWhere)
                                    If Not IsDBNull(ret) Then
                                        data.Rows(recordNbr)("Kingaku1") = ret
                                        data.Rows(recordNbr)("SumKingaku1") = ret
                                    End If
                                    ret2 = data.Compute("Sum(SumKingaku2)", strWhere)
                                    If Not IsDBNull(ret2) Then
                                        data.Rows(recordNbr)("Kingaku2") = ret2
                                        data.Rows(recordNbr)("SumKingaku2") = ret2
                                    End If
                                End If
                            End If
                    End Select
                    ' middleNbr is recorded after every row, including 6 and 9 rows, so the next
                    ' row up sees this row's level.
                    middleNbr = WorkKousyuNbr
                    Console.WriteLine(data.Rows(recordNbr)("Nbr").ToString & " : min=" & CStr(targetNbr) & "middle=" & CStr(maxNbr) & "max=" & CStr(maxNbr))
                    Console.WriteLine(" 金額 　=　" & CStr(kingaku2))

                Next

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

        End Sub
#End Region

#Region " ヘッダー記事印字データ作成 "

        ''' <summary>
        ''' 内訳ヘッダー記事印字データ作成
        ''' </summary>
        ''' <returns>ヘッダーテーブル</returns>
        Private Function SetUchiwakeDataHeader() As DataTable

            ' The table is named by SetTableName(3), filled by MakeReportDataHeader and returned
            ' without being added to any DataSet here.
            Dim tblHeader As New DataTable(SetTableName(3))
            Try
                MakeReportDataHeader(tblHeader)
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
            Return tblHeader

        End Function

        ''' <summary>
        ''' ヘッダー記事の項目と値を設定
        ''' </summary>
        ''' <param name="data">ヘッダーテーブル</param>
        ''' <returns>処理結果</returns>
        Private Function MakeReportDataHeader(ByRef data As DataTable) As Boolean

            Try
                ' The table gets four columns and one row. The row has font FontName, and fontSize
                ' 10 stored as the string "10" because the column is String. page is True, and
                ' Adjust is left as DBNull.
                data.Columns.Add("font", GetType(String))
                data.Columns.Add("fontSize", GetType(String))
                data.Columns.Add("page", GetType(Boolean))
                data.Columns.Add("Adjust", GetType(String))
                Dim headerRow As DataRow = data.NewRow()
                headerRow("font") = FontName
                headerRow("fontSize") = 10
                headerRow("page") = True
                data.Rows.Add(headerRow)
            Catch ex As System.Data.Common.DbException
                Logger.WriteError(ex)
                Throw ex
            End Try
            ' Returns True once the row is added. A failure ends in an exception, never in False.
            Return True

        End Function

#End Region

#Region " フッター記事印字データ作成 "

        ''' <summary>
        ''' 内訳フッター記事印字データ作成
        ''' </summary>
        ''' <param name="data">帳票データ</param>
        ''' <param name="areaCnt">ページ(エリア)カウント</param>
        Private Sub SetUchiwakeDataFooter(ByRef data As DataSet, ByVal areaCnt As Integer)

            Try
                Dim BasisTableName As String = SetTableName(7)
                ' The page table name joins SetTableName(7), Temp and areaCnt, so each area gets
                ' its own footer table.
                Dim pageTableName As String = BasisTableName & Temp & areaCnt
                '既存データ削除
                RemoveTable(pageTableName)
                ' RemoveTable runs with this name first, because adding a table whose name already
                ' exists in a DataSet's Tables throws DuplicateNameException. The new table is
                ' added to data only when MakeReportDataFooterCenter returns True.
                Dim tblHeader As New DataTable(pageTableName)
                If MakeReportDataFooterCenter(tblHeader) Then
                    '内訳データ折り込み
                    data.Tables.Add(tblHeader)
                End If

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

        End Sub

#End Region

#Region " 見積書記入データ　作成処理 "

        ''' <summary>
        ''' 見積明細書　データ作成
        ''' </summary>
        Private Sub SelectMitumoriReport()

            '作業区分判定フラグ
            _initData.ChangeTableOfCommon = 0

            ' ChangeTableOfCommon is set to 0 just before this block. In RecalculationUchiwake any
            ' value other than 1 selects KK_DETAILS and the _commonTemporaryConstruction rounding.
            Try
                '再配置テーブル
                Dim reArrangeTable As New ArrayList

                ' The title and detail tables are added to reportData before SetMitumoriDataFooter
                ' receives reportData.
                reportData.Tables.Add(MakeMitumoriDataTitle())
                reportData.Tables.Add(MakeMitumoriDataDetailMain())
                SetMitumoriDataFooter(reportData)

            Catch ex As ArgumentException
                ' Only ArgumentException is logged here; any other exception passes to the caller
                ' unlogged.
                Logger.WriteError(ex)
                Throw ex

            End Try
        End Sub

#End Region

#Region "丸めデータ作成処理"
#End Region

#Region "公通計算対象行の加算処理"
#End Region


#Region "積上工種の追加処理"


#End Region
#Region "丸め前集約データ作成処理"

#End Region


#Region "丸め後データ作成処理"

#End Region

    End Class

End Namespace
