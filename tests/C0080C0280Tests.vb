Imports System.IO
Imports ClosedXML.Excel
Imports Xunit
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Forms
Imports Evdadex.Systems.Updater.Security
Imports Tortalix.Standard.Utilities

Public Class C0080C0280Tests

    Public Sub New()
        MakeConstruction()
        Execute("local", "Insert Into ma_code_data (user_code, user_code_eda, code_id, code_key, apply_date_start, apply_date_end, name1, item1) Values
            ('000000000', '00', 'ZZA01008', '1', '1900/01/01', '9999/12/31', '当初', ''),
            ('000000000', '00', 'ZZA01008', '2', '1900/01/01', '9999/12/31', '変更', ''),
            ('000000000', '00', 'KJA01001', '0', '1900/01/01', '9999/12/31', '無し', ''),
            ('000000000', '00', 'KJA01001', '1', '1900/01/01', '9999/12/31', '有り', ''),
            ('000000000', '00', 'KJA01007', '0', '1900/01/01', '9999/12/31', '対象外', ''),
            ('000000000', '00', 'KJA01007', '1', '1900/01/01', '9999/12/31', '4週8休', '')")
        Execute("local", "Insert Into ma_division (identity_id, work_division, type_number, division_number, division_name, apply_date_start, apply_date_end) Values
            ('2', '1', '01', '01', '道路改良', '1900/01/01', '9999/12/31'),
            ('2', '1', '02', '02', '他の種別の工種', '1900/01/01', '9999/12/31'),
            ('1', '1', '', '1', '地区補正あり', '1900/01/01', '9999/12/31')")
        Execute("local", "Insert Into ma_expens_rate (identity_id, work_division, type_number, costs_name_code, division_number, smallest_target_money, maximum_value, variable_a, variable_b, variable_c, mimium_value, biggest_target_money, variable_ua, variable_ub, variable_la, variable_lb, calculation_method, apply_date_start, apply_date_end) Values
            ('4', '1', '01', '', '01', 6000000, 2, 0, 0, 0, 0, 0, 0, 0, 0, 0, '0', '2024/04/01', '9999/12/31')")
    End Sub

    <Theory>
    <InlineData("01", "2500000")>
    <InlineData("11", "2500000")>
    <InlineData("01", "3000000")>
    Public Sub Draft(hatyu As String, planned As String)
        Execute("local", "Update kj_kouji_h_edit Set hatyu = @p0", hatyu)
        Dim messages = WithScreens(
            Sub()
                Dim screen = OpenC0080()
                screen.YoteiKakakuTextBoxEx.Text = planned
                screen.HyojyunButton.PerformClick()
                Dim mn, mx As Decimal
                Using book = OpenReport("工事見積書")
                    Dim sh = book.Worksheet("工事見積書")
                    mn = CDec(sh.Cell("F16").GetString()) : mx = CDec(sh.Cell("H16").GetString())
                    Out(hatyu & " " & planned & " min " & mn & " max " & mx & " prices " & sh.Cell("F26").GetString() & " / " & sh.Cell("H26").GetString())
                End Using
                screen.YoteiKakakuTextBoxEx.Text = ""
                For Each d In {mn - 1000, mn - 1, mn, mx, mx + 1}
                    screen.ZentaiTyokuTextBoxEx.Text = d.ToString()
                    screen.HyojyunButton.PerformClick()
                    Using book = OpenReport("工事見積書")
                        Out("  D=" & d & " price " & EstimateAmounts(book)("工事価格"))
                    End Using
                Next
            End Sub)
        Out("messages: " & String.Join(" | ", messages))
    End Sub

    Private Shared Sub Out(s As String)
        File.AppendAllText("/tmp/c0080x/out.txt", s & vbLf)
    End Sub

    Private Shared Function All(parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(All(c)))
    End Function

    ''' <summary>
    ''' C0080 as the program opens it for "user1 1 01 K001 c0080form 2024": signed in, with the data of
    ''' MyApplication.SetFormInitalizeData, shown.
    ''' </summary>
    Private Function OpenC0080() As C0080Form
        Assert.True(New Authenticator().BatchAuthenticate("user1"))
        Dim entity As New DocumentPrintEntity With {
            .LicenseNumber = CType(Threading.Thread.CurrentPrincipal, UserPrincipal).LicenseNumber,
            .WorkKubun = "1", .TypeNbr = "01", .ConstructionNumber = "K001", .ExpensesAppliedYears = 2024}
        Dim screen = CType(TransferForms.InitialzieMainForm(GetType(C0080Form), entity), C0080Form)
        screen.Show()
        Return screen
    End Function

End Class
