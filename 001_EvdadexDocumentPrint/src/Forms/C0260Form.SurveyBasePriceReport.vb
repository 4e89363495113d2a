' Builds the data tables behind the estimate breakdown (survey base price) print: a title table
' holding one header row from the "00" entry of _workExpensesBasic, and a detail table whose
' columns are set here before another routine fills its rows. CulcBaseKingaku turns a percentage
' typed on the form into a rate for a cost-item code, applies it to an amount, and picks the
' rounding routine from the round-up check box. InitExpensesCalcTable resets a keyed hashtable to
' "0". Every method logs the exception it catches and rethrows it.
Imports Tortalix.Standard.Logging
Imports Evdadex.Common
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Operation

Namespace Forms
Partial Public Class C0260Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "変数"


#End Region

#Region "関数"
#Region "見積内訳書(調査基準価格)作成"
    ''' <summary>
    ''' 見積内訳書帳票データを作成
    ''' </summary>
    ''' <returns>データテーブル</returns>
    Private Function MakeMitumoriDataTitle() As DataTable
        ' The table gets exactly one row and every column is String typed.
        Dim tbl As New DataTable(SetTableName(1))

        Try
            '列追加
            tbl.Columns.Add("Title", GetType(String))
            tbl.Columns.Add("KojiNo", GetType(String))
            tbl.Columns.Add("KojiName", GetType(String))
            tbl.Columns.Add("KojiBasho", GetType(String))
            tbl.Columns.Add("Hacchu", GetType(String))
            tbl.Columns.Add("Kousyu", GetType(String))
            tbl.Columns.Add("Area", GetType(String))
            tbl.Columns.Add("AreaHosei", GetType(String))
            tbl.Columns.Add("Kaizen", GetType(String))
            tbl.Columns.Add("Maebarai", GetType(String))
            tbl.Columns.Add("HosyoHi", GetType(String))
            tbl.Columns.Add("TanTekYmd", GetType(String))
            tbl.Columns.Add("SeaTran", GetType(String))

            Dim rowData = tbl.NewRow

            rowData.Item("Title") = "点 在 積 算 書（調査基準価格）"
            ' The construction number is stored with an apostrophe in front, so 123 becomes '123.
            rowData.Item("KojiNo") = "'" & _workExpensesBasic("00").ConstructionNumber            '工事No
            rowData.Item("KojiName") = _workExpensesBasic("00").KojiName           '工事名
            rowData.Item("KojiBasho") = _workExpensesBasic("00").KojiPlace          '工事場所
            rowData.Item("Hacchu") = _workExpensesBasic("00").OrderOrganName        '発注先
            rowData.Item("Kousyu") = _workExpensesBasic("00").KousyuName               '工種
            rowData.Item("Area") = _workExpensesBasic("00").AreaName                    'エリア
            rowData.Item("AreaHosei") = _workExpensesBasic("00").TikuHoseiName       'エリア補正
            rowData.Item("Kaizen") = _workExpensesBasic("00").ImageUpName       '改善費
            rowData.Item("Maebarai") = _workExpensesBasic("00").BeforPayRate       '前払率
            rowData.Item("HosyoHi") = _workExpensesBasic("00").HosyouName       '保証費
            Dim tan_Y As String = String.Empty
            ' Starts empty so the row still has a value when no calculation date is recorded.
            rowData.Item("TanTekYmd") = ""                                          '積算年月日
            '積算年月日を正規表現
            If _workExpensesBasic("00").TanTekYmd.ToString() IsNot Nothing AndAlso _workExpensesBasic("00").TanTekYmd.ToString() <> String.Empty Then
                ' The date text is parsed with CDate, turned back into a string and passed to
                ' ChangeWareki; text CDate cannot parse raises InvalidCastException, which the
                ' handler below does not catch.
                tan_Y = CommonDocumentPrint.ChangeWareki(CStr(CDate(_workExpensesBasic("00").TanTekYmd.ToString())))
                rowData.Item("TanTekYmd") = tan_Y
            End If
            rowData.Item("SeaTran") = _workExpensesBasic("00").SeaCorrectionName  '季節補正

            tbl.Rows.Add(rowData)
        Catch ex As ArgumentException
            Logger.WriteError(ex)
            Throw ex
        End Try

        Return tbl
    End Function

    Private Function MakeMitumoriDataDetailMain() As DataTable
        ' Columns are added first because MakeMitumoriDataNormalIndustrialSpecies fills rows into
        ' this same table.
        Dim tbl As New DataTable(SetTableName(2))

        Try

            SetMitumoriDataColumn(tbl)

            MakeMitumoriDataNormalIndustrialSpecies(tbl)

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

        Return tbl
    End Function

    ''' <summary>
    ''' Indent is Integer, and Volume and Kingaku are Decimal, while Hosei and BaseKingaku hold
    ''' text.
    ''' </summary>
    Private Sub SetMitumoriDataColumn(ByRef tbl As DataTable)
        Try
            '列追加
            tbl.Columns.Add("Indent", GetType(Integer))
            tbl.Columns.Add("Himoku1", GetType(String))
            tbl.Columns.Add("Himoku2", GetType(String))
            tbl.Columns.Add("Volume", GetType(Decimal))
            tbl.Columns.Add("Tani", GetType(String))
            tbl.Columns.Add("Kingaku", GetType(Decimal))
            tbl.Columns.Add("Hosei", GetType(String))
            tbl.Columns.Add("BaseKingaku", GetType(String))
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Results come back through the ByRef rate and kingaku; for NUM_2 and NUM_4 neither is
    ''' touched, so the caller keeps its values. Percentages are divided by 100: "85" gives 0.85,
    ''' turning 1,000,000 into 850,000 before rounding.
    ''' </summary>
    Private Sub CulcBaseKingaku(ByVal himokuCd As Integer, ByVal targetAmount As Decimal, ByRef rate As Decimal, ByRef kingaku As Decimal)
        Try
            Select Case himokuCd
                Case CommonConst.NUM_0 '工事原価(直接工事費)
                    ' Zero or below falls back to rate 1, keeping the full amount; an empty or
                    ' non-numeric box makes CDbl throw.
                    If CDbl(Me.CpcChokuTextBoxEx.Text) > 0 Then
                        rate = CDec(Me.CpcChokuTextBoxEx.Text) / 100
                    Else
                        rate = 1
                    End If
                Case CommonConst.NUM_1 '工事原価(間接工事費)
                    If CDbl(Me.CpcKasetuTextBoxEx.Text) > 0 Then
                        rate = CDec(Me.CpcKasetuTextBoxEx.Text) / 100
                    Else
                        rate = 1
                    End If
                Case CommonConst.NUM_3 '一般管理費等
                    If CDbl(Me.CpcGenbaTextBoxEx.Text) > 0 Then
                        rate = CDec(Me.CpcGenbaTextBoxEx.Text) / 100
                    Else
                        rate = 1
                    End If
                ' Unlike the codes above, zero or below gives rate 0, so the amount becomes 0.
                Case CommonConst.NUM_5 '一般管理費等（現場管理費）率
                    If CDbl(Me.CpcIppanTextBoxEx.Text) > 0 Then
                        rate = CDec(Me.CpcIppanTextBoxEx.Text) / 100
                    Else
                        rate = 0
                    End If
                Case CommonConst.NUM_10 '一括値引き
                    ' Length and IsNumeric are checked first, so an empty or non-numeric box
                    ' yields rate 0 rather than an exception.
                    If Me.CpcLumpSumTextBoxEx.Text.Length > 0 AndAlso IsNumeric(Me.CpcLumpSumTextBoxEx.Text) Then
                        rate = CDec(Me.CpcLumpSumTextBoxEx.Text) / 100
                    Else
                        rate = 0
                    End If
                Case CommonConst.NUM_11 'その他 -外注先
                    If Me.CpcEconomyTextBoxEx.Text.Length > 0 AndAlso IsNumeric(Me.CpcEconomyTextBoxEx.Text) Then
                        rate = CDec(Me.CpcEconomyTextBoxEx.Text) / 100
                    Else
                        rate = 0
                    End If
                Case CommonConst.NUM_2, CommonConst.NUM_4
            End Select

            ' Unchecked passes the product to OriginalFunctions.TC with NUM_1; checked passes it
            ' to Function_RoundUp with NUM_0.
            If PriceRoundUpCheckBoxEx1.Checked = False Then
                Select Case himokuCd
                    Case CommonConst.NUM_2, CommonConst.NUM_4
                    Case CommonConst.NUM_0, CommonConst.NUM_1, CommonConst.NUM_3, CommonConst.NUM_5, CommonConst.NUM_10 '10
                        kingaku = OriginalFunctions.TC(targetAmount * rate, CommonConst.NUM_1)
                    Case CommonConst.NUM_11 '11
                        ' NUM_11 adds the rate to the amount: "5" turns 1,000,000 into 1,050,000,
                        ' and an empty box leaves it at 1,000,000.
                        kingaku = OriginalFunctions.TC(targetAmount * (1 + rate), CommonConst.NUM_1)
                End Select

            Else
                Select Case himokuCd
                    Case CommonConst.NUM_2, CommonConst.NUM_4
                    Case CommonConst.NUM_0, CommonConst.NUM_1, CommonConst.NUM_3, CommonConst.NUM_5, CommonConst.NUM_10
                        kingaku = OriginalFunctions.Function_RoundUp(targetAmount * rate, CommonConst.NUM_0)
                    Case CommonConst.NUM_11
                        kingaku = OriginalFunctions.Function_RoundUp(targetAmount * (1 + rate), CommonConst.NUM_0)
                End Select

            End If
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Writes "0" under eleven keys built by ChangeStrings from 0 through 10; other keys stay as
    ''' they are.
    ''' </summary>
    Private Sub InitExpensesCalcTable(ByRef initTable As Hashtable)
        Try
            For i = 0 To 10
                initTable(CommonDocumentPrint.ChangeStrings(i, 2)) = "0"
            Next
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub
#End Region
#End Region

End Class
End Namespace
