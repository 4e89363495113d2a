' Turns source rows into the printed breakdown (内訳書) tables. EditUchiwakeDetailData fills a
' ConstructionDetailEntity from one source DataRow, calling EditTekiyoColumn for the remark texts.
' SetRoundCodeDetailData adds a rounding code to that entity, and SetUchiwakeDetailData appends it
' as a row of the report table. RecalculationUchiwakeDetailData then reprices the kousyu 6 rows
' and rolls amounts up from the bottom of the finished table. Each step reads the shared
' _baseParameter switches (FirstOrChange, OutputTekiyo, ChangeTableOfCommon, TankaHiritsu,
' OrderOrgan), while other members build the 参逓 row, the font header table and the two footer
' tables.
Imports System.Data.Common
Imports System.Data.SqlClient
Imports Tortalix.Standard
Imports Tortalix.Standard.Entities
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.Common.Entities
Imports Evdadex.DocumentPrint.Entities

Namespace Utility
    Partial Public Class PrintConstructionEstimate : Implements IDisposable

#Region "Variables"

#End Region

#Region "Const Value"
        ''' <summary>
        ''' フォント名
        ''' </summary>
        Private Const FontName As String = "ＭＳ 明朝"

        ''' <summary>
        ''' フォントサイズ
        ''' </summary>
        Private Const FontSize As Integer = 10

        ''' <summary>
        ''' 内訳書印字調整
        ''' </summary>
        Private Const Adjust As String = "          "

#End Region

#Region "Register Data String"

        ''' <summary>
        ''' 内訳書データを更新
        ''' </summary>
        ''' <param name="row">対象行</param>
        ''' <param name="ent"></param>
        ''' <remarks></remarks>
        Private Sub EditUchiwakeDetailData(ByVal row As DataRow, ByRef ent As ConstructionDetailEntity)

            ' Fills the entity in one of two shapes. Rows whose kousyu_nbr parses to 6 keep
            ' quantity, unit, unit price and the expense/type/combination keys. All other rows
            ' keep only their amounts, with the quantity and price fields blanked.
            Try
                ' A kousyu_nbr that fails to parse does not equal 6, so the row falls to the
                ' amount-only branch.
                If Parse.ToInteger(row("kousyu_nbr").ToString(), False) = 6 Then
                    ent.Indent = row("kousyu_nbr").ToString
                    ent.Nbr = row("nbr").ToString
                    ent.KousyuNbr = row("kousyu_nbr").ToString()
                    ent.Himoku1 = row("meisyo").ToString()
                    ent.Himoku2 = row("kikaku").ToString()
                    ent.Himoku3 = row("tekiyo1").ToString()
                    ent.Tani = row("tani_name").ToString()
                    ent.KeihiKbn = row("keihi_kbn").ToString() '経費区分名称
                    ent.SyubetsuNbr = row("syubetsu_nbr").ToString() '種別
                    ent.TaiwaKumiawase = row("taiwa_kumiawase").ToString() '対話組合せ
                    ' Remark columns are filled only when OutputTekiyo is False, because
                    ' SetUchiwakeDetailData copies them under the same condition. For the total
                    ' report a fixed format replaces EditTekiyoColumn.
                    If _baseParameter.OutputTekiyo = False Then
                        If Not _isOutputTotalReport Then
                            EditTekiyoColumn(row, ent)
                        Else
                            ' Pads the row number to four digits behind an apostrophe, so nbr "12"
                            ' becomes "'0012".
                            ent.Tekiyo1 = String.Concat("'", row("nbr").ToString().PadLeft(4, "0"c))
                            ent.Tekiyo2 = row("bikou2").ToString()
                            ent.Tekiyo3 = row("syubetsu_nbr").ToString() + " " + row("bikou1").ToString()
                        End If
                    End If
                    ent.Volume1 = row("suryo1").ToString()
                    ent.Tanka1 = row("tanka").ToString()
                    ent.Kingaku1 = row("kingaku").ToString()
                    ' When FirstOrChange is 1, the second set of quantity, price and amount is
                    ' left empty instead of being read from the row.
                    If _baseParameter.FirstOrChange = 1 Then
                        ent.Volume2 = ""
                        ent.Tanka2 = ""
                        ent.Kingaku2 = ""
                    Else
                        ent.Volume2 = row("suryo2").ToString()
                        ent.Tanka2 = row("tanka2").ToString()
                        ent.Kingaku2 = row("kingaku2").ToString()
                    End If
                Else
                    ' The entity keeps its expense and type keys empty here.
                    ' SetRoundCodeDetailData therefore searches its title table with an empty
                    ' common_code for these rows.
                    ent.Indent = row("kousyu_nbr").ToString
                    ent.Nbr = row("nbr").ToString
                    ent.KousyuNbr = row("kousyu_nbr").ToString()
                    ent.Himoku1 = row("meisyo").ToString()
                    ' Only when OrderOrgan is "01" is the wording "一括計上価格" in the name replaced
                    ' with "業務委託料".
                    If _baseParameter.OrderOrgan = "01" Then
                        ent.Himoku1 = Replace(ent.Himoku1, "一括計上価格", "業務委託料")
                    End If
                    ent.Himoku2 = row("kikaku").ToString()
                    ent.Himoku3 = row("tekiyo1").ToString()

                    ' Quantity, unit and unit prices stay blank, so SetUchiwakeDetailData writes
                    ' empty cells for them and substitutes "0" only for the amounts.
                    ent.Volume1 = ""
                    ent.Tani = ""
                    ent.Tanka1 = ""
                    ent.Kingaku1 = row("kingaku").ToString()
                    ent.Volume2 = ""
                    ent.Tanka2 = ""
                    If _baseParameter.FirstOrChange = 1 Then
                        ent.Kingaku2 = ""
                    Else
                        ent.Kingaku2 = row("kingaku2").ToString()
                    End If

                    ent.KeihiKbn = ""
                    ent.SyubetsuNbr = ""
                    ent.TaiwaKumiawase = ""

                    'Tekiyo1
                    ent.Tekiyo1 = String.Concat("'", row("nbr").ToString().PadLeft(4, "0"c))
                    ' These remarks are set regardless of OutputTekiyo, but SetUchiwakeDetailData
                    ' copies them into the table only when OutputTekiyo is False.
                    ent.Tekiyo2 = row("bikou2").ToString()
                    ent.Tekiyo3 = row("bikou3").ToString()
                End If
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' 摘要欄を編集する
        ''' </summary>
        ''' <param name="row">対象行</param>
        ''' <param name="ent"></param>
        ''' <remarks></remarks>
        Private Sub EditTekiyoColumn(ByVal row As DataRow, ByRef ent As ConstructionDetailEntity)

            ' Builds the three remark strings locally and assigns them to the entity only at the
            ' end. If any conversion fails, the entity's remarks stay unchanged and the error is
            ' logged and rethrown.
            Try
                Dim tekiyo1 As String = String.Empty
                Dim tekiyo2 As String = String.Empty
                Dim tekiyo3 As String = String.Empty

                '経費項目の場合、詳細設定
                If row("kousyu_nbr").ToString() = 6 Then
                    ' The roumu rate is parsed for every kousyu 6 row, even when the type branch
                    ' below never uses it. A non-numeric value therefore raises here.
                    Dim rouumu As Decimal = Convert.ToDecimal(row("roumu").ToString())
                    ' Keihi_kbn codes listed in this Case print only the padded number. Any other
                    ' code also gets the division name, for example "0012 " followed by the name
                    ' from ExpensesDivisions.
                    Select Case row("keihi_kbn").ToString()
                        Case "10000000", "70000000", "10110000", _
                                "70000000", "10000000", "70110000"
                            tekiyo1 = "'" + row("nbr").ToString().PadLeft(4, "0"c)
                        Case Else
                            tekiyo1 = String.Concat(row("nbr").ToString().PadLeft(4, "0"c), " ", _
                                            ExpensesDivisions.GetDivisionName(row("keihi_kbn").ToString()))
                    End Select


                    ' When syubetsu_nbr is the empty string, both the second and third remarks
                    ' stay empty.
                    If Not row("syubetsu_nbr").Equals(String.Empty) Then
                        Dim keijyoRitsu As String
                        ' The master type of the type code decides the text of the second remark.
                        ' A type not handled by any of these cases falls to Case Else.
                        Select Case Common.Utilities.GetMasterTypeOfCommonCode(row("syubetsu_nbr").ToString(), True)
                            Case "M"
                                If Convert.ToDecimal(row("kadou_kbn1").ToString()) = 0 Then
                                    tekiyo2 = "標準時間"
                                Else
                                    ' Kadou_kbn1 is printed divided by ten, so 75 gives " t=7.5".
                                    ' The Trim calls below drop the leading space.
                                    tekiyo2 = "" + " t=" & (Convert.ToDouble(row("kadou_kbn1").ToString()) / 10)
                                End If
                                ' Appends a work label. Codes 0, 1 and 2 map to fixed words, and
                                ' any other number is printed as a surcharge percentage, for
                                ' example 20 gives "t=7.5 20％割増".
                                Select Case Integer.Parse(row("kadou_kbn3").ToString())
                                    Case 0
                                        tekiyo2 = Trim(tekiyo2) + " 標準作業"
                                    Case 1
                                        tekiyo2 = Trim(tekiyo2) + " 岩１作業"
                                    Case 2
                                        tekiyo2 = Trim(tekiyo2) + " 岩２作業"
                                    Case Else
                                        tekiyo2 = Trim(tekiyo2) + " " + row("kadou_kbn3").ToString() + "％割増"
                                End Select
                            Case "R", "T"
                                ' Known rates get a labelled text with three decimals, for example
                                ' 1.06 gives "時間外割増(1.060)". A rate of 1.55 is printed as 1.500,
                                ' any other rate except 1 becomes 労務割増, and a rate of exactly 1
                                ' leaves the remark empty.
                                Select Case rouumu
                                    Case Convert.ToDecimal("1.5")
                                        tekiyo2 = String.Format("夜間割増({0})", rouumu.ToString("0.000"))
                                    Case Convert.ToDecimal("1.06")
                                        tekiyo2 = String.Format("時間外割増({0})", rouumu.ToString("0.000"))
                                    Case Convert.ToDecimal("1.14")
                                        tekiyo2 = String.Format("時間外割増({0})", rouumu.ToString("0.000"))
                                    Case Convert.ToDecimal("1.55")
                                        tekiyo2 = String.Format("夜間割増({0})", "1.500")
                                    ' This case is checked only after the four specific rates
                                    ' above have failed to match.
                                    Case Is <> 1
                                        tekiyo2 = String.Format("労務割増({0})", rouumu.ToString("0.000"))
                                End Select
                            ' For type Z only the two night rates produce text, and that text
                            ' carries no number.
                            Case "Z"
                                If rouumu = Convert.ToDecimal("1.5") Or rouumu = Convert.ToDecimal("1.55") Then
                                    tekiyo2 = "夜間割増"
                                End If
                            Case Else
                                ' Other types get the same rate distinctions as R and T, but as
                                ' bare labels without the number. Any unlisted rate leaves the
                                ' remark empty.
                                Select Case rouumu
                                    Case Convert.ToDecimal("1.5")
                                        tekiyo2 = "夜間割増"
                                    Case Convert.ToDecimal("1.06")
                                        tekiyo2 = "時間制約有"
                                    Case Convert.ToDecimal("1.14")
                                        tekiyo2 = "時間制約有"
                                    Case Convert.ToDecimal("1.55")
                                        tekiyo2 = "夜間時間制約有"
                                End Select
                        End Select
                        ' Keijyo_ritsu must be numeric text, because it is converted to Double
                        ' just below.
                        keijyoRitsu = row("keijyo_ritsu").ToString()
                        tekiyo3 = row("syubetsu_nbr").ToString()
                        ' A ratio other than 1 is written after "×" with three decimals and a
                        ' trailing space, so type "A1" with ratio 0.5 and bikou1 "x" gives
                        ' "A1×0.500 x". A ratio of 1 gives "A1 x".
                        If Convert.ToDouble(keijyoRitsu) <> 1 Then
                            tekiyo3 = Trim(tekiyo3) + "×" & Convert.ToDouble(keijyoRitsu).ToString("#0.000 ") + row("bikou1").ToString()
                        Else
                            tekiyo3 = Trim(tekiyo3) + " " & row("bikou1").ToString()
                        End If

                    End If
                Else
                    ' Rows of other kousyu types get only the padded number, and their other two
                    ' remarks stay empty.
                    tekiyo1 = "'" + row("nbr").ToString().PadLeft(4, "0"c)
                End If
                ent.Tekiyo1 = tekiyo1
                ent.Tekiyo2 = tekiyo2
                ent.Tekiyo3 = tekiyo3
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' 内訳書明細の丸め計算コードを設定する
        ''' </summary>
        ''' <param name="ent">内訳書モデル</param>
        ''' <param name="breakdownTitleData">内訳書タイトル情報</param>
        ''' <param name="breakdownDetailData">内訳書明細情報</param>
        Private Sub SetRoundCodeDetailData(ByRef ent As ConstructionDetailEntity, _
                                           breakdownTitleData As DataTable, ByVal breakdownDetailData As DataTable)

            ' Reads SyubetsuNbr and TaiwaKumiawase, which EditUchiwakeDetailData fills.
            ' SetUchiwakeDetailData later reads the RoundCode set here. The title row is matched
            ' on both keys, and only its first match is used. The result is never left at 0.
            Try
                Dim uchiwakeTitleFilter As String = String.Format("{0} = '{1}' And {2} = '{3}'", _
                                                                  "common_code", ent.SyubetsuNbr, _
                                                                  "taiwa_kumiawase", ent.TaiwaKumiawase)

                ' The key values are placed inside quotes in a DataTable.Select expression, so the
                ' match is an exact string comparison.
                Dim drUchiwakeTitle As DataRow() = breakdownTitleData.Select(uchiwakeTitleFilter)

                '内訳書データがあれば丸め計算コードを設定する
                If Not CommonFunctions.IsNull(drUchiwakeTitle) _
                AndAlso drUchiwakeTitle.Count > 0 Then

                    Select Case Common.Utilities.GetMasterTypeOfCommonCode(ent.SyubetsuNbr.Trim, True)
                        ' For U types the code defaults to 1. Only UC and UB prefixes take
                        ' marume_code from the title, and UC does so only when the detail table
                        ' has at least one row for that title's uchiwake_id.
                        Case "U"
                            ent.RoundCode = 1

                            If ent.SyubetsuNbr.Trim.StartsWith("UC") Then
                                Dim detailFilter As String = _
                                    String.Format("{0} = {1}", _
                                                  "uchiwake_id", _
                                                  Parse.ToInteger(drUchiwakeTitle.First().Item("uchiwake_id"), False))

                                ' Only the presence of matching detail rows is checked; their
                                ' contents are not read.
                                Dim drDetail As DataRow() = breakdownDetailData.Select(detailFilter)

                                If Not CommonFunctions.IsNull(drDetail) _
                                AndAlso drDetail.Count > 0 Then
                                    ent.RoundCode = Parse.ToInteger(drUchiwakeTitle.First().Item("marume_code"), False)
                                End If
                            ElseIf ent.SyubetsuNbr.Trim.StartsWith("UB") Then
                                ' UB types take the title's marume_code unconditionally.
                                ent.RoundCode = Parse.ToInteger(drUchiwakeTitle.First().Item("marume_code"), False)
                            End If

                        ' P types always use 1, ignoring marume_code.
                        Case "P"
                            ent.RoundCode = 1
                        ' Any other type uses the title's marume_code. A value that parses to 0 is
                        ' raised to 1 by the check below.
                        Case Else
                            ent.RoundCode = Parse.ToInteger(drUchiwakeTitle.First().Item("marume_code"), False)
                    End Select

                End If

                '丸め計算コードがなければデフォルト値の小数未満3桁切り下げ設定とする
                If ent.RoundCode = 0 Then
                    ent.RoundCode = 1
                End If

            Catch ex As Exception
                Throw
            End Try

        End Sub

#End Region

#Region "Register Data Table"

        ''' <summary>
        ''' 内訳書データテーブルを設定する
        ''' </summary>
        ''' <param name="ent">内訳書モデル</param>
        ''' <param name="data">登録するテーブル</param>
        ''' <remarks></remarks>
        Private Sub SetUchiwakeDetailData(ByVal ent As ConstructionDetailEntity, ByRef data As DataTable)

            ' Creates a row from the table's schema, so data must already have every column named
            ' below. The row is added only after all cells are written, so a failure leaves the
            ' table unchanged.
            Dim row As DataRow = data.NewRow
            Try
                row("Indent") = ent.Indent
                row("Nbr") = ent.Nbr
                row("KousyuNbr") = ent.KousyuNbr
                row("Himoku1") = ent.Himoku1
                row("Himoku2") = ent.Himoku2
                row("Himoku3") = ent.Himoku3
                row("Volume1") = ent.Volume1
                row("Tani") = ent.Tani
                row("Tanka1") = ent.Tanka1
                row("Volume2") = ent.Volume2
                row("Tanka2") = ent.Tanka2

                '丸め計算コードが3の場合は単価を空にする
                If ent.RoundCode = 3 Then
                    ' With rounding code 3 the unit price cells are blanked, while the amounts and
                    ' RoundCode are still written.
                    row("Tanka1") = ""
                    row("Tanka2") = ""
                End If

                ' An empty first amount prints as "0" instead of blank.
                row("Kingaku1") = If(ent.Kingaku1 = "", "0", ent.Kingaku1)
                ' Only when FirstOrChange is 2 does an empty second amount become "0". In other
                ' modes the entity value is copied as is, which is empty under FirstOrChange 1.
                If _baseParameter.FirstOrChange = 2 Then
                    If ent.KousyuNbr = 9 And _baseParameter.FirstOrChange = 1 Then
                        row("Kingaku2") = ""
                    Else
                        row("Kingaku2") = If(ent.Kingaku2 = "", "0", ent.Kingaku2)
                    End If
                Else
                    ' Kingaku2 is copied unchanged here, so it stays empty whenever
                    ' EditUchiwakeDetailData blanked it.
                    row("Kingaku2") = ent.Kingaku2
                End If
                ' SumKingaku1 and SumKingaku2 keep numeric copies of the amounts, because
                ' EditSikyuHinKingaku may turn the Kingaku cells into text.
                ' RecalculationUchiwakeDetailData sums these columns. A non-numeric amount makes
                ' the Decimal conversion throw.
                row("SumKingaku1") = CType(If(ent.Kingaku1 = "", 0, ent.Kingaku1), Decimal)
                row("SumKingaku2") = CType(If(ent.Kingaku2 = "", 0, ent.Kingaku2), Decimal)

                ' EditSikyuHinKingaku runs after the Sum columns are set, so only the displayed
                ' Kingaku cells are affected.
                If _baseParameter.ChangeTableOfCommon = 1 And ent.KousyuNbr = 6 Then
                    EditSikyuHinKingaku(ent, row)
                End If

                ' When OutputTekiyo is True the remark cells are left at their defaults.
                If _baseParameter.OutputTekiyo = False Then
                    row("Tekiyo1") = ent.Tekiyo1
                    row("Tekiyo2") = ent.Tekiyo2
                    row("Tekiyo3") = ent.Tekiyo3
                End If

                row("KeihiKbn") = ent.KeihiKbn
                row("SyubetsuNbr") = ent.SyubetsuNbr
                row("TaiwaKumiawase") = ent.TaiwaKumiawase
                ' RoundCode is written last, after SetRoundCodeDetailData has given it a value of
                ' at least 1.
                row("BreakdownDetailDataFlag") = ent.BreakdownDetailDataFlag

                '丸め計算コードをデータテーブルに加える
                row("RoundCode") = ent.RoundCode

                data.Rows.Add(row)
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' 内訳書での労務費単価の金額の計算
        ''' </summary>
        ''' <param name="ent">内訳書モデル</param>
        ''' <param name="editRow">内訳書帳票データの編集中行</param>
        Private Sub EditSikyuHinKingaku(ByVal ent As ConstructionDetailEntity, ByRef editRow As DataRow)

            ' Rewrites the displayed amounts of one row in place, using the code that
            ' JudgeExpensesCode derives from the expense key.
            Try
                Dim shinbankou As String
                shinbankou = CommonDocumentPrint.JudgeExpensesCode(ent.KeihiKbn)

                ' When the expense key cannot be converted, only a console message is written and
                ' the row keeps its amounts.
                If String.IsNullOrEmpty(shinbankou) = True Then
                    Console.WriteLine("経費区分変換エラー :" + ent.KeihiKbn)
                    Return
                End If
                ' The converted code must be integer text, or CType throws. Codes above 8 print
                ' their amounts in parentheses, the same rows that RecalculationUchiwakeDetailData
                ' leaves out of its expense total.
                If CType(shinbankou, Integer) > 8 Then

                    ' An empty amount is treated as 0, and the value is formatted with thousands
                    ' separators, so 1234567 becomes "( 1,234,567 )".
                    editRow("Kingaku1") = String.Format("( {0} )", CType(If(ent.Kingaku1 = "", "0", ent.Kingaku1), Long).ToString("#,##0"))
                    ' The second amount is reformatted only when FirstOrChange is 2. An empty
                    ' Kingaku2 leaves the cell empty.
                    If _baseParameter.FirstOrChange = 2 Then
                        If ent.KousyuNbr = 9 And _baseParameter.FirstOrChange = 2 Then
                            editRow("Kingaku2") = ""
                        End If
                        If String.IsNullOrEmpty(ent.Kingaku2) = True Then
                            editRow("Kingaku2") = String.Empty
                        Else
                            editRow("Kingaku2") = String.Format("( {0} )", CType(ent.Kingaku2, Long).ToString("#,##0"))
                        End If
                    End If

                End If

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' 内訳書table再計算
        ''' </summary>
        ''' <param name="data">対象table</param>
        ''' <remarks></remarks>
        Private Sub RecalculationUchiwakeDetailData(ByRef data As DataTable)

            ' Runs in two passes. The first pass reprices every kousyu 6 row in place. The second
            ' pass walks the table from the last row to the first, so each parent row is totalled
            ' only after the rows below it have been updated.
            Try
                ' 大項目６が人工計算表の際、小項目9が再計算　
                Dim selectRows As DataRow() = Nothing
                ' Rows.Find below needs data to have a primary key on the Nbr value, or it throws.
                selectRows = data.Select("KousyuNbr=" & 6)
                If selectRows IsNot Nothing Then
                    If selectRows.Count > 0 Then
                        ' 再計算用
                        Dim ent As New ConstructionDetailEntity
                        ' One entity is reused for every row, so each iteration overwrites the
                        ' fields it sets.
                        For Each row In selectRows
                            ' The unit price is recalculated with TankaHiritsu, and the amount is
                            ' then recalculated from that new price and the row's quantity.
                            ent.CulcTanka1 = CommonDocumentPrint.TrancateNumber(
                                                                                row.Item("Tanka1"),
                                                                                _baseParameter.TankaHiritsu)
                            ent.CulcKingaku1 = CommonDocumentPrint.TrancateNumber(
                                                                                ent.CulcTanka1.ToString(),
                                                                                row.Item("Volume1").ToString())
                            ' The second set is recalculated only when FirstOrChange is 2.
                            ' Otherwise CulcTanka2 and CulcKingaku2 keep whatever the entity
                            ' already holds.
                            If _baseParameter.FirstOrChange = 2 Then
                                ent.CulcTanka2 = CommonDocumentPrint.TrancateNumber(
                                                                                    row.Item("Tanka2"),
                                                                                    _baseParameter.TankaHiritsu)
                                ent.CulcKingaku2 = CommonDocumentPrint.TrancateNumber(
                                                                                     ent.CulcTanka2.ToString(),
                                                                                     row.Item("Volume2").ToString())
                            End If
                            ent.KeihiKbn = row.Item("KeihiKbn").ToString()
                            ' The row is found again by its Nbr key and updated there, writing the
                            ' same values to Kingaku and SumKingaku.
                            Dim selectedRow As DataRow = data.Rows.Find(New Object() {row.Item("Nbr").ToString()})
                            If selectedRow IsNot Nothing Then
                                selectedRow.Item("Tanka1") = ent.CulcTanka1
                                selectedRow.Item("Kingaku1") = ent.CulcKingaku1
                                selectedRow.Item("SumKingaku1") = ent.CulcKingaku1
                                If _baseParameter.FirstOrChange = 2 Then
                                    selectedRow.Item("Tanka2") = ent.CulcTanka2
                                    selectedRow.Item("Kingaku2") = ent.CulcKingaku2
                                    selectedRow.Item("SumKingaku2") = ent.CulcKingaku2
                                End If
                                ' The entity amounts are refreshed so that EditSikyuHinKingaku
                                ' formats the recalculated values instead of the original ones.
                                ent.Kingaku1 = ent.CulcKingaku1.ToString()
                                ent.Kingaku2 = ent.CulcKingaku2.ToString()
                                If _baseParameter.ChangeTableOfCommon = 1 Then
                                    EditSikyuHinKingaku(ent, selectedRow)
                                End If
                            End If
                            Console.WriteLine(row.Item("SyubetsuNbr") & " " & ent.CulcKingaku1)
                        Next
                    End If
                End If
                ' befoKousyu holds the kousyu of the row just below the current one, because the
                ' loop runs upward. The expense totals collect a run of consecutive kousyu 6 rows.
                Dim rowNbr As Integer
                Dim kabu As Integer
                Dim befoKousyu As Integer
                Dim kousyu As Integer

                rowNbr = 0
                kabu = data.Rows.Count
                befoKousyu = 0
                kousyu = 0
                Dim sumKingaku1 As Object = Nothing
                Dim sumKingaku2 As Object = Nothing

                Dim shinbankou As String = String.Empty
                Dim keihiTotal1 As Long = 0
                Dim keihiTotal2 As Long = 0

                'Detail
                'フッターの計算時一番後ろから設定
                For i As Integer = data.Rows.Count - 1 To 0 Step -1
                    ' KousyuNbr and Nbr must convert to integers, or the pass throws.
                    kousyu = data.Rows(i)("KousyuNbr").ToString()
                    rowNbr = Integer.Parse(data.Rows(i)("Nbr").ToString())
                    Select Case kousyu
                        Case 6
                            ' Within a run of kousyu 6 rows, only those whose converted code is at
                            ' most "08" are added. The codes are compared as strings, so "09" and
                            ' "10" are both excluded.
                            shinbankou = CommonDocumentPrint.JudgeExpensesCode(data.Rows(i)("KeihiKbn").ToString())

                            If String.IsNullOrEmpty(shinbankou) = True Then
                                Console.WriteLine("経費区分変換エラー :" + data.Rows(i)("KeihiKbn").ToString())
                                If befoKousyu <> 6 Then
                                    keihiTotal1 = 0
                                    keihiTotal2 = 0
                                End If
                                Exit Select
                            End If
                            ' The bottom row of a run starts the totals afresh, so an excluded
                            ' code there sets them to zero.
                            If befoKousyu <> 6 Then
                                If shinbankou > "08" Then
                                    keihiTotal1 = 0
                                    keihiTotal2 = 0
                                Else
                                    keihiTotal1 = CType(Int(data.Rows(i)("SumKingaku1").ToString()), Long)
                                    keihiTotal2 = CType(Int(data.Rows(i)("SumKingaku2").ToString()), Long)
                                End If
                            Else
                                If shinbankou <= "08" Then
                                    keihiTotal1 = keihiTotal1 + Int(data.Rows(i)("SumKingaku1").ToString())
                                    keihiTotal2 = keihiTotal2 + Int(data.Rows(i)("SumKingaku2").ToString())
                                End If
                            End If
                        ' Kousyu 9 rows are left unchanged, but they still count as the row below
                        ' for the next iteration.
                        Case 9
                        Case Else
                            ' The row directly above a run of kousyu 6 rows receives the run's
                            ' total instead of a child sum.
                            If befoKousyu = 6 Then
                                data.Rows(i)("Kingaku1") = keihiTotal1
                                data.Rows(i)("SumKingaku1") = keihiTotal1
                                If _baseParameter.FirstOrChange = 2 Then
                                    data.Rows(i)("Kingaku2") = keihiTotal2
                                    data.Rows(i)("SumKingaku2") = keihiTotal2
                                End If
                            Else
                                ' Finds the next row of the same kousyu below this one. Its Nbr
                                ' marks where this row's child rows end.
                                Dim rowSelect As DataRow() = data.Select("KousyuNbr=" & kousyu & " AND " & rowNbr & " < Nbr", "Nbr")
                                If rowSelect.Count > 0 Then
                                    kabu = CType(rowSelect(0)("Nbr").ToString(), Integer)
                                Else
                                    ' With no later sibling the bound is one past the row
                                    ' count, so children are summed up to the last row.
                                    kabu = data.Rows.Count + 1
                                End If
                                ' Child rows are those one kousyu deeper, strictly between this
                                ' row and that bound. For example, a kousyu 1 row at Nbr 1 with
                                ' its next sibling at Nbr 4 sums the kousyu 2 rows at Nbr 2 and 3,
                                ' so 100 and 200 give 300.
                                Dim fomula As String = "KousyuNbr = " & (kousyu + 1) & " and " & rowNbr & " < Nbr and Nbr < " & kabu
                                ' Compute returns DBNull when no row matches, and the row then
                                ' keeps its own amounts.
                                sumKingaku1 = data.Compute("Sum(SumKingaku1)", fomula)
                                If Not IsDBNull(sumKingaku1) Then
                                    data.Rows(i)("Kingaku1") = sumKingaku1
                                    data.Rows(i)("SumKingaku1") = sumKingaku1
                                End If
                                If _baseParameter.FirstOrChange = 2 Then
                                    sumKingaku2 = data.Compute("Sum(SumKingaku2)", fomula)
                                    If Not IsDBNull(sumKingaku2) Then
                                        data.Rows(i)("Kingaku2") = sumKingaku2
                                        data.Rows(i)("SumKingaku2") = sumKingaku2
                                    End If
                                End If
                            End If
                    End Select
                    ' Recorded for every row, including rows where the Select exited early or a
                    ' kousyu 9 row was skipped.
                    befoKousyu = kousyu
                Next

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' 参逓情報データセット
        ''' </summary>
        ''' <param name="ent">参逓単価ヘッダー情報</param>
        ''' <param name="data">登録するテーブル</param>
        Private Sub SetSanteiKonkyoData(ByRef ent As DocumentPrintEntity, ByRef data As DataTable, ByVal identityIdCd As Integer)

            ' Sets the units on the caller's entity to "式" before copying, so the caller also sees
            ' the changed units. One row is added per call.
            Dim row As DataRow = data.NewRow
            Try

                ent.Tani1 = "式"
                ent.Tani2 = "式"

                'object : Entityクラスの構造にしたがって取得されている
                row("Indent") = 0
                row("Taisyogaku1") = ent.Taisyogaku1
                row("Tani1") = ent.Tani1
                row("Himoku1") = ent.Himoku1
                row("Himoku2") = ent.Himoku2
                ' The displayed values are stored with a leading apostrophe.
                row("HimokuV1") = "'" & ent.HimokuV1
                row("HimokuV2") = "'" & ent.HimokuV2
                row("CalcValue1") = "'" & ent.CalcValue1
                row("CalcFomula1") = ent.CalcFomula1

                row("Taisyogaku2") = ent.Taisyogaku2
                row("Tani2") = ent.Tani2
                row("Himoku3") = ent.Himoku3
                row("Himoku4") = ent.Himoku4
                row("Himoku5") = ent.Himoku5
                row("HimokuV3") = "'" & ent.HimokuV3
                row("HimokuV4") = "'" & ent.HimokuV4
                row("HimokuV5") = "'" & ent.HimokuV5
                row("CalcValue2") = "'" & ent.CalcValue2
                row("CalcFomula2") = ent.CalcFomula2

                row("Himoku5") = ent.Himoku5
                row("Himoku6") = ent.Himoku6
                row("Himoku7") = ent.Himoku7
                row("HimokuV5") = "'" & ent.HimokuV5
                row("HimokuV6") = "'" & ent.HimokuV6
                row("HimokuV7") = "'" & ent.HimokuV7
                row("CalcValue3") = "'" & ent.CalcValue3
                row("CalcFomula3") = ent.CalcFomula3

                data.Rows.Add(row)
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
        End Sub

#End Region

#Region "Make Report Data Header内訳書"

        ''' <summary>
        ''' 内訳書レポートデータヘッダー作成
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function SetUchiwakeDataHeader() As DataTable

            ' The table name comes from SetTableName(3). MakeReportDataHeader adds the columns and
            ' the single settings row.
            Dim data As DataTable = New DataTable(SetTableName(3))

            Try
                MakeReportDataHeader(data)
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try

            Return data
        End Function

        ''' <summary>
        ''' 内訳書ヘッダー情報データセット
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function MakeReportDataHeader(ByRef data As DataTable) As Boolean

            ' Expects a table without these four columns, because adding an existing column name
            ' throws. Only DbException is logged here; other errors propagate without logging. It
            ' returns True whenever no exception occurs.
            Dim row As DataRow
            Try
                '列を追加
                data.Columns.Add("font", GetType(String))
                data.Columns.Add("fontSize", GetType(String))
                ' Page is a Boolean column that always receives True. The integer FontSize is
                ' stored as text in its String column.
                data.Columns.Add("page", GetType(Boolean))
                data.Columns.Add("Adjust", GetType(String))
                row = data.NewRow
                row("font") = FontName
                row("fontSize") = FontSize
                row("page") = True
                row("Adjust") = Adjust
                data.Rows.Add(row)

            Catch ex As DbException
                Logger.WriteError(ex)
                Throw
            End Try

            Return True
        End Function

#End Region

#Region "Make Report Data Footer内訳書"

        ''' <summary>
        ''' 内訳書データフッター設定
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetUchiwakeDataFooter(ByRef data As DataSet, entHeader As DocumentPrintEntity)

            ' Builds the left footer from SetTableName(5) with the header entity, then the right
            ' footer from SetTableName(4). Each table is added to the data set only if its builder
            ' returns True, and the left one is added first.
            Dim dataFooter As DataTable
            Try
                dataFooter = New DataTable(SetTableName(5))
                If MakeReportDataFooterLeft(dataFooter, entHeader) = True Then
                    data.Tables.Add(dataFooter)
                End If

                dataFooter = New DataTable(SetTableName(4))
                If MakeReportDataFooterRight(dataFooter) = True Then
                    data.Tables.Add(dataFooter)
                End If

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try

        End Sub

#End Region

    End Class

End Namespace
