' Builds the estimate data table for the document printout and works out per-expense-item amounts
' from percentages typed on the form. The main builder creates the table, defines its eight
' columns, then passes it to the detail-row routine, so the columns exist before any row is added.
' The amount routine picks a percentage text box by item code, turns it into a rate, and returns
' both the rate and the amount through ByRef parameters. The round-up check box decides which of
' two rounding calls is used. A separate routine resets an eleven-key Hashtable used to add up
' expense components.
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.CommonFunctions.CalculationLogic
Imports Evdadex.Operation

Namespace Forms
Partial Public Class C0240Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    ''' <summary>
    ''' 設備約文設定
    ''' </summary>
    ''' <returns>見積データテーブル</returns>
    Private Function MakeMitumoriDataDetailMain() As DataTable

        '見積テーブルの生成
        Dim mitumoriTbl As DataTable = New DataTable(SetTableName(2))

        ' Order matters here: the detail rows are written against the columns defined first, so
        ' swapping these two calls would leave the rows without their fields.
        Try
            '見積データのソースを所得するカラムを定義する
            SetMitumoriDataColumn(mitumoriTbl)

            '内訳行を作成する
            MakeMitumoriDataNormalIndustrialSpecies(mitumoriTbl)

        Catch ex As Exception
            ' The error is logged and then rethrown, so the caller still sees the failure, and the
            ' table is returned only on success.
            Logger.WriteError(ex)
            Throw ex
        End Try

        Return mitumoriTbl

    End Function

    ''' <summary>
    ''' 見積データのソースの所得するカラムの定義を行う
    ''' </summary>
    ''' <param name="tbl">見積データのソースの所得するカラム定義を行うテーブル</param>
    ''' <remarks>キーとする規格毎に作成する</remarks>
    Private Sub SetMitumoriDataColumn(ByRef tbl As DataTable)

        ' Column order and types fix the row layout: Indent is an integer, then two text item
        ' fields, Volume as a decimal, and unit text. Kingaku is a decimal, while the correction
        ' formula and BaseKingaku are both text.
        Try
            '書類記載開始位置の設定値、備考欄(項目1)、備考欄(項目2)追加
            tbl.Columns.Add("Indent", GetType(Integer))
            '項目1
            tbl.Columns.Add("Himoku1", GetType(String))
            '項目2
            tbl.Columns.Add("Himoku2", GetType(String))
            '体積(ボリューム)
            tbl.Columns.Add("Volume", GetType(Decimal))
            '単位
            tbl.Columns.Add("Tani", GetType(String))
            '数量×単価
            tbl.Columns.Add("Kingaku", GetType(Decimal))
            '補正式
            tbl.Columns.Add("Hosei", GetType(String))
            '補正金額
            tbl.Columns.Add("BaseKingaku", GetType(String))
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' 費目毎の計算用比率を求め、
    ''' 金額の計算処理を行う
    ''' </summary>
    ''' <param name="himokuCd">費目コード</param>
    ''' <param name="targetAmount">計算対象の額</param>
    ''' <param name="rate">費目毎の計算用比率</param>
    ''' <param name="kingaku">金額</param>
    Private Sub CulcBaseKingaku(ByVal himokuCd As Integer, ByVal targetAmount As Decimal, _
                                 ByRef rate As Decimal, ByRef kingaku As Decimal)

        Try
            ' Only codes 0, 1, 3, 5, 10 and 11 set rate. For 2, 4 or any other code, the rate the
            ' caller passed in is kept.
            Select Case himokuCd
                Case 0 '直
                    ' The text is converted to a number for this comparison. A positive entry is
                    ' read as a percentage, so "15" gives a rate of 0.15. Otherwise the rate is 1,
                    ' which keeps the full target amount; codes 1 and 3 follow the same rule.
                    If Me.CpcChokuTextBoxEx.Text > 0 Then
                        rate = CDec(Me.CpcChokuTextBoxEx.Text) / 100
                    Else
                        rate = 1
                    End If
                Case 1 '仮
                    If Me.CpcKasetuTextBoxEx.Text > 0 Then
                        rate = CDec(Me.CpcKasetuTextBoxEx.Text) / 100
                    Else
                        rate = 1
                    End If
                Case 3 '現
                    If Me.CpcGenbaTextBoxEx.Text > 0 Then
                        rate = CDec(Me.CpcGenbaTextBoxEx.Text) / 100
                    Else
                        rate = 1
                    End If
                Case 5 '一
                    ' For code 5, a non-positive entry gives a rate of 0, so the amount becomes
                    ' zero instead of the full base.
                    If Me.CpcIppanTextBoxEx.Text > 0 Then
                        rate = CDec(Me.CpcIppanTextBoxEx.Text) / 100
                    Else
                        rate = 0
                    End If
                Case 10
                    ' Codes 10 and 11 check for non-empty numeric text before converting it. Blank
                    ' or non-numeric input therefore falls back to a rate of 0 instead of reaching
                    ' CDec.
                    If Me.CpcLumpSumTextBoxEx.Text.Length > 0 AndAlso IsNumeric(Me.CpcLumpSumTextBoxEx.Text) Then
                        rate = CDec(Me.CpcLumpSumTextBoxEx.Text) / 100
                    Else
                        rate = 0
                    End If
                Case 11
                    If Me.CpcEconomyTextBoxEx.Text.Length > 0 AndAlso IsNumeric(Me.CpcEconomyTextBoxEx.Text) Then
                        rate = CDec(Me.CpcEconomyTextBoxEx.Text) / 100
                    Else
                        rate = 0
                    End If
                Case 2, 4
                    'なにもなし
            End Select

            '小数点制御
            If Not Me.PriceRoundUpCheckBoxEx1.Checked Then
                ' When round-up is not checked, each listed code passes its product to
                ' OriginalFunctions.TC with 1. Codes 2 and 4, and any unlisted code, leave kingaku
                ' as the caller passed it.
                Select Case himokuCd
                    Case 2, 4
                        'なにもなし
                    Case 0
                        kingaku = OriginalFunctions.TC(targetAmount * rate, 1)
                    Case 1
                        kingaku = OriginalFunctions.TC(targetAmount * rate, 1)
                    Case 3
                        kingaku = OriginalFunctions.TC(targetAmount * rate, 1)
                    Case 5
                        kingaku = OriginalFunctions.TC(targetAmount * rate, 1)
                    Case 10
                        kingaku = OriginalFunctions.TC(targetAmount * rate, 1)
                    Case 11
                        ' Code 11 adds the rate on top of the base. A target of 20000 with the
                        ' entry "10" gives 20000 × 1.1 = 22000 before the call, where code 10
                        ' would give 2000.
                        kingaku = OriginalFunctions.TC(targetAmount * (1 + rate), 1)
                End Select
            Else
                ' When round-up is checked, the same products go to Function_RoundUp with 0
                ' instead.
                Select Case himokuCd
                    Case 2, 4
                        'なにもなし
                    Case 0
                        kingaku = OriginalFunctions.Function_RoundUp(targetAmount * rate, 0)
                    Case 1
                        kingaku = OriginalFunctions.Function_RoundUp(targetAmount * rate, 0)
                    Case 3
                        kingaku = OriginalFunctions.Function_RoundUp(targetAmount * rate, 0)
                    Case 5
                        kingaku = OriginalFunctions.Function_RoundUp(targetAmount * rate, 0)
                    Case 10
                        kingaku = OriginalFunctions.Function_RoundUp(targetAmount * rate, 0)
                    Case 11
                        kingaku = OriginalFunctions.Function_RoundUp(targetAmount * (1 + rate), 0)
                End Select
            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub


    ''' <summary>
    ''' 経費額計算用配列の初期化
    ''' </summary>
    Private Sub InitExpensesCalcTable(ByRef initTable As Hashtable)

        Try
            '経費構成額の合算用
            For i = 0 To 10
                ' Keys for 0 through 10 inclusive, eleven in all, come from ChangeStrings with 2
                ' and are set to the string "0". This overwrites any earlier totals, so
                ' accumulation starts again from zero.
                initTable(CommonDocumentPrint.ChangeStrings(i, 2)) = "0"
            Next

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

End Class
End Namespace
