' Builds the breakdown-detail table for the general report, and sums temporary-construction
' amounts from a table with the same columns. EditUchiwakeDetailData and EditTekiyoColumn fill
' ConstructionDetailEntity values from source rows, and SetUchiwakeDetailData turns each entity
' into a row of the table that SetUchiwakeDataColumn lays out with Nbr as primary key.
' RecalculationUchiwakeDetailData then reprices the KousyuNbr 6 rows and rebuilds the total rows
' from the bottom up. SetReportKasetuKeihiData adds amounts into a Dic3 keyed by himoku key and a
' two-digit code. Every step reads _entHeader, _initData or _himokuList, so these must be loaded
' first, and the columns must exist before any row is added.
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Resources
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Utilities
Imports Tortalix.Standard
Imports Tortalix.Standard.Logging
Imports Evdadex.Common
Imports Evdadex.DocumentPrint.Definition.DocumentPrintDefinition
Imports Evdadex.Common.Utilities
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Dao
Imports Evdadex.DocumentPrint.Utility
Imports Evdadex.Common.DocumentPrint

Namespace Utility
Partial Public Class PrintGeneralReport
    Implements IDisposable

#Region "変数定義"

    '画面のloadは別クラスのため

#End Region

    ''' <summary>
    ''' Walks the rows in table order. Each KousyuNbr "1" row sets targetKasetuColumn, and every
    ''' KousyuNbr "6" row after it is added into reportCommonTemporaryConstruction under that key;
    ''' rows with any other KousyuNbr are ignored. Because targetKasetuColumn carries over from row
    ''' to row, a heading whose name matches nothing keeps the previous heading's key, or the empty
    ''' key before any match. The caller's dictionary is updated in place.
    ''' </summary>
    Private Sub SetReportKasetuKeihiData(kbn As String, ByRef reportCommonTemporaryConstruction As Dic3(Of String, String, Decimal), data As DataTable)
        Try
            Dim targetKasetuColumn As String = String.Empty
            Dim amountColumn As String = String.Empty
            '比率調整済のデータを採用するが、活成後データと最終データは同じ
            If kbn = 1 Then
                amountColumn = "SumKingaku1"
            Else
                amountColumn = "SumKingaku2"
            End If

            Dim kasetuKeihiData As New Dic3(Of String, String, Decimal)
            Dim reportKasetuSaveTable As Dic3(Of String, String, Decimal) = CommonDocumentPrint.MakeReportKasetsuExpensesSaveTable()
            For Each row As DataRow In data.Rows
                Dim kousyuNo As String = row("KousyuNbr").ToString()
                If kousyuNo = "1" Then
                    '科目設定
                    Dim kasetuItem = row("Himoku1").ToString()
                    ' The first _himokuList.n entry whose value equals the heading name supplies
                    ' the key.
                    For Each hm In _himokuList.n
                        If hm.Value = kasetuItem Then
                            targetKasetuColumn = hm.Key
                            Exit For
                        End If
                    Next
                    '仮設の場合、且つ科目が「事業損失施設防止費」、「事業損失防止施設費」の場合
                    If kasetuItem = "事業損失施設防止費" Or kasetuItem = "事業損失防止施設費" Then
                        targetKasetuColumn = "6"
                    End If
                    ''''20170929 if add
                    If kasetuItem = "業務委託料" Then
                        targetKasetuColumn = "8"
                    End If
                Else
                    If kousyuNo = "6" Then
                        ' Key "6" sends the amount to the business-loss calculation, and every
                        ' other key uses the general one. The amount is passed as text from the
                        ' column that kbn chose.
                        If targetKasetuColumn = "6" Then
                            'その他仮設
                            CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCosts(reportCommonTemporaryConstruction, row("KeihiKbn").ToString(), row(amountColumn).ToString(), targetKasetuColumn)
                        Else
                            CommonDocumentPrint.CalcReportKasetsuExpensesCosts(reportCommonTemporaryConstruction, row("KeihiKbn").ToString(), row(amountColumn).ToString(), targetKasetuColumn)
                        End If

                    End If
                End If
            Next

            ' Both adjustments change "00" in place, so this loop must finish before the next one
            ' reads it. Example: with 00=1000, 08=100, 09=50, 10=0 and 11=20, "00" becomes 830
            ' here, and with 12=30 it becomes 800 after the next loop.
            For Each hm In _himokuList.n
                '⑯現場管理費（調整後）の計算(現場管理費のみ計算を逆にする)
                reportCommonTemporaryConstruction(hm.Key, "00") = reportCommonTemporaryConstruction(hm.Key, "00") -
                                                                  (reportCommonTemporaryConstruction(hm.Key, "08") +
                                                                  reportCommonTemporaryConstruction(hm.Key, "09") +
                                                                  reportCommonTemporaryConstruction(hm.Key, "10") +
                                                                  reportCommonTemporaryConstruction(hm.Key, "11"))

            Next
            '一般管理費（調整後／Final）の計算
            For Each hm In _himokuList.n
                reportCommonTemporaryConstruction(hm.Key, "00") = reportCommonTemporaryConstruction(hm.Key, "00") - reportCommonTemporaryConstruction(hm.Key, "12") '⑰の値を取得して
            Next

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 内訳明細データテーブルの体を作成します。
    ''' </summary>
    ''' <param name="data"></param>
    ''' <remarks></remarks>
    Private Sub SetUchiwakeDataColumn(ByRef data As DataTable)
        ' Creates the column layout that every other method here writes to or reads from. Columns
        ' are added to whatever table is passed, so calling this twice on the same table fails on
        ' the duplicate column names.
        Try
            'インデント
            data.Columns.Add("Indent", GetType(String))
            '項目番号
            Dim nbrColumn As DataColumn = data.Columns.Add("Nbr", GetType(Integer))
            '工種番号（１〜１０、）
            data.Columns.Add("KousyuNbr", GetType(Integer))
            '名　称＋イベント番号
            data.Columns.Add("Himoku1", GetType(String))         '項目1：名称
            '項目データー
            data.Columns.Add("Himoku2", GetType(String))         '項目2：仕　様
            data.Columns.Add("Himoku3", GetType(String))         '項目3：摘　要
            '単位計算用
            data.Columns.Add("Volume1", GetType(String))         '数量1
            data.Columns.Add("Tani", GetType(String))            '単位
            data.Columns.Add("Tanka1", GetType(String))          '単価1
            data.Columns.Add("Kingaku1", GetType(String))        '金額1
            ' Amounts are kept twice. The Kingaku columns are text so they can hold blanks or
            ' bracketed display values, while the SumKingaku columns are Decimal and feed the
            ' Compute sums and the totals.
            data.Columns.Add("SumKingaku1", GetType(Decimal))       '金額1
            data.Columns.Add("Volume2", GetType(String))         '数量2
            data.Columns.Add("Tanka2", GetType(String))          '単価2
            data.Columns.Add("Kingaku2", GetType(String))        '金額2
            data.Columns.Add("SumKingaku2", GetType(Decimal))       '金額2
            ' The Tekiyo columns exist only when OutputTekiyo is False. SetUchiwakeDetailData
            ' tests the same flag before writing them, so both checks must change together.
            If Not _entHeader.OutputTekiyo Then
                data.Columns.Add("Tekiyo1", GetType(String))         '摘要1：項目番号
                data.Columns.Add("Tekiyo2", GetType(String))         '摘要２：経費区分'roumuhiritu
                data.Columns.Add("Tekiyo3", GetType(String))         '摘要3：種別（A-1）
            End If
            data.Columns.Add("KeihiKbn", GetType(String))         '経費区分
            data.Columns.Add("SyubetsuNbr", GetType(String))         '種別番号
            data.Columns.Add("TaiwaKumiawase", GetType(String))         '対話組合せ

            ' Nbr is the primary key, so RecalculationUchiwakeDetailData can use Rows.Find, and
            ' adding a second row with the same Nbr throws a ConstraintException.
            data.PrimaryKey = New DataColumn() {nbrColumn}

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 内訳明細データテーブルにデータをコピーする
    ''' </summary>
    ''' <param name="row">書き込み対象</param>
    ''' <param name="ent">内訳精算ディテール</param>
    ''' <remarks></remarks>
    Private Sub EditUchiwakeDetailData(row As DataRow, ByRef ent As ConstructionDetailEntity)
        Try

            ' The kousyu_nbr text is compared with the number 6, so it is converted numerically
            ' and must be numeric. Type-6 rows keep quantity, unit, prices and expense codes; all
            ' other rows keep only name, amounts and remark numbers.
            If row("kousyu_nbr").ToString = 6 Then
                '工種番号が６の場合
                ent.Indent = row("kousyu_nbr").ToString                         'インデント
                ent.Nbr = CInt(row("nbr").ToString)                             '項目番号
                ent.KousyuNbr = CInt(row("kousyu_nbr").ToString)                '工種番号（１〜１０、）
                '名　称＋イベント番号
                ent.Himoku1 = row("meisyo").ToString
                '項目データー
                ent.Himoku2 = row("kikaku").ToString             '項目2：仕　様

                ent.Himoku3 = row("tekiyo1").ToString             '項目3：摘　要
                ent.Tani = row("tani_name").ToString                    '単位
                ent.KeihiKbn = row("keihi_kbn").ToString                '経費区分
                ent.SyubetsuNbr = row("syubetsu_nbr").ToString          '種別番号
                ent.TaiwaKumiawase = row("taiwa_kumiawase").ToString    '対話組合せ
                ' Nbr is left-padded to four digits behind an apostrophe, so nbr 12 gives "'0012".
                ent.Tekiyo1 = "'" & row("nbr").ToString.PadLeft(4, "0")                     '摘要1：項目番号
                ent.Tekiyo2 = row("bikou2").ToString                                        '摘要２：経費区分'roumuhiritu
                ent.Tekiyo3 = row("syubetsu_nbr").ToString & " " & row("bikou1").ToString   '摘要3：種別（A-1）


                '単位計算用
                ent.Volume1 = row("suryo1").ToString         '数量1
                ent.Tanka1 = row("tanka").ToString           '単価1
                ent.Kingaku1 = row("kingaku").ToString          '金額1
                ' When FirstOrChange is 1, the second quantity, price and amount stay blank.
                ' SetUchiwakeDetailData then copies the blank Kingaku2 unchanged and stores 0 in
                ' SumKingaku2.
                If _entHeader.FirstOrChange = 1 Then
                    ent.Volume2 = ""         '数量2
                    ent.Tanka2 = ""           '単価2
                    ent.Kingaku2 = ""           '金額2
                Else
                    ent.Volume2 = row("suryo2").ToString         '数量2
                    ent.Tanka2 = row("tanka2").ToString          '単価2
                    ent.Kingaku2 = row("kingaku2").ToString          '金額2
                End If
            Else
                'それ以外の場合でも、インデントは取得しておく
                ent.Indent = row("kousyu_nbr").ToString                         'インデント
                ent.Nbr = CInt(row("nbr").ToString)                             '項目番号
                ent.KousyuNbr = CInt(row("kousyu_nbr").ToString)                '工種番号（１〜１０、）
                '名　称＋イベント番号
                ent.Himoku1 = row("meisyo").ToString
                ''20170929 if add
                If _entHeader.OrderOrgan = "01" Then
                    ' The name is rewritten only for OrderOrgan "01", and only where the text
                    ' 一括計上価格 occurs. The result is one of the names that SetReportKasetuKeihiData
                    ' maps to key "8".
                    ent.Himoku1 = Replace(ent.Himoku1, "一括計上価格", "業務委託料")
                End If
                '項目データー
                ent.Himoku2 = row("kikaku").ToString             '項目2：仕　様
                ent.Himoku3 = row("tekiyo1").ToString             '項目3：摘　要

                '単位計算用
                ent.Volume1 = ""         '数量1
                ent.Tani = ""            '単位
                ent.Tanka1 = ""          '単価1
                ent.Kingaku1 = row("kingaku").ToString         '金額1
                ent.Volume2 = ""         '数量2
                ent.Tanka2 = ""          '単価2
                If _entHeader.FirstOrChange = 1 Then
                    ent.Kingaku2 = ""        '金額2
                Else
                    ent.Kingaku2 = row("kingaku2").ToString        '金額2
                End If

                ' The expense code, type number and combination are blank on these rows, unlike
                ' type-6 rows, which copy them from the source.
                ent.KeihiKbn = ""        '経費区分
                ent.SyubetsuNbr = ""        '種別番号
                ent.TaiwaKumiawase = ""    '対話組合せ
                ent.Tekiyo1 = "'" & row("nbr").ToString.PadLeft(4, "0")      '摘要1：項目番号
                ent.Tekiyo2 = row("bikou2").ToString      '摘要２：経費区分'roumuhiritu
                ' Unlike type-6 rows, the third remark here takes bikou3 alone, with no type
                ' number.
                ent.Tekiyo3 = row("bikou3").ToString      '摘要3：種別（A-1）
            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 摘要欄を編集します。
    ''' </summary>
    ''' <param name="row">書き込み対象</param>
    ''' <param name="ent">内訳精算ディテール</param>
    ''' <remarks></remarks>
    Private Sub EditTekiyoColumn(row As DataRow, ByRef ent As ConstructionDetailEntity)
        ' Rebuilds all three remark texts and assigns them at the end, replacing whatever
        ' EditUchiwakeDetailData put in Tekiyo1 to Tekiyo3. Rows other than KousyuNbr 6 get only
        ' the padded number and two empty remarks.
        Try
            Dim tekiyo1 As String = String.Empty
            Dim tekiyo2 As String = String.Empty
            Dim tekiyo3 As String = String.Empty
            If row("kousyu_nbr").ToString = 6 Then
                ' roumu is converted for every type-6 row before any branch uses it, so it must
                ' hold a number even when no later case reads it.
                Dim roumuhiritu As Decimal = Convert.ToDecimal(row("roumu").ToString)
                ' The listed expense codes get the bare padded number. Any other code gets the
                ' padded number, a space, and the name that ExpensesDivisions returns for the
                ' code.
                Select Case row("keihi_kbn").ToString
                    Case "10000000" _
                       , "70000000" _
                       , "10110000" _
                       , "70000000" _
                       , "10000000" _
                       , "70110000"

                        tekiyo1 = "'" & row("nbr").ToString.PadLeft(4, "0")
                    Case Else
                        tekiyo1 = row("nbr").ToString.PadLeft(4, "0") & " " & ExpensesDivisions.GetDivisionName(row("keihi_kbn").ToString)          '摘要3：種別（A-1）
                End Select

                If Not row("syubetsu_nbr").Equals(String.Empty) Then
                    ' The master type of the trimmed syubetsu_nbr decides how the second remark is
                    ' built. "M" uses the kadou_kbn fields; "R", "T", "Z" and all other types use
                    ' the labour ratio in different ways.
                    Select Case Common.Utilities.GetMasterTypeOfCommonCode(Parse.ToString(row("syubetsu_nbr"), False).Trim, True)
                        Case "M"
                            Dim kadouKbn1 As String = row("kadou_kbn1").ToString
                            ' A kadou_kbn1 of 0 prints 標準時間. Otherwise the value is divided by
                            ' ten, so 35 gives " t=3.5".
                            If Convert.ToDecimal(kadouKbn1) = 0 Then
                                tekiyo2 = "標準時間"
                            Else
                                tekiyo2 = " t=" & CType(row("kadou_kbn1").ToString, Double) / 10
                            End If

                            Dim kadou3 As Integer = Int32.Parse(row("kadou_kbn3").ToString)
                            ' The leading space is trimmed before the work type is appended. So 35
                            ' with kadou_kbn3 1 gives "t=3.5 岩１作業", and kadou_kbn3 20 gives "t=3.5
                            ' 20％割増".
                            Select Case kadou3
                                Case 0
                                    tekiyo2 = Trim(tekiyo2) & " 標準作業"
                                Case 1
                                    tekiyo2 = Trim(tekiyo2) & " 岩１作業"
                                Case 2
                                    tekiyo2 = Trim(tekiyo2) & " 岩２作業"
                                Case Else
                                    tekiyo2 = Trim(tekiyo2) & " " & row("kadou_kbn3").ToString & "％割増"
                            End Select
                        Case "R", "T"

                            ' Cases are tried in order, so the fixed ratios take priority over the
                            ' final catch-all. For example, 1.06 prints 時間外割増(1.060), 1.55 prints
                            ' 夜間割増(1.500), an unlisted 1.25 prints 労務割増(1.250), and exactly 1
                            ' leaves the remark empty.
                            Select Case roumuhiritu
                                Case Convert.ToDecimal("1.5")
                                    tekiyo2 = String.Format("夜間割増({0})", roumuhiritu.ToString("0.000"))
                                Case Convert.ToDecimal("1.06")
                                    tekiyo2 = String.Format("時間外割増({0})", roumuhiritu.ToString("0.000"))
                                Case Convert.ToDecimal("1.14")
                                    tekiyo2 = String.Format("時間外割増({0})", roumuhiritu.ToString("0.000"))
                                Case Convert.ToDecimal("1.55")
                                    tekiyo2 = String.Format("夜間割増({0})", "1.500")
                                Case Is <> 1D
                                    tekiyo2 = String.Format("労務割増({0})", roumuhiritu.ToString("0.000"))
                            End Select
                        Case "Z"
                            ' For type "Z", only the two night ratios produce text; every other
                            ' ratio leaves the remark empty.
                            If roumuhiritu = Convert.ToDecimal("1.5") Or roumuhiritu = Convert.ToDecimal("1.55") Then
                                tekiyo2 = "夜間割増"
                            End If
                        Case Else
                            ' The string case values are converted to Decimal for the comparison,
                            ' and ratios that are not listed leave the remark empty.
                            Select Case roumuhiritu
                                Case "1.5"
                                    tekiyo2 = "夜間割増"
                                Case "1.06"
                                    tekiyo2 = "時間制約有"
                                Case "1.14"
                                    tekiyo2 = "時間制約有"
                                Case "1.55"
                                    tekiyo2 = "夜間時間制約有"
                            End Select
                    End Select
                    Dim keijyoRitsu As String = row("keijyo_ritsu").ToString
                    tekiyo3 = row("syubetsu_nbr").ToString
                    ' keijyo_ritsu must be numeric. A ratio of 1 is omitted. Any other ratio is
                    ' shown with three decimals and a trailing space, so "A-1" with 0.5 gives
                    ' "A-1×0.500 " followed by bikou1.
                    If (CDbl(keijyoRitsu) = 1) Then
                        tekiyo3 = Trim(tekiyo3) & " " & row("bikou1").ToString
                    Else
                        tekiyo3 = Trim(tekiyo3) & "" & "×" & CDbl(keijyoRitsu).ToString("#0.000 ") & row("bikou1").ToString
                    End If
                End If
            Else
                tekiyo1 = "'" & row("nbr").ToString.PadLeft(4, "0")
            End If
            ent.Tekiyo1 = tekiyo1
            ent.Tekiyo2 = tekiyo2
            ent.Tekiyo3 = tekiyo3
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 対象データを内訳明細データにコピーする
    ''' </summary>
    ''' <param name="ent">内訳精算ディテール</param>
    ''' <param name="data">対象のテーブル</param>
    ''' <remarks></remarks>
    Private Sub SetUchiwakeDetailData(ent As ConstructionDetailEntity, ByRef data As DataTable)
        ' The row is created outside Try and added only at the very end, so a failed conversion
        ' leaves the table unchanged.
        Dim row As DataRow = data.NewRow()

        Try
            'インデント
            row("Indent") = ent.Indent
            '項目番号
            row("Nbr") = ent.Nbr
            '工種番号（１〜１０、）
            row("KousyuNbr") = ent.KousyuNbr
            row("Himoku1") = ent.Himoku1         '項目1：名称
            '項目データー
            row("Himoku2") = ent.Himoku2         '項目2：仕　様
            row("Himoku3") = ent.Himoku3         '項目3：摘　要
            '単位計算用
            row("Volume1") = ent.Volume1         '数量1
            row("Tani") = ent.Tani            '単位
            row("Tanka1") = ent.Tanka1          '単価1
            row("Volume2") = ent.Volume2         '数量2
            row("Tanka2") = ent.Tanka2          '単価2
            '額が存在しない場合、UIから飛んでくるのは空文字のため0に変換
            row("Kingaku1") = If(ent.Kingaku1 = "", "0", ent.Kingaku1)        '金額1
            ' A blank second amount becomes "0" only when FirstOrChange is 2. Otherwise Kingaku2
            ' is copied as given, and EditUchiwakeDetailData leaves it blank for FirstOrChange 1.
            If _entHeader.FirstOrChange = 2 Then
                If ent.KousyuNbr = 9 And _entHeader.FirstOrChange = 1 Then
                    row("Kingaku2") = ""
                Else
                    row("Kingaku2") = If(ent.Kingaku2 = "", "0", ent.Kingaku2)        '金額2
                End If
            Else
                row("Kingaku2") = ent.Kingaku2        '金額2
            End If
            ' The SumKingaku columns are numeric copies of the raw amounts, with a blank read as
            ' 0. They are filled before EditSikyuHinKingaku may replace the text columns, so the
            ' totals never depend on the bracketed display.
            row("SumKingaku1") = CDec(If(ent.Kingaku1 = "", 0, ent.Kingaku1))
            row("SumKingaku2") = CDec(If(ent.Kingaku2 = "", 0, ent.Kingaku2))

            '新しい金額表示の場合
            If _initData.ChangeTableOfCommon = 1 _
                And ent.KousyuNbr = 6 Then
                EditSikyuHinKingaku(ent, row)
            End If

            '単価率は出力に含めない
            If Not _entHeader.OutputTekiyo Then
                '摘要
                row("Tekiyo1") = ent.Tekiyo1         '摘要1：項目番号
                row("Tekiyo2") = ent.Tekiyo2         '摘要２：経費区分'roumuhiritu
                row("Tekiyo3") = ent.Tekiyo3         '摘要3：種別（A-1）
            End If

            row("KeihiKbn") = ent.KeihiKbn         '経費区分
            row("SyubetsuNbr") = ent.SyubetsuNbr         '種別番号
            row("TaiwaKumiawase") = ent.TaiwaKumiawase          '対話組合せ
            data.Rows.Add(row)
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 印字設定が変わった場合のための金額の編集
    ''' </summary>
    ''' <param name="ent"></param>
    ''' <param name="editRow"></param>
    ''' <remarks></remarks>
    Private Sub EditSikyuHinKingaku(ent As ConstructionDetailEntity, ByRef editRow As DataRow)
        Try

            ' JudgeExpensesCode turns the stored code into the two-digit code tested below. An
            ' empty result is written to the console, and the row is left unformatted.
            Dim keihiKbn As String = CommonDocumentPrint.JudgeExpensesCode(ent.KeihiKbn)

            If String.IsNullOrEmpty(keihiKbn) Then
                Console.WriteLine("経費区分変換エラー :" & ent.KeihiKbn)
                Exit Sub
            End If

            ' Codes above 08 are shown in brackets with thousands separators, so 1234567 becomes
            ' "( 1,234,567 )". CLng rounds halves to even, so 1234.5 shows as 1,234.
            If CInt(keihiKbn) > 8 Then
                '1．設計計算書の内訳明細単価(黄色)を比率単価に置き換える。
                '2．比率金額=比率単価ｘ数量
                '3．設計計算書の内訳明細金額(黄色)を比率金額に置き換える。
                '4．仮設工事の各々の金額を比率金額に置き換える。(黄色に該当するものは、置き換えていますよ)
                '5．共通仮設費の金額他を比率金額に置き換える。
                editRow("Kingaku1") = String.Format("( {0} )", CLng(If(ent.Kingaku1 = "", "0", ent.Kingaku1)).ToString("#,##0"))
                ' The second amount is reformatted only when FirstOrChange is 2; otherwise it
                ' keeps its text.
                If _entHeader.FirstOrChange = 2 Then
                    '名称科目用
                    If ent.KousyuNbr = 9 And _entHeader.FirstOrChange = 2 Then
                        editRow("Kingaku2") = ""
                    End If
                    editRow("Kingaku2") = String.Format("( {0} )", CLng(If(ent.Kingaku2 = "", "0", ent.Kingaku2)).ToString("#,##0"))
                End If
            End If
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    '全てのテーブルを対象に単価を計算しなおす処理
    Private Sub RecalculationUchiwakeDetailData(ByRef data As DataTable)

        ' Runs in two passes over a table that must already be filled. The first pass reprices
        ' every KousyuNbr 6 row, and the second rebuilds the total rows from the repriced
        ' SumKingaku values.
        Try

            Dim uchiwakeRow As DataRow() = Nothing
            '1．まず業務のデータ行を取り出し、統計単価を取得する。
            uchiwakeRow = data.Select("KousyuNbr=" & 6)


            '※見積単価を採用している場合は、金額1に変化があり金額2にある金額の変化点を採用する。
            '※それ以外の場合は建設単価の変化点を金額1,2共に採用する。
            If uchiwakeRow IsNot Nothing AndAlso uchiwakeRow.Count > 0 Then
                ' One entity is reused for all rows. KeihiKbn, Kingaku1 and Kingaku2 are
                ' reassigned on each pass before EditSikyuHinKingaku reads them.
                Dim entCulc As New Entities.ConstructionDetailEntity
                For Each rowselect As DataRow In uchiwakeRow
                    ' The new unit price is TrancateNumber applied to the row's price and the
                    ' header's TankaHiritsu. The new amount is TrancateNumber applied to that
                    ' price and the quantity. The second set is computed only when FirstOrChange
                    ' is 2.
                    entCulc.CulcTanka1 = CommonDocumentPrint.TrancateNumber(rowselect("Tanka1"), _entHeader.TankaHiritsu)
                    entCulc.CulcKingaku1 = CommonDocumentPrint.TrancateNumber(entCulc.CulcTanka1.ToString, rowselect("Volume1").ToString)
                    If _entHeader.FirstOrChange = 2 Then
                        entCulc.CulcTanka2 = CommonDocumentPrint.TrancateNumber(rowselect("Tanka2"), _entHeader.TankaHiritsu)
                        entCulc.CulcKingaku2 = CommonDocumentPrint.TrancateNumber(entCulc.CulcTanka2.ToString, rowselect("Volume2").ToString)
                    End If
                    entCulc.KeihiKbn = rowselect("KeihiKbn").ToString

                    ' Find uses the Nbr primary key, so it returns the same table row that Select
                    ' returned. SumKingaku is overwritten as well, so the later sums use the
                    ' repriced values.
                    Dim row As DataRow = data.Rows.Find(rowselect("Nbr").ToString)
                    If row IsNot Nothing Then
                        row("Tanka1") = entCulc.CulcTanka1
                        row("Kingaku1") = entCulc.CulcKingaku1
                        row("SumKingaku1") = entCulc.CulcKingaku1

                        If _entHeader.FirstOrChange = 2 Then
                            row("Tanka2") = entCulc.CulcTanka2
                            row("Kingaku2") = entCulc.CulcKingaku2
                            row("SumKingaku2") = entCulc.CulcKingaku2
                        End If
                        entCulc.Kingaku1 = entCulc.CulcKingaku1.ToString
                        entCulc.Kingaku2 = entCulc.CulcKingaku2.ToString

                        'シンプル印刷の場合      '2016/12/09 追加　金額端数処理

                        If _initData.ChangeTableOfCommon = 1 Then
                            EditSikyuHinKingaku(entCulc, row)
                        End If
                    End If
                    Console.WriteLine(rowselect("SyubetsuNbr") & " " & entCulc.CulcKingaku1)

                Next
            End If

            ''''これから紐づくその他工事と計の項目を修正する　ここから End
            Dim nbrNo As Integer = 0
            Dim nextNbrNo As Integer = data.Rows.Count
            Dim PastKousyuNbr As Integer = 0    '一つ前の工種番号
            Dim KousyuNo As Integer = 0         '対象の工種番号
            Dim Culc1 As Decimal = 0            '第一回目の計算値
            Dim GokeiKingaku1 As Object = Nothing '紐づく計の値
            Dim GokeiKingaku2 As Decimal = 0 '紐づく計の値
            Dim Tmp As Object = Nothing         '一時的な（ソートエラー）
            Dim ChkData As String = String.Empty
            ' Rows are visited from last to first in table order, and PastKousyuNbr holds the
            ' KousyuNbr of the row directly below the current one. Rows below a total are
            ' therefore final before that total reads them.
            For index As Integer = data.Rows.Count - 1 To 0 Step -1
                KousyuNo = CInt(data.Rows(index)("KousyuNbr").ToString)
                nbrNo = Integer.Parse(data.Rows(index)("Nbr").ToString)
                Select Case KousyuNo
                    Case 6
                        ChkData = CommonDocumentPrint.JudgeExpensesCode(data.Rows(index)("KeihiKbn").ToString)
                        ' When the code cannot be converted, the row adds nothing; if it is at the
                        ' start of a run, the sums are first reset to 0.
                        If String.IsNullOrEmpty(ChkData) Then
                            Console.WriteLine("経費区分変換エラー :" & data.Rows(index)("KeihiKbn").ToString)
                            If PastKousyuNbr < 6 Then
                                Culc1 = 0
                                GokeiKingaku2 = 0
                            End If
                            Exit Select
                        End If

                        'A. 1回目の「計」そのものの値を出力するのは以下の時
                        '①KousyuNbr=6ならば
                        '②共通仮設費のレコードNbr >その他工事のレコードNbr
                        '③その他工事の「計」のレコードが無い場合
                        If PastKousyuNbr < 6 Then
                            If ChkData > "08" Then
                                'Culc2 =0、Culc1＝0
                                Culc1 = 0
                                GokeiKingaku2 = 0
                            Else
                                ' Int drops the fraction downward before CDec, so 1234.9 adds
                                ' 1234.
                                Culc1 = CDec(Int(data.Rows(index)("SumKingaku1").ToString))
                                GokeiKingaku2 = CDec(Int(data.Rows(index)("SumKingaku2").ToString))
                            End If
                        Else
                            '2Stepから差分計算
                            '2の計
                            If ChkData > "08" Then
                                Exit Select
                            Else
                                Culc1 += CDec(Int(data.Rows(index)("SumKingaku1").ToString))
                                GokeiKingaku2 += CDec(Int(data.Rows(index)("SumKingaku2").ToString))
                            End If
                        End If


                    ' KousyuNbr 9 rows are left as they are, but they still become PastKousyuNbr.
                    ' So the row above one of them is filled by the range sum below, not by the
                    ' running sum.
                    Case 9
                        '共仮同士（計)と最新の計の場合は何もしない
                        '※共通仮設費の計の重複した場合の除去をおこなう

                    Case Else
                        '共仮以降、初回の計の場合はそのまま差し込む。
                        If PastKousyuNbr = 6 Then
                            data.Rows(index)("Kingaku1") = Culc1
                            data.Rows(index)("SumKingaku1") = Culc1
                            If _entHeader.FirstOrChange = 2 Then
                                data.Rows(index)("Kingaku2") = GokeiKingaku2
                                data.Rows(index)("SumKingaku2") = GokeiKingaku2
                            End If
                        Else
                            '二つめの「計」の場合は、直近の計（NEXT)より小さくて、同工事の直前の計より大きい対象レコードを取得し、
                            'すべての金額の合計を算出する。
                            Dim drWorks As DataRow() = data.Select("KousyuNbr=" & KousyuNo & " AND " & nbrNo & " < Nbr", "Nbr")
                            If drWorks.Count > 0 Then
                                nextNbrNo = CInt(drWorks(0)("Nbr").ToString)
                            Else
                                ' Without a later row of the same KousyuNbr, the range has no
                                ' upper bound.
                                nextNbrNo = Integer.MaxValue
                            End If
                            ' Arithmetic binds before &, so KousyuNo + 1 is added first. A
                            ' KousyuNbr 2 row at Nbr 20, with the next KousyuNbr 2 row at 30,
                            ' gives "KousyuNbr = 3 and 20 < Nbr and Nbr < 30".
                            Dim limit As String = "KousyuNbr = " & KousyuNo + 1 & " and " & nbrNo & " < Nbr and Nbr < " & nextNbrNo
                            Tmp = data.Compute("Sum(SumKingaku1)", limit)
                            ' Compute returns DBNull when no row matches, and that case is stored
                            ' as 0.
                            If CommonFunctions.IsNull(Tmp) Then
                                Tmp = 0
                            End If
                            data.Rows(index)("Kingaku1") = Tmp
                            data.Rows(index)("SumKingaku1") = Tmp
                            If _entHeader.FirstOrChange = 2 Then
                                GokeiKingaku1 = data.Compute("Sum(SumKingaku2)", limit)
                                If CommonFunctions.IsNull(GokeiKingaku1) Then
                                    GokeiKingaku1 = 0
                                End If
                                data.Rows(index)("Kingaku2") = GokeiKingaku1
                                data.Rows(index)("SumKingaku2") = GokeiKingaku1
                            End If

                        End If

                End Select
                PastKousyuNbr = KousyuNo
            Next

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' ヘッダテーブルを内訳精算書印字用データに整形する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetUchiwakeDataHeader() As DataTable

        '内訳精算書印字用データテーブル作成
        '表示番号対応
        Dim uchiwakePrintDataHeader As New DataTable(SetTableName(3))
        '基本的な項目追加
        Try
            ''印字用ヘッダーパラメータの設定
            MakeReportDataHeader(uchiwakePrintDataHeader)

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
        ' Returns a one-row settings table named by SetTableName(3), holding the font, size, page
        ' flag and prefix text.
        Return uchiwakePrintDataHeader

    End Function
    ''' <summary>
    ''' 印字用ヘッダーパラメータの設定
    ''' </summary>
    ''' <param name="data">内訳精算書印字用データテーブル</param>
    ''' <remarks>
    ''' <para>履歴</para>
    ''' <para>20170317　ヘッダー部の書き込みを関数化</para>
    ''' </remarks>
    Private Function MakeReportDataHeader(ByRef data As DataTable) As Boolean

        Try


            ' The columns are added to the table that is passed in, so it must not already have
            ' them. The single row takes FontName, FontSize and Adjust, and page is always True.
            data.Columns.Add("font", GetType(String))         'フォント名
            data.Columns.Add("fontSize", GetType(String))         'フォントサイズ
            data.Columns.Add("page", GetType(Boolean))         'ページ
            data.Columns.Add("Adjust", GetType(String))         '前置き文字

            Dim row As DataRow = data.NewRow()

            row("font") = FontName
            row("fontSize") = FontSize
            row("page") = True
            row("Adjust") = Adjust
            data.Rows.Add(row)
        Catch ex As DbException
            ' Only DbException is caught and logged here. Other exceptions, such as the
            ' DuplicateNameException from adding a column twice, pass up without logging.
            Logger.WriteError(ex)
            Throw ex
        End Try
        ' Returns True on every path that completes, so failures appear as exceptions rather than
        ' as False.
        Return True
    End Function

End Class
End Namespace
