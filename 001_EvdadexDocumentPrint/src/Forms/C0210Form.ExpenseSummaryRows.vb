' Builds the rows of a cost-breakdown table from totals the form already holds in its fields and
' from several amount text boxes, appending each nonzero item to a DataTable the caller passes in.
' Rows follow a fixed sequence: direct construction cost, then common temporary cost (broken down
' only for work category 3), then net construction cost. After that comes either a flat-rate
' overhead path or a site-management and general-administration path, and each one ends in the
' construction price. CalcExpense reads these fields but never computes them, so they must be
' filled before it runs. Each row carries a level from 1 to 3 and a label indented to match, and
' the table's row order is simply the order of the Rows.Add calls.
Imports System.Data.SqlClient
Imports Tortalix.Standard.Logging
Imports Evdadex.Operation.OriginalFunctions

Namespace Forms
Partial Public Class C0210Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "共通変数"

#End Region

#Region "内訳額計算"

    ''' <summary>
    ''' Fills data in place and never reassigns the parameter, so the caller sees the added rows
    ''' through its own table reference. It returns True whenever it completes.
    ''' </summary>
    Private Function CalcExpense(ByRef data As DataTable) As Boolean
        CalcExpense = True
        Try

            Dim dataR As DataRow
            Dim HatNo As String = ""
            Dim STNM As String = ""
            Dim STNM_nw As String = ""
            Dim STNM_w As String = ""
            Dim gouNo As Integer = 0
            '見出しの出力
            '--------------------------------------
            '直接工事費
            '--------------------------------------
            If _SumChokohi > 0 Then
                ' Every row sets the same columns: NO, a code that several rows share and so does
                ' not identify a row on its own; Level; the label in KOSHU; the amount in KINGAKU;
                ' and constant ID, DISPFLG and UNDO values. Int drops the fraction, so 1,234.9 is
                ' stored as 1234.
                dataR = data.NewRow
                dataR("NO") = "100"
                dataR("Level") = "1"
                dataR("KOSHU") = "直接工事費"
                dataR("KINGAKU") = Int(_SumChokohi)
                dataR("ID") = "0"
                dataR("DISPFLG") = "1"
                dataR("UNDO") = "0"
                data.Rows.Add(dataR)


            End If
            ' Categories 1, 2, 4, 5 and 6 add only the common temporary cost total, and category 3
            ' adds its breakdown as well. Any other value adds no common temporary cost row, even
            ' when _SumKyotuhi is positive.
            Select Case _initData.WorkKubun
                Case 1, 2, 5, 4, 6
                    '共通仮設費（計）
                    If _SumKyotuhi > 0 Then
                        dataR = data.NewRow
                        dataR("NO") = "101"
                        dataR("Level") = "2"
                        dataR("KOSHU") = "　共通仮設費計"
                        dataR("KINGAKU") = Int(_SumKyotuhi)
                        dataR("ID") = "0"
                        dataR("DISPFLG") = "1"
                        dataR("UNDO") = "0"
                        data.Rows.Add(dataR)
                    End If
                Case 3
                    '段3-2-3
                    If _SumKyotuhi > 0 Then
                        dataR = data.NewRow
                        dataR("NO") = "101"
                        dataR("Level") = "2"
                        dataR("KOSHU") = "　共通仮設費計"
                        dataR("KINGAKU") = Int(_SumKyotuhi)
                        dataR("ID") = "0"
                        dataR("DISPFLG") = "1"
                        dataR("UNDO") = "0"
                        data.Rows.Add(dataR)
                    End If
                    '共通仮設費（率）
                    If _Kyotu_Ritubun > 0 Then
                        ' The rate-based part of the common temporary cost is shown as a level-3
                        ' detail under the level-2 total added just above.
                        dataR = data.NewRow
                        dataR("NO") = "101"
                        dataR("Level") = "3"
                        dataR("KOSHU") = "    運搬費～営繕費等（率計上）"
                        dataR("KINGAKU") = Int(_Kyotu_Ritubun)
                        dataR("ID") = "0"
                        dataR("DISPFLG") = "1"
                        dataR("UNDO") = "0"
                        data.Rows.Add(dataR)
                    End If
                    '事業損失防止施設費
                    If _SumJigyoSon > 0 Then
                        dataR = data.NewRow
                        dataR("NO") = "101"
                        dataR("Level") = "3"
                        dataR("KOSHU") = "    事業損失防止施設費"
                        dataR("KINGAKU") = Int(_SumJigyoSon)
                        dataR("ID") = "0"
                        dataR("DISPFLG") = "1"
                        dataR("UNDO") = "0"
                        data.Rows.Add(dataR)
                    End If
                    '運搬費
                    If IsNumeric(OtherUnpanTextBoxEx.Text) AndAlso OtherUnpanTextBoxEx.Text > 0 Then
                        ' IsNumeric is checked first and AndAlso short-circuits, so the
                        ' string-to-number comparison with zero runs only on numeric text. An
                        ' empty or non-numeric box is skipped instead of failing conversion. The
                        ' same guard repeats for the preparation, technical management, service,
                        ' safety and repair boxes, which take codes 103 to 107.
                        dataR = data.NewRow
                        dataR("NO") = "102"
                        dataR("Level") = "3"
                        dataR("KOSHU") = "    運搬費"
                        dataR("KINGAKU") = Int(OtherUnpanTextBoxEx.Text)
                        dataR("ID") = "0"
                        dataR("DISPFLG") = "1"
                        dataR("UNDO") = "0"
                        data.Rows.Add(dataR)
                    End If
                    '準備費
                    If IsNumeric(OtherJyunbiTextBoxEx.Text) AndAlso OtherJyunbiTextBoxEx.Text > 0 Then
                        dataR = data.NewRow
                        dataR("NO") = "103"
                        dataR("Level") = "3"
                        dataR("KOSHU") = "    準備費"
                        dataR("KINGAKU") = Int(OtherJyunbiTextBoxEx.Text)
                        dataR("ID") = "0"
                        dataR("DISPFLG") = "1"
                        dataR("UNDO") = "0"
                        data.Rows.Add(dataR)
                    End If
                    '技術管理費
                    If IsNumeric(OtherGijyutuTextBoxEx.Text) AndAlso OtherGijyutuTextBoxEx.Text > 0 Then
                        dataR = data.NewRow
                        dataR("NO") = "104"
                        dataR("Level") = "3"
                        dataR("KOSHU") = "    技術管理費"
                        dataR("KINGAKU") = Int(OtherGijyutuTextBoxEx.Text)
                        dataR("ID") = "0"
                        dataR("DISPFLG") = "1"
                        dataR("UNDO") = "0"
                        data.Rows.Add(dataR)
                    End If
                    '役務費
                    If IsNumeric(OtherEkimuTextBoxEx.Text) AndAlso OtherEkimuTextBoxEx.Text > 0 Then
                        dataR = data.NewRow
                        dataR("NO") = "105"
                        dataR("Level") = "3"
                        dataR("KOSHU") = "    役務費"
                        dataR("KINGAKU") = Int(OtherEkimuTextBoxEx.Text)
                        dataR("ID") = "0"
                        dataR("DISPFLG") = "1"
                        dataR("UNDO") = "0"
                        data.Rows.Add(dataR)
                    End If
                    '安全費
                    If IsNumeric(OtherAnzenTextBoxEx.Text) AndAlso OtherAnzenTextBoxEx.Text > 0 Then
                        dataR = data.NewRow
                        dataR("NO") = "106"
                        dataR("Level") = "3"
                        dataR("KOSHU") = "    安全費"
                        dataR("KINGAKU") = Int(OtherAnzenTextBoxEx.Text)
                        dataR("ID") = "0"
                        dataR("DISPFLG") = "1"
                        dataR("UNDO") = "0"
                        data.Rows.Add(dataR)
                    End If
                    '営繕費
                    If IsNumeric(OtherEizenTextBoxEx.Text) AndAlso OtherEizenTextBoxEx.Text > 0 Then
                        dataR = data.NewRow
                        dataR("NO") = "107"
                        dataR("Level") = "3"
                        dataR("KOSHU") = "    営繕費"
                        dataR("KINGAKU") = Int(OtherEizenTextBoxEx.Text)
                        dataR("ID") = "0"
                        dataR("DISPFLG") = "1"
                        dataR("UNDO") = "0"
                        data.Rows.Add(dataR)
                    End If

                    '---------------------------------------
                    '現場環境改善費(率)
                    If _Genba_Ritubun > 0 Then
                        ' Site environment improvement cost comes last among the category-3
                        ' details, with its own code 108.
                        dataR = data.NewRow
                        dataR("NO") = "108"
                        dataR("Level") = "3"
                        dataR("KOSHU") = "    現場環境改善費"
                        dataR("KINGAKU") = Int(_Genba_Ritubun)
                        dataR("ID") = "0"
                        dataR("DISPFLG") = "1"
                        dataR("UNDO") = "0"
                        data.Rows.Add(dataR)
                    End If
            End Select

            '純工事費
            If _JunKojihi > 0 Then
                ' Net construction cost is a level-1 row placed after all common temporary rows,
                ' separating them from the overhead rows that follow.
                dataR = data.NewRow
                dataR("NO") = "102"
                dataR("Level") = "1"
                dataR("KOSHU") = "純工事費"
                dataR("KINGAKU") = Int(_JunKojihi)
                dataR("ID") = "0"
                dataR("DISPFLG") = "1"
                dataR("UNDO") = "0"
                data.Rows.Add(dataR)
            End If

            ' The exact text of the work-type combo box chooses the path; only this one label
            ' selects the flat-rate overhead calculation.
            If KosyuComboBoxEx.Text = "諸経費一律" Then
                Dim genbaKanriRitsu As Decimal ' 現場管理費（率）
                Dim ipanhiRitsu As Decimal ' 諸経費
                Dim OpnKanriHi As Decimal ' 諸経費（率計上）
                Dim junKoujiHi As Decimal ' 純工事費 + 諸経費
                Dim tcKojihi As Decimal '積上額
                Dim tcKojihi2 As Decimal '空額
                Dim tcKojihi3 As Decimal
                Dim tcKoujihi4 As Decimal
                Dim kojihiMarume As Decimal
                Dim kojihi As Decimal
                Dim genbaKanri As Decimal
                kojihiMarume = 0
                genbaKanriRitsu = 0
                ipanhiRitsu = 0
                ' Without a positive numeric rate, kojihiMarume stays 0, so neither the overhead
                ' row nor the construction price row is added.
                If IsNumeric(KeihiRituTextBoxEx.Text) AndAlso KeihiRituTextBoxEx.Text > 0 Then
                    kojihi = 0
                    tcKojihi = 0
                    tcKoujihi4 = 0
                    genbaKanri = _GenbaKanri
                    '工事価格（諸経費率)
                    OpnKanriHi = genbaKanri * CDec(KeihiRituTextBoxEx.Text) / 100
                    dataR = data.NewRow
                    ' kojihi and tcKoujihi4 are held at zero, so junKoujiHi is net cost plus
                    ' overhead, for example 1,000,000 + 50,000 = 1,050,000.
                    junKoujiHi = _JunKojihi + OpnKanriHi + tcKoujihi4
                    tcKojihi = kojihi - _JunKojihi - tcKoujihi4
                    ' With kojihi at zero, tcKojihi equals minus _JunKojihi. This first branch
                    ' therefore runs only when net cost is negative, and the else branch runs
                    ' whenever net cost is zero or positive.
                    If tcKojihi > 0 Then
                        kojihiMarume = kojihi
                        ipanhiRitsu = kojihiMarume - tcKoujihi4 - _JunKojihi
                    Else
                        '工事価格（端数処理）
                        If _Header.WorkKubun.ToString <> 1 Then
                            ' For work categories other than 1, the overhead passes through TC
                            ' with -2 before being added back to net cost. Category 1 keeps the
                            ' unprocessed overhead in junKoujiHi.
                            tcKojihi2 = TC(OpnKanriHi + tcKoujihi4, -2) - tcKoujihi4
                            junKoujiHi = _JunKojihi + tcKojihi2 + tcKoujihi4
                        End If
                        ' TC is applied to the total scaled down by 1,000 when the ordering organ
                        ' code is "11" and by 10,000 otherwise, and the result is scaled back up
                        ' by the same factor.
                        If _Header.OrderOrgan = "11" Then
                            kojihiMarume = TC(junKoujiHi / 1000, 1) * 1000
                        Else
                            kojihiMarume = TC(junKoujiHi / 10000, 1) * 10000
                        End If
                        ' The overhead shown is the difference between the construction price and
                        ' net cost, so the two rows add up to the price even after it is adjusted.
                        ' For example, a price of 1,050,000 over a net cost of 1,000,000 gives
                        ' 50,000.
                        ipanhiRitsu = kojihiMarume - tcKoujihi4 - _JunKojihi
                    End If
                    dataR("NO") = "102"
                    dataR("Level") = "2"
                    dataR("KOSHU") = "  諸経費"
                    dataR("KINGAKU") = ipanhiRitsu
                    dataR("DISPFLG") = "1"
                    dataR("UNDO") = "0"
                    data.Rows.Add(dataR)
                End If
                ' The construction price row depends only on kojihiMarume, which is set solely
                ' inside the rate block above.
                If kojihiMarume > 0 Then
                    '工事価格
                    dataR = data.NewRow
                    dataR("NO") = "102"
                    dataR("Level") = "1"
                    dataR("KOSHU") = "工事価格"
                    dataR("KINGAKU") = kojihiMarume
                    dataR("ID") = "0"
                    dataR("DISPFLG") = "1"
                    dataR("UNDO") = "0"
                    data.Rows.Add(dataR)
                End If
            Else
                ' On this path every amount comes precomputed from a field, and some labels change
                ' with the ordering organ selected in HatKikanComboBoxEx.
                Dim ippanKeijyou As Decimal '直加
                '見出しの出力
                '--------------------------------------
                '現場管理費
                '--------------------------------------
                '現場管理費
                If _GenKanri_Ritubun > 0 Then
                    dataR = data.NewRow
                    dataR("NO") = "102"
                    dataR("Level") = "2"
                    ' Code "11" gets the label ending in 計; every other value gets the plain
                    ' label.
                    If HatKikanComboBoxEx.SelectedValue = "11" Then
                        dataR("KOSHU") = "  現場管理費計"
                    Else
                        dataR("KOSHU") = "  現場管理費"
                    End If
                    dataR("KINGAKU") = Int(_GenKanri_Ritubun)
                    dataR("DISPFLG") = "1"
                    dataR("UNDO") = "0"
                    data.Rows.Add(dataR)
                End If
                '工事原価（空額）
                If _KojiGenka > 0 Then
                    ' Construction cost is a level-1 row placed between the site management row
                    ' and the general administration row.
                    dataR = data.NewRow
                    dataR("NO") = "102"
                    dataR("Level") = "1"
                    dataR("KOSHU") = "工事原価"
                    dataR("KINGAKU") = Int(_KojiGenka)
                    dataR("ID") = "0"
                    dataR("DISPFLG") = "1"
                    dataR("UNDO") = "0"
                    data.Rows.Add(dataR)
                End If

                '一般管理費(率)
                If _Ipan_Ritubun > 0 Then
                    dataR = data.NewRow
                    dataR("NO") = "102"
                    dataR("Level") = "2"
                    ' Codes "11" and "12" both take the label ending in 計; all other codes take
                    ' the 等 label.
                    If HatKikanComboBoxEx.SelectedValue = "11" Or HatKikanComboBoxEx.SelectedValue = "12" Then
                        dataR("KOSHU") = "  一般管理費計"
                    Else
                        dataR("KOSHU") = "  一般管理費等"
                    End If
                    ' The row is added when _Ipan_Ritubun is positive, while the amount written is
                    ' _Hosei_Ipan plus _Keiyaku_Ritubun, truncated by Int.
                    dataR("KINGAKU") = Int(_Hosei_Ipan + _Keiyaku_Ritubun)
                    dataR("ID") = "0"
                    dataR("DISPFLG") = "1"
                    dataR("UNDO") = "0"
                    data.Rows.Add(dataR)
                End If
                ' 一括計上価格（消費税，契約保証費）
                Dim itKeijyou As Decimal
                ' Element 9 of _Expense supplies the lump-sum amount. Unlike the other rows, the
                ' test here is nonzero rather than positive, so a negative total also gets a row.
                itKeijyou = _Expense(9).TotalExpense
                If itKeijyou <> 0 Then
                    dataR = data.NewRow
                    dataR("NO") = "102"
                    dataR("Level") = "2"
                    If HatKikanComboBoxEx.SelectedValue = "11" Then
                        dataR("KOSHU") = "  業務委託料"
                    Else
                        dataR("KOSHU") = "  一括計上価格"
                    End If
                    dataR("KINGAKU") = Int(itKeijyou)
                    dataR("ID") = "0"
                    dataR("DISPFLG") = "1"
                    dataR("UNDO") = "0"
                    data.Rows.Add(dataR)
                End If
                ' 工事価格（端数処理）
                If _Kojihi_Marume > 0 Then
                    dataR = data.NewRow
                    dataR("NO") = "102"
                    dataR("Level") = "1"
                    dataR("KOSHU") = "工事価格"
                    ' _Kojihi_Marume is written as it is, without passing through Int.
                    dataR("KINGAKU") = _Kojihi_Marume
                    dataR("ID") = "0"
                    dataR("DISPFLG") = "1"
                    dataR("UNDO") = "0"
                    data.Rows.Add(dataR)
                End If
            End If
        Catch ex As Exception
            ' The error is logged and then passed on to the caller, so failures surface as
            ' exceptions rather than a False result. Rows added before the failure stay in data.
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Function

#End Region

End Class
End Namespace
