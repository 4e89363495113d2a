' Builds the breakdown detail table in the print dataset and recalculates its amounts.
' GetDetailData fetches the rows. EditUchiwakeDetailData maps each fetched row onto a
' ConstructionDetailEntity, and SetUchiwakeDetailData appends that entity to a table whose columns
' SetUchiwakeDataColumn defines. SetUchiwakeTotalData appends a direct construction cost total
' row. RecalculationUchiwakeDetailData rounds amounts at one KousyuNbr level and rolls subtotals
' up into shallower heading rows, then rounds the shared cost collections that
' ClearCommonTemporaryConstruction zeroes. All of them work on the form's reportData, _initData,
' _calckeihiList and cost fields, with table names prefixed by ChangeTableOfCommon.
Imports Tortalix.Standard
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.CommonFunctions
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Utilities.Parse
Imports Evdadex.Common
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Definition.DocumentPrintDefinition
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Operation
Imports Tortalix.Standard.Logging


Namespace Forms
    Partial Public Class C0230Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

        '共通

        '内訳一覧表

        '内訳明細書、積算基準データ、労務データ


        Private Sub RecalculationUchiwakeDetailData()
            ' The detail table is "KU_DETAILS" when ChangeTableOfCommon is 1 and "KK_DETAILS" for
            ' any other value, unlike SetTableName, which maps 0 to "M".
            Dim tableName As String = String.Empty, changeTable As String = String.Empty
            tableName = "{0}_DETAILS"
            If _initData.ChangeTableOfCommon = 1 Then
                changeTable = "KU"
            Else
                changeTable = "KK"
            End If

            '置き換え後のテーブル名を設定
            tableName = String.Format(tableName, changeTable)

            ' An empty table leaves nothing to recalculate, and this check also guards the Rows(0)
            ' read below.
            If reportData.Tables(tableName).Rows.Count = 0 Then
                Return
            End If

            ' The new table is replaced at once by a copy, so calc keeps the amounts from before
            ' recalculation. They are read later to restore headings whose children sum to zero.
            ' SetTableName(6) never removes a dataset table, and calc is not added to reportData
            ' here.
            Dim calc As New DataTable("WK_DETAILS")

            '再計算前のデータ
            calc = reportData.Tables(tableName).Copy()
            calc.TableName = SetTableName(6)

            Dim maru As Integer = 0
            Dim kouchiStart As Integer = 0

            Try
                ' WorkKubun picks the rounding function and the start level: "3" sets maru 1 (RO)
                ' and "2" sets maru 0 (TC). Any other value returns and leaves the data unchanged.
                Select Case _initData.WorkKubun
                    Case "3"
                        maru = 1
                        If _initData.ChangeTableOfCommon = 1 Then
                            ' If the first row's Himoku1 starts with 直, level 3 is used, otherwise
                            ' level 2. An empty Himoku1 makes Substring throw, which the Catch
                            ' logs and rethrows.
                            If reportData.Tables(tableName).Rows(0)("Himoku1").ToString().Substring(0, 1) = "直" Then
                                kouchiStart = 3
                            Else
                                kouchiStart = 2
                            End If
                        Else
                            kouchiStart = 3
                        End If
                    Case "2"
                        maru = 0
                        If _initData.ChangeTableOfCommon = 1 Then
                            ' For KU tables the start level comes from the value selected in
                            ' HasuComboBoxEx1.
                            kouchiStart = CInt(HasuComboBoxEx1.SelectedValue)
                        Else
                            kouchiStart = 1
                        End If
                    Case Else
                        Return
                End Select

                Dim rec As DataRow() = Nothing
                Dim kouchiNbr As Integer = 0
                ' Both branches assign the same value. kouchiNbr fixes the level for the Select
                ' below and for the roll-up test later, and it does not follow later changes to
                ' kouchiStart.
                If _initData.ChangeTableOfCommon = 1 Then
                    kouchiNbr = kouchiStart
                Else
                    kouchiNbr = kouchiStart
                End If
                ' Only rows at exactly this level are rounded and summed.
                rec = reportData.Tables(tableName).Select("KousyuNbr=" & kouchiNbr)

                Dim sumKingaku As Decimal = 0   '直工事費の計算
                If rec IsNot Nothing AndAlso rec.Count > 0 Then
                    Dim ent As New ConstructionDetailEntity
                    Dim kingaku As Decimal = 0
                    ' The pass repeats while the total is zero (a negative total ends it). On a zero
                    ' total the start level moves up by one, and at level 1 the user is warned and
                    ' the loop stops.
                    Do While sumKingaku = 0
                        For Each row As DataRow In rec
                            kingaku = CDec(row("SumKingaku1"))
                            ' For example, 123456 Mod 1000 = 456, so that amount goes to TC or RO
                            ' with -2, while 123000 gives 0 and is kept as is. A negative amount
                            ' gives a remainder that is not positive, so it is not rounded.
                            If kingaku Mod 1000 > 0 Then
                                If maru = 0 Then
                                    kingaku = OriginalFunctions.TC(kingaku, -2)
                                Else
                                    kingaku = OriginalFunctions.RO(kingaku, -2)
                                End If
                            End If
                            ' CLng turns the rounded Decimal into the Long written back to the
                            ' table, while sumKingaku adds the Decimal value itself.
                            ent.CulcKingaku1 = CLng(kingaku)
                            ent.KeihiKbn = row("KeihiKbn").ToString
                            sumKingaku += kingaku
                            ' Find relies on the Nbr primary key set in SetUchiwakeDataColumn. A
                            ' row with no match is not updated, though its amount still counts
                            ' toward sumKingaku.
                            Dim findRow As DataRow = reportData.Tables(tableName).Rows.Find(New Object() {row("Nbr").ToString})
                            If findRow IsNot Nothing Then
                                findRow("Kingaku1") = ent.CulcKingaku1
                                findRow("SumKingaku1") = ent.CulcKingaku1
                            End If
                        Next
                        If sumKingaku = 0 Then
                            If kouchiStart = 1 Then
                                MsgBox("工種位置を確認してください。", MsgBoxStyle.Exclamation, "工種位置チェック")
                                Exit Do
                            End If
                            kouchiStart -= 1
                        End If
                    Loop
                    If sumKingaku = 0 Then
                        Return
                    End If
                End If

                '再計算
                Dim nbr As Integer = 0
                ' The row count serves as the default upper Nbr bound of a heading's range.
                Dim afterKousyuNbr As Integer = reportData.Tables(tableName).Rows.Count
                Dim preKousyuNbr As Integer = 0
                Dim subtotal As Object = Nothing

                ' Walking from the last row back means deeper headings get their totals before a
                ' shallower heading reads them. A level-1 heading therefore sums level-2 rows that
                ' are already updated.
                For i As Integer = reportData.Tables(tableName).Rows.Count - 1 To 0 Step -1
                    preKousyuNbr = CInt(reportData.Tables(tableName).Rows(i)("KousyuNbr").ToString())
                    nbr = Integer.Parse(reportData.Tables(tableName).Rows(i)("Nbr").ToString())
                    Select Case preKousyuNbr
                        ' Rows at level 6 are detail lines, as EditUchiwakeDetailData maps them,
                        ' and keep their rounded amounts.
                        Case 6
                            Continue For

                        Case 9  'マル適対応=9は集約を行わない
                            Continue For
                    End Select

                    '集計開始位置と終了位置を求める(現工種番号、前明細番号より大きい明細番号なかで最小の明細番号まで集計）
                    If preKousyuNbr < kouchiNbr Then
                        '明細の集計合計をセット
                        Dim sumRec As DataRow() = reportData.Tables(tableName).Select("KousyuNbr=" & preKousyuNbr & " AND " & nbr & " < Nbr", "Nbr")
                        ' The first later row at the same level closes the range. For example, a
                        ' level-1 heading at Nbr 10 whose next level-1 row is Nbr 25 covers
                        ' children Nbr 11 to 24. With no later sibling, the row count is used as
                        ' the bound.
                        If sumRec.Count > 0 Then
                            afterKousyuNbr = CInt(sumRec(0)("Nbr").ToString())
                        Else
                            afterKousyuNbr = reportData.Tables(tableName).Rows.Count
                        End If

                        '集計する金額を求める
                        Dim targetKouchiKousyuNbr As String = "KousyuNbr = " & (preKousyuNbr + 1) & " and " & nbr & " < Nbr and Nbr < " & afterKousyuNbr
                        ' Only rows exactly one level deeper are summed. Each heading adds its
                        ' direct children, which already hold their own rolled-up totals.
                        subtotal = reportData.Tables(tableName).Compute("Sum(SumKingaku1)", targetKouchiKousyuNbr)

                        ' A sum over no matching rows is treated as 0, so the zero-subtotal branch
                        ' below handles it.
                        If IsNull(subtotal) Then
                            subtotal = 0
                        End If

                        If preKousyuNbr = kouchiNbr Then
                            reportData.Tables(tableName).Rows(i)("Kingaku1") = subtotal    '一括表示のテーブルの金額
                            reportData.Tables(tableName).Rows(i)("SumKingaku1") = subtotal
                        Else
                            ' With a zero subtotal, the heading takes its SumKingaku1 from calc,
                            ' rounded the same way, if that value is non-zero. Kingaku1 is left
                            ' unchanged in this branch.
                            If subtotal = 0 Then
                                Dim res As DataRow() = calc.Select("Nbr = " & reportData.Tables(tableName).Rows(i)("Nbr").ToString)
                                Dim subTotalKingaku As Decimal = 0
                                For Each row As DataRow In res
                                    subTotalKingaku = CDec(row("SumKingaku1").ToString)
                                    If subTotalKingaku <> 0 Then
                                        If maru = 0 Then
                                            reportData.Tables(tableName).Rows(i)("SumKingaku1") = OriginalFunctions.TC(subTotalKingaku, -2)    '計算する
                                        Else
                                            reportData.Tables(tableName).Rows(i)("SumKingaku1") = OriginalFunctions.RO(subTotalKingaku, -2)    '計算する
                                        End If
                                    End If
                                Next
                            Else
                                ' A non-zero subtotal replaces both the display column and the sum
                                ' column.
                                reportData.Tables(tableName).Rows(i)("Kingaku1") = subtotal    '一括表示のテーブルの金額
                                reportData.Tables(tableName).Rows(i)("SumKingaku1") = subtotal
                            End If
                        End If
                    End If
                Next

                reportData.Tables(tableName).Compute("Sum(SumKingaku1)", "KousyuNbr = " & kouchiNbr)
                ' KU rounds _directConstructionCosts once for each CalcKeihi key. Under TC, keys
                ' below 7 use digits 1 and others -2, so "05" uses 1 and "12" uses -2. CInt throws
                ' on a key that is not numeric. Under RO every key uses RoundParam.Param_2.
                If _initData.ChangeTableOfCommon = 1 Then
                    If maru = 0 Then
                        Dim digits As Integer = 0
                        For Each calkKei As KeyValuePair(Of String, String) In _calckeihiList.CalcKeihi
                            If CInt(calkKei.Key) < 7 Then
                                digits = 1
                            Else
                                digits = -2
                            End If
                            _directConstructionCosts(calkKei.Key) = OriginalFunctions.TC(_directConstructionCosts(calkKei.Key), digits)
                        Next
                    Else
                        For Each calkKei As KeyValuePair(Of String, String) In _calckeihiList.CalcKeihi
                            _directConstructionCosts(calkKei.Key) = OriginalFunctions.RO(_directConstructionCosts(calkKei.Key), RoundParam.Param_2)
                        Next
                    End If
                Else
                    ' Otherwise _commonTemporaryConstruction is rounded for each Himoku.n key
                    ' crossed with each CalcKeihi key, with TC at 1 or RO at -2.
                    Dim himoku As New Himoku
                    If maru = 0 Then            '丸め処理無し
                        '工事工種分繰り返し
                        For Each hm As KeyValuePair(Of String, String) In himoku.n
                            '経費分繰り返し
                            For Each ck As KeyValuePair(Of String, String) In _calckeihiList.CalcKeihi
                                _commonTemporaryConstruction(hm.Key, ck.Key) = OriginalFunctions.TC(_commonTemporaryConstruction(hm.Key, ck.Key), 1)
                            Next
                        Next
                    Else
                        '工事工種分繰り返し
                        For Each hm As KeyValuePair(Of String, String) In himoku.n
                            '経費分繰り返し
                            For Each ck As KeyValuePair(Of String, String) In _calckeihiList.CalcKeihi
                                _commonTemporaryConstruction(hm.Key, ck.Key) = OriginalFunctions.RO(_commonTemporaryConstruction(hm.Key, ck.Key), -2)
                            Next
                        Next
                    End If

                End If

            Catch ex As Exception
                ' Errors are logged and rethrown so the caller still sees the failure. Every
                ' method here follows this pattern.
                Logger.WriteError(ex)
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' データセットテーブル名の取得
        ''' </summary>
        Private Function SetTableName(ByVal Category As Integer) As String
            Dim result As String = String.Empty
            Dim defaultTableName As String = String.Empty
            Dim changeTable As String = String.Empty

            ' For example, Category 2 with ChangeTableOfCommon 1 gives "KU_DETAILS". An unlisted
            ' Category gives an empty string, and an unlisted ChangeTableOfCommon gives names such
            ' as "_DETAILS".
            Select Case Category
                Case 1 : defaultTableName = "{0}_HEADER"
                Case 2 : defaultTableName = "{0}_DETAILS"
                Case 3 : defaultTableName = "{0}_HEADERRIGHT"
                Case 4 : defaultTableName = "{0}_FOOTERRIGHT"
                Case 5 : defaultTableName = "{0}_FOOTERLEFT"
                Case 6 : defaultTableName = "{0}_DETAILS_BEFORE_ROUNDING"
            End Select

            Select Case _initData.ChangeTableOfCommon
                Case 0
                    changeTable = "M"
                Case 1
                    changeTable = "KU"
                Case 2
                    changeTable = "KK"
            End Select

            '置き換え後のテーブル名を設定
            result = String.Format(defaultTableName, changeTable)

            ' Categories other than 6 drop any dataset table of the same name, so the caller can
            ' add a new table under that name without a duplicate-name error. Exit For stops the
            ' loop right after Remove changes the collection.
            If Category <> 6 Then
                'すでに存在している同名テーブルを削除
                For i As Integer = 0 To reportData.Tables.Count - 1
                    If reportData.Tables(i).TableName = result Then
                        reportData.Tables.Remove(result)
                        Exit For
                    End If
                Next
            End If

            Return result
        End Function

        ''' <summary>
        ''' 内訳データテーブルカラム定義
        ''' </summary>
        Private Sub SetUchiwakeDataColumn(ByRef data As DataTable)
            Try
                data.Columns.Add("Indent", GetType(String)) '字下げフラグ
                ' Nbr becomes the primary key, which lets Rows.Find in the recalculation work and
                ' makes Rows.Add reject a duplicate Nbr.
                Dim nbr As DataColumn = data.Columns.Add("Nbr", GetType(Integer))
                data.Columns.Add("KousyuNbr", GetType(Integer))
                data.Columns.Add("Himoku1", GetType(String))
                data.Columns.Add("Himoku2", GetType(String))
                data.Columns.Add("Volume1", GetType(String))
                data.Columns.Add("Tani", GetType(String))
                data.Columns.Add("Tanka1", GetType(String))
                data.Columns.Add("Kingaku1", GetType(String))
                ' Amounts are kept twice: as strings for display and as Decimal sum columns,
                ' because DataTable.Compute needs a numeric column for Sum.
                data.Columns.Add("SumKingaku1", GetType(Decimal))   'SUM用金額
                data.Columns.Add("Volume2", GetType(String))
                data.Columns.Add("Tanka2", GetType(String))
                data.Columns.Add("Kingaku2", GetType(String))
                data.Columns.Add("SumKingaku2", GetType(Decimal))   'SUM用金額
                data.Columns.Add("Tekiyo1", GetType(String))
                data.Columns.Add("Tekiyo2", GetType(String))
                data.Columns.Add("Tekiyo3", GetType(String))
                data.Columns.Add("KeihiKbn", GetType(String))       '経費区分
                data.Columns.Add("SyubetsuNbr", GetType(String))    '種別番号
                data.Columns.Add("TaiwaKumiawase", GetType(String))    '対話組合せ
                data.Columns.Add("BreakdownDetailDataFlag", GetType(Integer))    '内訳明細データフラグ
                ' The default of 0 makes a row count toward the maximum Nbr in
                ' SetUchiwakeTotalData unless the flag is set otherwise.
                data.Columns("BreakdownDetailDataFlag").DefaultValue = 0
                data.PrimaryKey = {nbr}         '主キー

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
        End Sub

        ''' =====================================================
        ''' <summary>
        ''' 明細書データを取得
        ''' </summary>
        Private Function GetDetailData() As DataTable
            Dim meisaiData As DataTable = Nothing
            ' Using disposes the operator even when GetDetailData throws. The table is returned as
            ' the operator builds it from _workExpensesBasic.
            Using op As New DocumentPrintDataOperator(DatabaseConnectionName)
                Try
                    meisaiData = op.GetDetailData(_workExpensesBasic)
                Catch ex As Exception
                    Logger.WriteError(ex)
                    Throw
                End Try
            End Using
            Return meisaiData
        End Function

        ''' =====================================================
        ''' <summary>
        ''' 内訳明細データ編集処理(編集せずに項目を移し変えるだけ)
        ''' </summary>
        ''' <param name="row">内訳明細書データテーブル</param>
        ''' <param name="ent">内訳書データ詳細</param>
        Private Sub EditUchiwakeDetailData(ByVal row As DataRow, ByRef ent As ConstructionDetailEntity)
            Try
                ' Level 6 rows are detail lines that carry quantity, unit, unit price and expense
                ' codes. All other levels are headings that blank those fields and carry Kingaku2
                ' and the notes instead.
                If CDbl(row("kousyu_nbr").ToString) = 6 Then
                    ' Indent stores the level number in both branches.
                    ent.Indent = row("kousyu_nbr").ToString                 '字下げフラグ
                    ent.Nbr = CInt(row("nbr").ToString)                     '通番
                    ent.KousyuNbr = CInt(row("kousyu_nbr").ToString)        '工事工種番号
                    ent.Himoku1 = row("meisyo").ToString                    '項目１
                    ent.Himoku2 = row("kikaku").ToString                    '項目２
                    ent.Tani = row("tani_name").ToString                    '単位名称
                    ent.KeihiKbn = row("keihi_kbn").ToString                '経費区分
                    ent.SyubetsuNbr = row("syubetsu_nbr").ToString          '種別番号
                    ent.TaiwaKumiawase = row("taiwa_kumiawase").ToString    '対話組合せ
                    ent.Tekiyo1 = String.Empty                              '摘要１
                    ent.Tekiyo2 = String.Empty                              '摘要２
                    ent.Tekiyo3 = String.Empty                              '摘要３

                    ent.Volume1 = row("suryo1").ToString                    '数量1
                    ent.Tanka1 = row("tanka").ToString                      '単価1
                    ent.Kingaku1 = row("kingaku").ToString                  '金額1
                    ent.Volume2 = ""                                        '数量(名目数量)2
                    ent.Tanka2 = ""                                         '単価(名目数量)2
                    ent.Kingaku2 = ""                                       '金額(名目数量)2
                Else
                    'ヘッダ行
                    ent.Indent = row("kousyu_nbr").ToString                 '字下げフラグ
                    ent.Nbr = CInt(row("nbr").ToString)                     '通番
                    ent.KousyuNbr = CInt(row("kousyu_nbr").ToString)        '工事工種番号
                    ent.Himoku1 = row("meisyo").ToString                    '項目１
                    ent.Himoku2 = row("kikaku").ToString                    '項目２
                    ent.Volume1 = ""                                        '数量１
                    ent.Tani = ""                                           '単位
                    ent.Tanka1 = ""                                         '単価１
                    ent.Kingaku1 = row("kingaku").ToString                  '金額１
                    ent.Volume2 = ""                                        '数量２
                    ent.Tanka2 = ""                                         '単価２
                    ent.Kingaku2 = row("kingaku2").ToString                 '金額２
                    ent.KeihiKbn = ""                                       '　経費区分
                    ent.SyubetsuNbr = ""                                    '　種別番号
                    ent.TaiwaKumiawase = ""                                 '　対話組合せ
                    ' For example, nbr 12 becomes "'0012".
                    ent.Tekiyo1 = "'" & row("nbr").ToString.PadLeft(4, "0"c) '　摘要１
                    ent.Tekiyo2 = row("bikou2").ToString                    '　摘要２（，摘要（色０２））
                    ent.Tekiyo3 = row("bikou3").ToString                    '　摘要３（，摘要（色０３））

                End If
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
        End Sub

        ''' =====================================================
        ''' <summary>
        ''' 内訳明細データ設定
        ''' </summary>
        ''' <param name="ent">内訳書データ詳細</param>
        ''' <param name="data">内訳明細書データテーブル</param>
        Private Sub SetUchiwakeDetailData(ByVal ent As ConstructionDetailEntity, ByRef data As DataTable)
            ' The row is built first and added only after every field is set, so a conversion
            ' failure leaves the table unchanged.
            Dim dr As DataRow = data.NewRow 'データテーブルの新しい行

            Try
                dr("Indent") = ent.Indent
                dr("Nbr") = ent.Nbr
                dr("KousyuNbr") = ent.KousyuNbr
                dr("Himoku1") = ent.Himoku1
                dr("Himoku2") = ent.Himoku2
                dr("Volume1") = ent.Volume1
                dr("Tani") = ent.Tani
                dr("Tanka1") = ent.Tanka1
                dr("Volume2") = ent.Volume2
                dr("Tanka2") = ent.Tanka2
                dr("Kingaku2") = ent.Kingaku2
                ' An empty Kingaku1 is stored as "0" with a sum of 0. Text that is not numeric
                ' makes CDec throw.
                dr("Kingaku1") = If(ent.Kingaku1 = "", "0", ent.Kingaku1)
                dr("SumKingaku1") = CDec(If(ent.Kingaku1 = "", 0, ent.Kingaku1))
                ' An empty Kingaku2 stays "" for display while its sum column gets 0.
                dr("SumKingaku2") = CDec(If(ent.Kingaku2 = "", 0, ent.Kingaku2))
                dr("Tekiyo1") = ent.Tekiyo1
                dr("Tekiyo2") = ent.Tekiyo2
                dr("Tekiyo3") = ent.Tekiyo3
                dr("KeihiKbn") = ent.KeihiKbn
                dr("SyubetsuNbr") = ent.SyubetsuNbr
                dr("TaiwaKumiawase") = ent.TaiwaKumiawase
                dr("BreakdownDetailDataFlag") = ent.BreakdownDetailDataFlag
                ' Adding enforces the Nbr primary key, so a duplicate Nbr throws here.
                data.Rows.Add(dr)           '行をデータテーブルに追加

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try


        End Sub


        '　共通仮設費算定表
        Private Sub ClearCommonTemporaryConstruction(ByRef directConstructionCosts As Hashtable, ByRef commonTemporaryConstruction As Dic3(Of String, String, Decimal))
            Try
                ' The branch follows _workExpensesBasic.ChangeTableOfCommon, not _initData. Values
                ' other than 1 and 2 clear nothing.
                If _workExpensesBasic.ChangeTableOfCommon = 1 Then
                    For Each d As String In _calckeihiList.CalcKeihi.Keys
                        ' For KU, the flat Hashtable is zeroed under "D" plus each CalcKeihi key,
                        ' each Keihi key and 16 keys from ChangeStrings(i, 2) for i from 0 to 15.
                        directConstructionCosts("D" & d) = 0
                    Next
                    For Each d As String In _keihiList.Keihi.Keys
                        directConstructionCosts(d) = 0
                    Next
                    For i As Integer = 0 To 15
                        Dim str As String = CommonDocumentPrint.ChangeStrings(i, 2)
                        directConstructionCosts(str) = 0
                    Next
                ElseIf _workExpensesBasic.ChangeTableOfCommon = 2 Then
                    Dim himoku As New Himoku
                    For Each d As KeyValuePair(Of String, String) In himoku.n
                        For Each edi As String In _calckeihiList.CalcKeihi.Keys
                            ' For KK, each Himoku.n key gets zeros for every CalcKeihi key, every
                            ' Keihi key and "00" in the two-key dictionary.
                            commonTemporaryConstruction(d.Key, edi) = 0
                        Next
                        For Each edi As String In _keihiList.Keihi.Keys
                            commonTemporaryConstruction(d.Key, edi) = 0
                        Next
                        commonTemporaryConstruction(d.Key, "00") = 0
                        ' The "E" and "F" entries use 16 keys each, from indices 20 to 35 and 40
                        ' to 55. They are reset inside the outer loop, so they are set once per
                        ' Himoku key with the same result.
                        For i As Integer = 20 To 35
                            Dim str As String = CommonDocumentPrint.ChangeStrings(i, 2)
                            commonTemporaryConstruction("E", str) = 0
                        Next
                        For i As Integer = 40 To 55
                            Dim str As String = CommonDocumentPrint.ChangeStrings(i, 2)
                            commonTemporaryConstruction("F", str) = 0
                        Next
                    Next
                End If
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
        End Sub


        ''' <summary>
        ''' 明細データに小計をセットする
        ''' </summary>
        ''' <param name="data"></param>
        Private Sub SetUchiwakeTotalData(ByRef data As DataTable)

            Try
                ' Only rows whose BreakdownDetailDataFlag is 0 count. If there are none, Max
                ' throws, and the Catch logs and rethrows.
                Dim maxNbr As Integer = (From row As DataRow In data.Rows Where row("BreakdownDetailDataFlag") = 0 Select ToInteger(row("Nbr"), False)).Max
                Dim recs As DataRow() = data.Select(String.Format("Nbr={0}", maxNbr))

                '直接工事費(合計)
                Dim entCtd1 As New ConstructionDetailEntity With {
                    .Indent = "1",                   '字下げフラグ
                    .Nbr = recs(0)("Nbr") + 1,       '通番
                    .KousyuNbr = 9,                  '工事工種番号
                    .Himoku1 = "直接工事費",         '項目１
                    .Himoku2 = "",                   '項目２
                    .Volume1 = 1,                    '数量
                    .Tani = "式",                    '単位
                    .Tanka1 = "",                    '単価１
                    .Volume2 = "",                   '数量２
                    .Tanka2 = "",                    '単価２
                    .Kingaku2 = "",                  '金額２
                    .KeihiKbn = "",                  '経費区分
                    .Tekiyo1 = "",                   '摘要１
                    .Tekiyo2 = "",                   '摘要２
                    .Tekiyo3 = ""                    '摘要３
                }

                ' The total row takes Nbr max + 1 and KousyuNbr 9, which the recalculation skips.
                ' Kingaku1 comes from SetTotalKingaku, and Tekiyo2 holds the supplied goods note
                ' built from expense codes 08 to 10.
                entCtd1.Kingaku1 = SetTotalKingaku(data, "Kingaku1")
                entCtd1.Tekiyo2 = EditTekiyoSikyuHin(data, 1)
                ' If a flagged row already uses Nbr max + 1, the primary key makes this add throw.
                SetUchiwakeDetailData(entCtd1, data)

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try

        End Sub


        ''' <summary>
        ''' 摘要の支給品を編集
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function EditTekiyoSikyuHin(ByVal data As DataTable, ByVal kbn As Integer) As String
            Dim result As String = String.Empty

            Try
                ' Expense codes 08, 09 and 10 are the ones summed for the supplied goods note.
                Dim filter As String = "KeihiKbn = '08' or KeihiKbn = '09' or KeihiKbn = '10'"
                ' kbn picks the column, so 1 sums SumKingaku1 and 2 sums SumKingaku2. When no rows
                ' match, Compute returns DBNull and the result stays empty.
                Dim total As Object = data.Compute("Sum(SumKingaku" & kbn & ")", filter)
                If Not IsDBNull(total) Then
                    Dim calc As Decimal = Convert.ToDecimal(total)
                    ' Only a positive total produces text. For example, 1234567 gives
                    ' "支給品費1,234,567円含まず", and zero or a negative total gives an empty string.
                    If calc > 0 Then
                        result = "支給品費" & calc.ToString("#,##0") & "円含まず"
                    End If

                End If
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try

            Return result
        End Function

        ''' =====================================================
        ''' <summary>
        ''' 合計の金額をセットする
        ''' </summary>
        ''' <param name="data"></param>
        ''' <param name="columnName"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function SetTotalKingaku(ByVal data As DataTable, ByVal columnName As String) As String
            Dim result As String = String.Empty

            Try
                ' Levels 0 to 5 are checked in order, and the first level that has rows supplies
                ' the total. For example, with no level-0 rows and some level-1 rows, the level-1
                ' amount is used. Rows at level 6 or above are never read.
                For i As Integer = 0 To 5
                    Dim rows As DataRow() = data.Select("KousyuNbr=" & i.ToString)
                    If Not rows Is Nothing AndAlso rows.Count > 0 Then
                        For Each row As DataRow In rows
                            ' When a level has several rows, the value of the last row that Select
                            ' returns wins. An empty string is returned when no level from 0 to 5
                            ' has rows.
                            result = Tortalix.Standard.Utilities.Parse.ToString(row(columnName), False)
                        Next
                        Exit For
                    End If
                Next
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try

            Return result
        End Function

    End Class
End Namespace
