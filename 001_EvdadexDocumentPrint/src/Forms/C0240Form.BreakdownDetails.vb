' Builds and recalculates the DataTables behind a breakdown-detail section and an estimate title
' for a print form. EditUchiwakeDetailData fills a ConstructionDetailEntity from one source row.
' SetRoundCodeDetailData sets its rounding code, and SetUchiwakeDetailData writes it as a row,
' reformatting level-6 amounts through EditSikyuHinKingaku. RecalculationUchiwakeDetailData then
' reprices level-6 rows with the rate in TankaRateTextBoxEx and rolls amounts up into parent rows
' by level and Nbr range. State shared across these methods is _workExpensesBasic keyed by area,
' _initData.FirstOrChange and ChangeTableOfCommon, and the FirstOrChangeComboBoxEx selection; the
' estimate part adds title, detail and footer tables to reportData.
Imports Tortalix.Standard
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Logging
Imports Evdadex.Common
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Entities
Imports System.Data.OleDb
Imports Evdadex.Operation
Imports Evdadex.Common.DocumentPrint
Imports Tortalix.Standard.Controls

Namespace Forms
    Partial Public Class C0240Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "変数定義"
        '一時設定
#End Region

#Region "データテーブル定義"

        ''' <summary>
        ''' 内訳データテーブル定義処理
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetUchiwakeDataColumn(ByRef data As DataTable)
            ' Amounts are held twice: as display strings in Kingaku1/Kingaku2 and as Decimal in
            ' SumKingaku1/SumKingaku2. RecalculationUchiwakeDetailData sums only the Decimal
            ' columns, so both must stay in step.
            Try
                '作業区分
                data.Columns.Add("WorkArea", GetType(String))
                '印字位置補正
                data.Columns.Add("Indent", GetType(String))
                '通し番号
                Dim col As DataColumn = data.Columns.Add("Nbr", GetType(Integer))
                '工種番号
                data.Columns.Add("KousyuNbr", GetType(Integer))
                '品目１
                data.Columns.Add("Himoku1", GetType(String))
                '品目２
                data.Columns.Add("Himoku2", GetType(String))
                '品目３
                data.Columns.Add("Himoku3", GetType(String))
                '数量１
                data.Columns.Add("Volume1", GetType(String))
                '単位
                data.Columns.Add("Tani", GetType(String))
                '単価１
                data.Columns.Add("Tanka1", GetType(String))
                '金額１
                data.Columns.Add("Kingaku1", GetType(String))
                '金額１（decimal）
                data.Columns.Add("SumKingaku1", GetType(Decimal))
                '数量２
                data.Columns.Add("Volume2", GetType(String))
                '単価２
                data.Columns.Add("Tanka2", GetType(String))
                '金額２
                data.Columns.Add("Kingaku2", GetType(String))
                '金額２（decimal）
                data.Columns.Add("SumKingaku2", GetType(Decimal))
                '経費区分
                data.Columns.Add("KeihiKbn", GetType(String))
                '種別番号           
                data.Columns.Add("SyubetsuNbr", GetType(String))
                '対話組合せ
                data.Columns.Add("TaiwaKumiawase", GetType(String))
                'データ件数
                data.Columns.Add("BreakdownDetailDataFlag", GetType(Integer))
                ' Rows added without setting the flag read 0 rather than DBNull.
                data.Columns("BreakdownDetailDataFlag").DefaultValue = 0
                '丸め区分
                data.Columns.Add("RoundCode", GetType(Integer))
                ' Rows added without a RoundCode get RoundCodeDivisions.Return_Trancate. Nbr then
                ' becomes the primary key, so each serial number may appear only once, and
                ' RecalculationUchiwakeDetailData relies on it for Rows.Find.
                data.Columns("RoundCode").DefaultValue = RoundCodeDivisions.Return_Trancate

                'プライマリキー
                data.PrimaryKey = {col}

            Catch ex As Exception
                ' Any failure while adding columns is logged and rethrown to the caller, such as
                ' the DuplicateNameException raised when the table already has these columns.
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub
#End Region

#Region "内訳部"


        ''' <summary>
        ''' 内訳データ2取得処理
        ''' </summary>
        ''' <param name="row"></param>
        ''' <param name="ent"></param>
        ''' <remarks></remarks>
        Private Sub EditUchiwakeDetailData(ByVal row As DataRow, ByRef ent As ConstructionDetailEntity, ByVal areaCnt As Integer)
            ' Fills ent from one source row of the detail data. areaCnt selects the area entry of
            ' _workExpensesBasic, and that entry's FirstOrChange and OrderOrgan decide which
            ' second-column values and item name are kept.
            Try
                ' kousyu_nbr must be numeric, or CDbl throws. Only level-6 rows carry unit prices
                ' and expense codes. kingaku and kingaku2 must hold numbers; CLng rounds halves to
                ' even, so 2.5 gives 2.
                If (CDbl(row("kousyu_nbr").ToString) = DocumentPrintDefinition.KousyuLevelNumber.Level6) Then
                    '印字位置補正
                    ent.Indent = row("kousyu_nbr").ToString
                    '通し番号
                    ent.Nbr = CInt(row("nbr").ToString)
                    '工種番号
                    ent.KousyuNbr = CInt(row("kousyu_nbr").ToString)
                    '品目１
                    ent.Himoku1 = row("meisyo").ToString
                    '品目２
                    ent.Himoku2 = row("kikaku").ToString
                    '品目３
                    ent.Himoku3 = row("tekiyo1").ToString
                    '単位
                    ent.Tani = row("tani_name").ToString
                    ' KeihiKbn, SyubetsuNbr and TaiwaKumiawase are copied only for level-6 rows.
                    ' SetRoundCodeDetailData filters on the last two, and EditSikyuHinKingaku
                    ' tests KeihiKbn.
                    ent.KeihiKbn = row("keihi_kbn").ToString
                    ent.SyubetsuNbr = row("syubetsu_nbr").ToString
                    ent.TaiwaKumiawase = row("taiwa_kumiawase").ToString
                    '数量１
                    ent.Volume1 = row("suryo1").ToString
                    '単価１
                    ent.Tanka1 = row("tanka").ToString
                    '金額１
                    ent.Kingaku1 = CLng(row("kingaku").ToString)

                    '変更の場合
                    '設計変更の場合
                    If CInt(_workExpensesBasic.Item(CommonDocumentPrint.ChangeStrings(areaCnt, 2)).FirstOrChange) = 1 Then
                        ' When this area's FirstOrChange is 1, the second set is left blank.
                        ' SetUchiwakeDetailData later turns a blank Kingaku2 into "0" and a
                        ' Decimal 0.
                        ent.Volume2 = ""
                        ent.Tanka2 = ""
                        ent.Kingaku2 = ""
                    Else
                        '数量２
                        ent.Volume2 = row("suryo2").ToString
                        '単価２
                        ent.Tanka2 = row("tanka2").ToString
                        '金額２
                        ent.Kingaku2 = CLng(row("kingaku2").ToString)
                    End If
                Else
                    '印字位置補正
                    ent.Indent = row("kousyu_nbr").ToString
                    '通し番号
                    ent.Nbr = CInt(row("nbr").ToString)
                    '工種番号
                    ent.KousyuNbr = CInt(row("kousyu_nbr").ToString)

                    '品目１
                    ent.Himoku1 = row("meisyo").ToString
                    '2023/11/14再修正対応
                    If _workExpensesBasic(CommonDocumentPrint.ChangeStrings(areaCnt, 2)).OrderOrgan.ToString() = "01" Then
                        ' For an area whose OrderOrgan is "01", the phrase 一括計上価格 in Himoku1 is
                        ' replaced with 業務委託料. This applies only to non-level-6 rows.
                        ent.Himoku1 = Replace(ent.Himoku1, "一括計上価格", "業務委託料")
                    End If

                    '品目２
                    ent.Himoku2 = row("kikaku").ToString
                    '品目３
                    ent.Himoku3 = row("tekiyo1").ToString
                    '数量１
                    ent.Volume1 = row("suryo1").ToString
                    '単位
                    ent.Tani = row("tani_name").ToString
                    '単価１
                    ent.Tanka1 = ""
                    '金額１
                    ent.Kingaku1 = CLng(row("kingaku").ToString)
                    '数量２
                    ent.Volume2 = row("suryo2").ToString
                    '単価２
                    ent.Tanka2 = ""

                    '変更の場合
                    '設計変更の場合
                    If CInt(_workExpensesBasic.Item(CommonDocumentPrint.ChangeStrings(areaCnt, 2)).FirstOrChange) = 1 Then
                        ' Non-level-6 rows never carry unit prices, so Tanka1 and Tanka2 stay
                        ' empty. Volume2 is always copied, and only Kingaku2 depends on
                        ' FirstOrChange.
                        ent.Kingaku2 = ""
                    Else

                        '金額２
                        ent.Kingaku2 = CLng(row("kingaku2").ToString)
                    End If
                    ' Non-level-6 rows get empty codes, so any later lookup keyed on SyubetsuNbr
                    ' or TaiwaKumiawase sees empty strings for them.
                    ent.KeihiKbn = ""
                    ent.SyubetsuNbr = ""
                    ent.TaiwaKumiawase = ""

                End If
            Catch ex As Exception
                ' Conversion failures on nbr, kousyu_nbr, kingaku or kingaku2 end here; they are
                ' logged and rethrown, and ent may be left partly filled.
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' 種別単位で丸め区分を設定する 処理 
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetRoundCodeDetailData(ByRef ent As ConstructionDetailEntity, ByVal breakdownTitleData As DataTable, ByVal breakdownDetailData As DataTable)
            ' Picks ent.RoundCode from the title row whose common_code and taiwa_kumiawase equal
            ' the entity's SyubetsuNbr and TaiwaKumiawase. The master type of SyubetsuNbr then
            ' decides whether that row's marume_code or a fixed 1 is used.
            Try
                'breakdownTitleDataの該当行を取得
                Dim filterString As String = String.Format("{0} = '{1}' And {2} = '{3}'", "common_code", ent.SyubetsuNbr, "taiwa_kumiawase", ent.TaiwaKumiawase)
                ' Both values go inside single quotes as string literals in the DataTable.Select
                ' expression, so only exact text matches are found.
                Dim corresponTYearData As DataRow() = breakdownTitleData.Select(filterString)
                'データの存在チェック
                If Not IsNull(corresponTYearData) AndAlso corresponTYearData.Count > 0 Then
                    '共通コードのタイプ取得
                    Dim cdType As String = Evdadex.Common.Utilities.GetMasterTypeOfCommonCode(ent.SyubetsuNbr.Trim, True)
                    ' For type "U", RoundCode starts at 1. A code starting "UC" takes marume_code
                    ' only when breakdownDetailData has a row with the title row's uchiwake_id. A
                    ' code starting "UB" takes it unconditionally, and any other "U" code keeps 1.
                    If cdType = "U" Then
                        '種別コードは内訳目地
                        ent.RoundCode = 1
                        If ent.SyubetsuNbr.Trim.StartsWith("UC") Then
                            ' Example: a title row with uchiwake_id 12 gives the filter
                            ' uchiwake_id = 12. Only if some detail row matches does RoundCode
                            ' switch to marume_code.
                            Dim filter As String = String.Format("{0} = {1}", "uchiwake_id", Tortalix.Standard.Utilities.Parse.ToInteger(corresponTYearData(0)("uchiwake_id"), False))
                            Dim detail As DataRow() = breakdownDetailData.Select(filter)
                            If Not (IsNull(detail)) AndAlso detail.Count > 0 Then
                                ent.RoundCode = Tortalix.Standard.Utilities.Parse.ToInteger(corresponTYearData(0)("marume_code"), False)
                            End If
                        ElseIf ent.SyubetsuNbr.Trim.StartsWith("UB") Then
                            ent.RoundCode = Tortalix.Standard.Utilities.Parse.ToInteger(corresponTYearData(0)("marume_code"), False)
                        End If
                    ElseIf cdType = "P" Then
                        '種別コードは印刷目地
                        ent.RoundCode = 1
                    Else
                        '種別コードの丸めコード取得
                        ent.RoundCode = Tortalix.Standard.Utilities.Parse.ToInteger(corresponTYearData(0)("marume_code"), False)
                    End If
                End If
                ' This is reached whether or not a title row matched. With no match, ent.RoundCode
                ' keeps its incoming value, and any 0 is turned into RoundCodeDivisions.No_Use.
                If ent.RoundCode = 0 Then
                    '値がセットされていないときは、未使用
                    ent.RoundCode = RoundCodeDivisions.No_Use
                End If
            Catch ex As Exception
                ' Unlike the other methods, errors here are rethrown without logging; the bare
                ' Throw keeps the original stack trace.
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' 内訳データセット処理
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetUchiwakeDetailData(ByVal ent As ConstructionDetailEntity, ByRef data As DataTable, ByVal workArea As Integer)
            ' Converts one filled entity into a new row of data and appends it. The selection in
            ' FirstOrChangeComboBoxEx decides which entity amounts land in which column set.
            Dim row As DataRow = data.NewRow
            Try

                row("WorkArea") = workArea.ToString()
                '印字位置補正
                row("Indent") = ent.Indent
                '通し番号
                row("Nbr") = ent.Nbr
                '工種番号
                row("KousyuNbr") = ent.KousyuNbr
                '品目１
                row("Himoku1") = ent.Himoku1
                '品目２
                row("Himoku2") = ent.Himoku2
                '品目３
                row("Himoku3") = ent.Himoku3
                '単位
                row("Tani") = ent.Tani
                ' When the combo box selects the initial contract, the first set is blanked and
                ' the entity's first-set values move to the second set. Example: Kingaku1 "5000"
                ' gives Kingaku2 "5000", SumKingaku1 5000 and SumKingaku2 5000.
                If FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.first Then
                    '数量１
                    row("Volume1") = ""
                    '単価１
                    row("Tanka1") = ""
                    '金額１
                    row("Kingaku1") = ""

                    '数量２
                    row("Volume2") = ent.Volume1
                    '単価２
                    row("Tanka2") = ent.Tanka1
                    '金額２
                    row("Kingaku2") = If(ent.Kingaku1 = "", "0", ent.Kingaku1)
                    '金額２（decimal）
                    row("SumKingaku1") = CDec(If(ent.Kingaku1 = "", 0, ent.Kingaku1))
                    row("SumKingaku2") = CDec(If(ent.Kingaku1 = "", 0, ent.Kingaku1))
                Else
                    '数量１
                    row("Volume1") = ent.Volume1
                    '単価１
                    row("Tanka1") = ent.Tanka1

                    '金額１
                    row("Kingaku1") = If(ent.Kingaku1 = "", "0", ent.Kingaku1)

                    '数量２
                    row("Volume2") = ent.Volume2
                    '単価２
                    row("Tanka2") = ent.Tanka2
                    '金額２
                    row("Kingaku2") = If(ent.Kingaku2 = "", "0", ent.Kingaku2)
                    '金額２（decimal）
                    row("SumKingaku1") = CDec(If(ent.Kingaku1 = "", 0, ent.Kingaku1))
                    ' Empty amounts become "0" for display and 0 for the sums, because SumKingaku1
                    ' and SumKingaku2 are Decimal columns that cannot store an empty string.
                    row("SumKingaku2") = CDec(If(ent.Kingaku2 = "", 0, ent.Kingaku2))
                End If

                'タイトル行の時
                If row.Item("KousyuNbr") = DocumentPrintDefinition.KousyuLevelNumber.Level6 Then
                    ' Level-6 rows whose expense code falls in EditSikyuHinKingaku's ranges have
                    ' the amounts just written overwritten with the parenthesised form.
                    Me.EditSikyuHinKingaku(ent, row)
                End If

                row("KeihiKbn") = ent.KeihiKbn
                row("SyubetsuNbr") = ent.SyubetsuNbr
                row("TaiwaKumiawase") = ent.TaiwaKumiawase
                'データの有無
                row("BreakdownDetailDataFlag") = ent.BreakdownDetailDataFlag
                ' RoundCode is taken from the entity as it stands, so it holds the chosen rounding
                ' code only if SetRoundCodeDetailData has already run for this entity.
                row("RoundCode") = ent.RoundCode


                ' Adding a row whose Nbr is already present fails on the primary key; the
                ' exception is logged and rethrown, and the row is not added.
                data.Rows.Add(row)

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

        End Sub

        ''' <summary>
        ''' 内訳支給品金額変換処理
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub EditSikyuHinKingaku(ByVal ent As ConstructionDetailEntity, ByRef editRow As DataRow)
            ' Wraps amounts in parentheses with thousands separators when the converted expense
            ' code is 8–11, 28–31, 48–51, 15, 35 or 55. Example: converted code 9 with Kingaku1
            ' "1234567" gives "( 1,234,567 )".
            Try

                ' The converted code goes through CInt, so an empty or non-numeric result raises
                ' InvalidCastException, which is logged and rethrown.
                Dim KeihiKbn As String = CommonDocumentPrint.JudgeExpensesCode(ent.KeihiKbn)

                If (((CInt(KeihiKbn) > 7) AndAlso (CInt(KeihiKbn) < 12)) OrElse _
                   ((CInt(KeihiKbn) > 27) AndAlso (CInt(KeihiKbn) < 32)) OrElse _
                   ((CInt(KeihiKbn) > 47) AndAlso (CInt(KeihiKbn) < 52)) OrElse _
                   (CInt(KeihiKbn) = 15) OrElse (CInt(KeihiKbn) = 35) OrElse (CInt(KeihiKbn) = 55)) Then
                    ' This choice uses _initData.FirstOrChange, not the combo box used by
                    ' SetUchiwakeDetailData. With 1, only Kingaku2 is replaced, formatted from
                    ' ent.Kingaku1.
                    If _initData.FirstOrChange = 1 Then
                        '設計変更（（　）付き）
                        editRow("Kingaku2") = String.Format("( {0} )", CLng(ent.Kingaku1).ToString("#,##0"))
                    Else
                        '契約明細書（（　）付き）
                        editRow("Kingaku1") = String.Format("( {0} )", CLng(ent.Kingaku1).ToString("#,##0"))
                        If ((ent.KousyuNbr = 9) And (FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.change)) Then
                            '変更前の場合
                            editRow("Kingaku2") = ""
                        End If
                        ' Kingaku2 is formatted from ent.Kingaku2 through CLng, so an empty
                        ' Kingaku2 makes the conversion throw.
                        editRow("Kingaku2") = String.Format("( {0} )", CLng(ent.Kingaku2).ToString("#,##0"))
                    End If
                End If
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' 内訳データ再計算処理
        ''' </summary>
        ''' <param name="data"></param>
        ''' <remarks></remarks>
        Private Sub RecalculationUchiwakeDetailData(ByRef data As DataTable)
            ' Works in two passes. First, each level-6 row is repriced with the rate in
            ' TankaRateTextBoxEx. Then the table is walked from the last row up so that parent
            ' rows receive the sum of their children.
            Try
                Dim dataRows As DataRow() = Nothing
                'レベル6行データ抽出
                dataRows = data.Select("KousyuNbr=" & 6)
                ' Select returns an empty array, never Nothing, when no level-6 row exists, and
                ' the repricing pass is then skipped.
                If dataRows IsNot Nothing AndAlso dataRows.Count > 0 Then
                    '再計算用データ
                    Dim ent As New ConstructionDetailEntity
                    ' One entity serves every level-6 row; when FirstOrChange is 1, its CulcTanka2
                    ' and CulcKingaku2 are never assigned in this loop.
                    For Each dRow As DataRow In dataRows
                        '外税計算対象データのみ計算する。対象はレベル６のデータタイトル行
                        '金額再計算 (金額＝（数量×単価）＋丸め処理) 前提条件：内訳明細書では、数量小数桁数は3桁以内
                        If _initData.FirstOrChange = 1 Then
                            '設計変更
                            '単価１＝単価２ * 率
                            ent.CulcTanka1 = CDec(CommonDocumentPrint.TrancateNumber(dRow("Tanka2".ToString), TankaRateTextBoxEx.Text))
                            '金額１＝(単価１ * 数量１)に対して丸め処理
                            ent.CulcKingaku1 = CommonDocumentPrint.TrancateNumber(ent.CulcTanka1.ToString, dRow("Volume2").ToString)
                            '単価２の使用は無し 個別の金額が必要
                        Else
                            '単価１＝単価１ * 率
                            ent.CulcTanka1 = CDec(CommonDocumentPrint.TrancateNumber(dRow("Tanka1".ToString), TankaRateTextBoxEx.Text))
                            '金額１＝(単価１ * 数量１)に対して丸め処理
                            ent.CulcKingaku1 = CommonDocumentPrint.TrancateNumber(ent.CulcTanka1.ToString, dRow("Volume1").ToString)
                            '単価１＝単価２ * 率
                            ent.CulcTanka2 = CDec(CommonDocumentPrint.TrancateNumber(dRow("Tanka2".ToString), TankaRateTextBoxEx.Text))
                            '金額２＝(単価２ * 数量２)に対して丸め処理
                            ent.CulcKingaku2 = CommonDocumentPrint.TrancateNumber(ent.CulcTanka2.ToString, dRow("Volume2").ToString)
                        End If
                        ' KeihiKbn is copied so that EditSikyuHinKingaku below tests this row's
                        ' own code.
                        ent.KeihiKbn = dRow("KeihiKbn").ToString
                        ' Rows.Find reaches the same row through the Nbr primary key, passing the
                        ' key in its string form.
                        Dim target As DataRow = data.Rows.Find(New Object() {dRow("Nbr").ToString})
                        If target IsNot Nothing Then
                            '更新
                            If _initData.FirstOrChange = 1 Then
                                '設計変更
                                target("Tanka2") = ent.CulcTanka1
                                target("Kingaku2") = ent.CulcKingaku1
                                target("SumKingaku2") = ent.CulcKingaku1
                            Else
                                '金額１＝金額１＋金額２の前提条件があってのもの
                                target("Tanka1") = ent.CulcTanka1
                                target("Kingaku1") = ent.CulcKingaku1
                                target("SumKingaku1") = ent.CulcKingaku1
                                target("Tanka2") = ent.CulcTanka2
                                target("Kingaku2") = ent.CulcKingaku2
                                target("SumKingaku2") = ent.CulcKingaku2
                            End If
                            ' The recomputed amounts are copied into Kingaku1/Kingaku2 as strings
                            ' because EditSikyuHinKingaku formats from those fields, not from the
                            ' Culc values.
                            ent.Kingaku1 = ent.CulcKingaku1.ToString
                            ent.Kingaku2 = ent.CulcKingaku2.ToString
                            ' The parenthesised form is reapplied only when ChangeTableOfCommon is
                            ' 1. SelectMitumoriReport sets it to 0, and then recalculated amounts
                            ' stay as plain numbers.
                            If (_initData.ChangeTableOfCommon = 1) Then
                                '支給品を金額検査対象に含める場合、経費区分が変更した場合
                                EditSikyuHinKingaku(ent, target)
                            End If
                        End If
                    Next
                End If
                ' State for the second pass: backKousyuNbr is the level of the row handled just
                ' before (the row below), and sumKingaku and keihiKbn accumulate SumKingaku1 and
                ' SumKingaku2 over a run of level-6 rows. minNbr and middleNbr bound a parent's
                ' children by Nbr.
                Dim minNbr As Integer = 0
                Dim middleNbr As Integer = data.Rows.Count
                Dim backKousyuNbr As Integer = 0
                Dim frontKousyuNbr As Integer = 0
                Dim sumKingaku As Long = 0
                Dim meisai As Object = Nothing
                Dim keihiKbn As Long = 0
                Dim obj As Object = Nothing
                Dim comp As String = String.Empty
                ' Walking up from the last row means children, which follow their parent, are
                ' totalled before the parent reads them. This assumes rows are stored in ascending
                ' Nbr order.
                For i As Integer = data.Rows.Count - 1 To 0 Step -1
                    '工種番号
                    frontKousyuNbr = data.Rows(i)("KousyuNbr").ToString
                    ' Nbr is read with Integer.Parse, so every row needs a non-empty numeric Nbr
                    ' or the whole pass fails.
                    minNbr = Integer.Parse(data.Rows(i)("Nbr").ToString)

                    Select Case frontKousyuNbr
                        Case 6
                            '経費区分
                            comp = CommonDocumentPrint.JudgeExpensesCode(data.Rows(i)("KeihiKbn").ToString)
                            ' An empty converted code is reported to the console and the row stays
                            ' out of the sums. If it is the lowest row of its run, the sums are
                            ' reset first.
                            If String.IsNullOrEmpty(comp) Then
                                Console.WriteLine("経費区分変換エラー :" & data.Rows(i)("KeihiKbn").ToString)
                                If backKousyuNbr < 6 Then
                                    sumKingaku = 0
                                    keihiKbn = 0
                                End If
                                Exit Select
                            End If
                            ' A lower level below 6 marks the lowest level-6 row of a run (the
                            ' first one met going up), which starts fresh sums. A row below at
                            ' level 6 or 9 makes this row add to the existing sums instead.
                            If backKousyuNbr < 6 Then
                                ' The codes are compared as strings, so "08", "10" and "7" all
                                ' sort after "07" and are skipped, while "05" is summed. Example:
                                ' codes "05" with SumKingaku1 100 and "08" with 200 leave
                                ' sumKingaku at 100.
                                If comp > "07" Then
                                    sumKingaku = 0
                                    keihiKbn = 0
                                    Exit Select
                                Else

                                    'それ以外
                                    sumKingaku = Int(data.Rows(i)("SumKingaku1").ToString)
                                    ' keihiKbn here carries the SumKingaku2 total, not an expense
                                    ' code.
                                    keihiKbn = Int(data.Rows(i)("SumKingaku2").ToString)

                                End If
                            Else

                                If comp > "07" Then
                                    Exit Select
                                Else
                                    'それ以外
                                    sumKingaku += Int(data.Rows(i)("SumKingaku1").ToString)
                                    keihiKbn += Int(data.Rows(i)("SumKingaku2").ToString)
                                End If
                            End If
                        ' Level-9 rows are neither totalled nor summed. Because backKousyuNbr then
                        ' becomes 9, a level-6 row directly above one adds to the current sums
                        ' rather than resetting them.
                        Case 9
                            '工事区分=2の時は合計行は作製しない
                        Case Else
                            ' A non-level-6 row directly above a level-6 row is the parent of that
                            ' run and receives the accumulated totals in both display and Decimal
                            ' columns. With FirstOrChange 1, only the second set is written.
                            If backKousyuNbr = 6 Then
                                If (_initData.FirstOrChange = 1) Then
                                    '設計変更
                                    data.Rows(i)("Kingaku2") = keihiKbn
                                    data.Rows(i)("SumKingaku2") = keihiKbn
                                Else
                                    '契約変更
                                    data.Rows(i)("Kingaku1") = sumKingaku
                                    data.Rows(i)("SumKingaku1") = sumKingaku

                                    data.Rows(i)("Kingaku2") = keihiKbn
                                    data.Rows(i)("SumKingaku2") = keihiKbn
                                End If

                            Else
                                ' Otherwise the next sibling, the first row at the same level with
                                ' a larger Nbr, bounds the children. Example: a level-4 row with
                                ' Nbr 3 whose next level-4 row is Nbr 10 sums the level-5 rows
                                ' with Nbr 4 to 9.
                                Dim search As DataRow() = data.Select("KousyuNbr=" & frontKousyuNbr & " AND " & minNbr & " < Nbr", "Nbr")
                                If search.Count > 0 Then
                                    middleNbr = CInt(search(0)("Nbr").ToString)
                                Else
                                    ' With no later sibling, the upper bound becomes one past
                                    ' the row count.
                                    middleNbr = data.Rows.Count + 1
                                End If
                                ' Only rows exactly one level deeper are summed; deeper rows count
                                ' only through the totals already written into their own parents.
                                Dim filter As String = "KousyuNbr = " & (frontKousyuNbr + 1) & " and " &
                                                       minNbr & " < Nbr and Nbr < " & middleNbr


                                ' Compute returns DBNull when no row matches the filter, and the
                                ' row then keeps its own amounts.
                                If (_initData.FirstOrChange = 1) Then
                                    '設計
                                    '単価2
                                    obj = data.Compute("Sum(SumKingaku2)", filter)
                                    If Not IsDBNull(obj) Then
                                        data.Rows(i)("Kingaku2") = obj
                                        data.Rows(i)("SumKingaku2") = obj
                                    End If
                                Else
                                    '契約明細
                                    '金額1
                                    meisai = data.Compute("Sum(SumKingaku1)", filter)
                                    If Not IsDBNull(meisai) Then
                                        data.Rows(i)("Kingaku1") = meisai
                                        data.Rows(i)("SumKingaku1") = meisai
                                    End If

                                    '金額2
                                    obj = data.Compute("Sum(SumKingaku2)", filter)
                                    If Not IsDBNull(obj) Then
                                        data.Rows(i)("Kingaku2") = obj
                                        data.Rows(i)("SumKingaku2") = obj
                                    End If
                                End If

                            End If
                    End Select

                    ' The level is remembered for the next row up, which is how the Case branches
                    ' see the row below.
                    backKousyuNbr = frontKousyuNbr
                    ' This console trace does not change any data.
                    Console.WriteLine(data.Rows(i)("Nbr").ToString & " : min=" & minNbr & "middle=" & middleNbr & "max=" & middleNbr)
                    Console.WriteLine(" 金額 　=　" & keihiKbn)
                Next
            Catch ex As Exception
                ' Any failure in either pass is logged and rethrown; rows already updated keep
                ' their new values.
                Logger.WriteError(ex)

                Throw ex
            End Try
        End Sub

#End Region

#Region "内訳データ処理"

        ''' <summary>
        ''' ヘッダ情報作成処理
        ''' </summary>
        ''' <remarks></remarks>
        Private Function SetUchiwakeDataHeader() As DataTable
            ' The table is named by SetTableName(3), and MakeReportDataHeader fills its single
            ' settings row.
            Dim uchiwakeData As New DataTable(SetTableName(3))
            Try
                MakeReportDataHeader(uchiwakeData)
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
            Return uchiwakeData
        End Function

        ''' <summary>
        ''' ヘッダ情報設定処理
        ''' </summary>
        ''' <param name="data"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function MakeReportDataHeader(ByRef data As DataTable) As Boolean
            Try
                ' Four header columns are added, then one row with the form's FontName and
                ' FontSize and page set to True. Adjust is never assigned, so it holds DBNull.
                data.Columns.Add("font", GetType(System.String))
                data.Columns.Add("fontSize", GetType(System.String))
                data.Columns.Add("page", GetType(System.Boolean))
                data.Columns.Add("Adjust", GetType(System.String))
                Dim row As DataRow = data.NewRow
                row.Item("font") = FontName
                row.Item("fontSize") = FontSize
                row.Item("page") = True
                data.Rows.Add(row)
            Catch dbex As System.Data.Common.DbException
                Logger.WriteError(dbex)
                Throw dbex
            End Try
            ' True is returned whenever no exception escapes.
            Return True
        End Function

        ''' <summary>
        ''' フッタ情報設定処理
        ''' </summary>
        ''' <param name="data"></param>
        ''' <remarks></remarks>
        Private Sub SetUchiwakeDataFooter(ByRef data As DataSet, ByVal areaCnt As Integer)
            Try
                'フッターデータ作成
                Dim uchiwakeFooterDataTableName As String = SetTableName(7) & Temp & CStr(areaCnt)
                ' The name goes to RemoveTable before a new table of that name is built.
                ' DataSet.Tables.Add throws DuplicateNameException if a table with that name is
                ' still in the set.
                RemoveTable(uchiwakeFooterDataTableName)
                Dim uchiwakeFooterData As New DataTable(uchiwakeFooterDataTableName)
                ' The table is added only when MakeReportDataFooterCenter returns True; otherwise
                ' it is discarded.
                If MakeReportDataFooterCenter(uchiwakeFooterData) Then
                    data.Tables.Add(uchiwakeFooterData)
                End If
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub

#End Region
#Region "見積部"
        ''' <summary>
        ''' 帳票データ作成処理
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SelectMitumoriReport()
            '通常設定
            _initData.ChangeTableOfCommon = 0
            ' Setting ChangeTableOfCommon to 0 above keeps RecalculationUchiwakeDetailData from
            ' reapplying the parenthesised amounts while it stays 0.
            Try
                Dim sortKey As New ArrayList

                'ワークテーブルの作成
                reportData.Tables.Add(MakeMitumoriDataTitle())
                ' Tables are added to reportData in order: title, detail, then footer through
                ' SetMitumoriDataFooter. Only ArgumentException is logged here; other exceptions
                ' pass up unlogged.
                reportData.Tables.Add(MakeMitumoriDataDetailMain())
                SetMitumoriDataFooter(reportData)
            Catch ex As ArgumentException
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' タイトル情報作成処理
        ''' </summary>
        ''' <remarks></remarks>
        Private Function MakeMitumoriDataTitle() As DataTable
            ' Builds a one-row title table named by SetTableName(1), with every value taken from
            ' the _workExpensesBasic entry keyed "00".
            Dim titleData As New DataTable(SetTableName(1))
            Try
                titleData.Columns.Add("Title", GetType(System.String))
                titleData.Columns.Add("KojiNo", GetType(System.String))
                titleData.Columns.Add("KojiName", GetType(System.String))
                titleData.Columns.Add("KojiBasho", GetType(System.String))
                titleData.Columns.Add("Hacchu", GetType(System.String))
                titleData.Columns.Add("Kousyu", GetType(System.String))
                titleData.Columns.Add("Area", GetType(System.String))
                titleData.Columns.Add("AreaHosei", GetType(System.String))
                titleData.Columns.Add("Kaizen", GetType(System.String))
                titleData.Columns.Add("Maebarai", GetType(System.String))
                titleData.Columns.Add("HosyoHi", GetType(System.String))
                '合併11関連 2020/05/18 add start
                titleData.Columns.Add("TanTekYmd", GetType(System.String))
                '合併11関連 2020/05/18 add end
                titleData.Columns.Add("SeaTran", GetType(System.String))
                Dim row As DataRow = titleData.NewRow
                row.Item("Title") = "合 併 工 事 積 算 書（調査基準価格）"
                row.Item("KojiNo") = "'" & _workExpensesBasic.Item("00").ConstructionNumber
                row.Item("KojiName") = _workExpensesBasic.Item("00").KojiName
                row.Item("KojiBasho") = _workExpensesBasic.Item("00").KojiPlace
                row.Item("Hacchu") = _workExpensesBasic.Item("00").OrderOrganName
                row.Item("Kousyu") = _workExpensesBasic.Item("00").KousyuName
                row.Item("Area") = _workExpensesBasic.Item("00").AreaName
                row.Item("AreaHosei") = _workExpensesBasic.Item("00").TikuHoseiName
                row.Item("Kaizen") = _workExpensesBasic.Item("00").ImageUpName
                row.Item("Maebarai") = _workExpensesBasic.Item("00").BeforPayRate
                row.Item("HosyoHi") = _workExpensesBasic.Item("00").HosyouName
                '合併11関連 2020/05/18 add start
                Dim strGengou As String = String.Empty
                row.Item("TanTekYmd") = ""
                ' TanTekYmd is converted only when its text is non-empty. CDate must then parse
                ' it, and a failure raises InvalidCastException, which the ArgumentException
                ' handler below does not catch.
                If (Not _workExpensesBasic.Item("00").TanTekYmd.ToString() Is Nothing) AndAlso
                   (_workExpensesBasic.Item("00").TanTekYmd.ToString() <> String.Empty) Then

                    ' ChangeWareki receives the parsed date, and its result becomes the TanTekYmd
                    ' text; an empty date leaves the column as an empty string.
                    strGengou = CommonDocumentPrint.ChangeWareki(CDate(_workExpensesBasic.Item("00").TanTekYmd.ToString()))
                    row.Item("TanTekYmd") = strGengou

                End If
                '合併11関連 2020/05/18 add end
                row.Item("SeaTran") = _workExpensesBasic.Item("00").SeaCorrectionName
                titleData.Rows.Add(row)
            Catch ex As ArgumentException
                Logger.WriteError(ex)
                Throw ex
            End Try
            Return titleData
        End Function
#End Region

    End Class
End Namespace
