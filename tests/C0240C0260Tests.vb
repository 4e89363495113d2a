Imports System.IO
Imports ClosedXML.Excel
Imports Xunit
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Forms
Imports Evdadex.Systems.Updater.Security
Imports Tortalix.Standard.Utilities

Public Class C0240C0260Tests

    Public Sub New()
        MakeConstruction()
        For Each table As String In {"ma_user", "kj_kouji_h_edit", "kj_uchiwake_d_edit", "kj_uchiwake_k_edit", "kj_sekouchiwake_edit", "kj_sekouchiwake_d_edit"}
            Execute("local", "Update " & table & " Set contract_id = '1'")
        Next
        Execute("local", "Insert Into kj_kouji_h_edit (contract_id, work_kbn, type_nbr, kouji_nbr, kouji_kbn, hatyu, kouji_name, kouji_basyo, kurai, kousyu, keihi_ritsu, tiku_hosei, image_up, jiki_hosei, takasa, kaijyo_hosei, maebarai, hosyou, tiku_code, tan_tek_ymd, tan_tek_ymd2, sakusei, shohi_zei, shukyu_flag, shukyu_flag2, ict_flag, ict_flag2, yotei_kingaku1, rakusatu_kingaku1, productivity_years, costs_years, machine_years, prefectures_code)
            Select contract_id, work_kbn, type_nbr, 'K002', kouji_kbn, hatyu, '県道舗装工事', '東京都港区', kurai, kousyu, keihi_ritsu, tiku_hosei, image_up, jiki_hosei, takasa, kaijyo_hosei, maebarai, hosyou, tiku_code, tan_tek_ymd, tan_tek_ymd2, '2024/05/01', shohi_zei, shukyu_flag, shukyu_flag2, ict_flag, ict_flag2, yotei_kingaku1, rakusatu_kingaku1, productivity_years, costs_years, machine_years, prefectures_code From kj_kouji_h_edit Where kouji_nbr = 'K001'")
        For Each table As String In {"kj_uchiwake_d_edit", "kj_uchiwake_k_edit"}
            Execute("local", "Insert Into " & table & " (contract_id, work_kbn, type_nbr, kouji_nbr, nbr, kousyu_nbr, syubetsu_nbr, meisyo, kikaku, suryo1, suryo2, tani_code, tani_name, keijyo_ritsu, roumu, keihi_kbn, kadou_kbn1, kadou_kbn2, kadou_kbn3, kadou_kbn4, tiku_code, tan_tek_ymd, tanka, kingaku, tanka2, kingaku2, taiwa_kumiawase, teikyomoto_code) Values
                ('1', '1', '01', 'K002', 1, 1, '', @p0, '', 1, 1, 'SHIKI', '式', 1, 1, '10000000', '0', '0', '0', '0', '01', '2024/04/01', 0, @p1, 0, @p1, '0', ''),
                ('1', '1', '01', 'K002', 2, 2, '', @p2, '', 1, 1, 'SHIKI', '式', 1, 1, '10000000', '0', '0', '0', '0', '01', '2024/04/01', 0, @p1, 0, @p1, '0', '')",
                If(table = "kj_uchiwake_d_edit", "直接工事費", "運搬費"), If(table = "kj_uchiwake_d_edit", 2000000, 500000), If(table = "kj_uchiwake_d_edit", "舗装", "運搬"))
        Next
        Execute("local", "Insert Into ma_code_data (user_code, user_code_eda, code_id, code_key, apply_date_start, apply_date_end, name1, item1) Values
            ('000000000', '00', 'ZZA01008', '1', '1900/01/01', '9999/12/31', '当初', ''),
            ('000000000', '00', 'ZZA01008', '2', '1900/01/01', '9999/12/31', '変更', ''),
            ('000000000', '00', 'ZZA01009', '04', '1900/01/01', '9999/12/31', '東京都', ''),
            ('000000000', '00', 'KJP01004', '0', '1900/01/01', '9999/12/31', '円', ''),
            ('000000000', '00', 'KJP01005', '1', '1900/01/01', '9999/12/31', '代表取締役', ''),
            ('000000000', '00', 'KJP01006', '1', '1900/01/01', '9999/12/31', '殿', ''),
            ('000000000', '00', 'KJA01007', '0', '1900/01/01', '9999/12/31', '対象外', ''),
            ('000000000', '00', 'KJA01001', '0', '1900/01/01', '9999/12/31', 'なし', '')")
        Execute("local", "Insert Into pr_atena (AtenaKbn, AtenaNbr, AtenaName) Values ('0', '1', '東京都知事'), ('1', '1', '千代田区長')")
    End Sub

    <Fact>
    Public Sub Explore()
        Dim log As New List(Of String)
        Dim messages = Run(Sub()
                               Dim screen = Open(Of C0240Form)()
                               log.Add("Text=" & screen.Text)
                               For Each c As Control In All(screen)
                                   If TypeOf c Is ComboBox Then log.Add(c.Name & " items=" & CType(c, ComboBox).Items.Count & " text=" & c.Text)
                               Next
                               Answer({"K001", "K002"})
                               screen.KojiSelectButton.PerformClick()
                               For i = 0 To screen.KoukuDataGridViewEx.Rows.Count - 1
                                   Dim r = screen.KoukuDataGridViewEx.Rows(i)
                                   log.Add(i & " " & CStr(r.HeaderCell.Value) & ": " & String.Join(" | ", Enumerable.Range(0, 3).Select(Function(j) CStr(r.Cells(j).FormattedValue))))
                               Next
                               For Each c As Control In All(screen)
                                   If TypeOf c Is TextBox Then log.Add(c.Name & "=" & c.Text)
                               Next
                               log.Add("Label=" & screen.KojiNbrLabelEx2.Text)
                           End Sub)
        log.AddRange(messages.Select(Function(m) "MSG " & m))
        File.WriteAllLines("/tmp/c0240dump.txt", log)
    End Sub

    <Fact>
    Public Sub ExplorePrints()
        Dim log As New List(Of String)
        Dim messages = Run(Sub()
                               Dim screen = Open(Of C0240Form)()
                               Answer({"K001", "K002"})
                               screen.KojiSelectButton.PerformClick()
                               screen.StandardPrintButton.PerformClick()
                               screen.StandardPriceButton.PerformClick()
                               screen.UchiwakeCButton.PerformClick()
                               screen.UchiwakePButton.PerformClick()
                           End Sub)
        log.AddRange(messages.Select(Function(m) "MSG " & m))
        For Each f In Directory.GetFiles(Path.Combine(BinDirectory, "Output"), "*.xlsx", SearchOption.AllDirectories)
            log.Add("FILE " & f)
            Using book As New XLWorkbook(f)
                For Each sh In book.Worksheets
                    log.Add(" SHEET " & sh.Name)
                    For Each c In sh.CellsUsed()
                        If Not c.IsEmpty() Then log.Add("  " & c.Address.ColumnLetter & c.Address.RowNumber & "=" & c.GetString())
                    Next
                Next
            End Using
        Next
        File.WriteAllLines("/tmp/c0240prints.txt", log)
    End Sub

    <Fact>
    Public Sub ExploreControls()
        Dim log As New List(Of String)
        Dim messages = Run(Sub()
                               Dim screen = Open(Of C0240Form)()
                               For Each c As Control In All(screen)
                                   If TypeOf c Is TextBox OrElse TypeOf c Is Label Then log.Add("OPEN " & c.Name & "=" & c.Text)
                               Next
                               Answer({"K001", "K002"})
                               screen.KojiSelectButton.PerformClick()
                               screen.KoukuDataGridViewEx.Rows(4).Cells(1).Value = 2500000
                               log.Add("EDIT choku=" & screen.ChokuKouHiTextBoxEx.Text & " g40=" & screen.OtherSummaryTextBoxEx.Text)
                               screen.KoukuDataGridViewEx.Rows(19).Cells(0).Value = 700000
                               log.Add("EDIT2 choku=" & screen.ChokuKouHiTextBoxEx.Text & " g40=" & screen.OtherSummaryTextBoxEx.Text)
                               screen.HatKikanComboBoxEx.SelectedValue = "04"
                               log.Add("HAT04 " & screen.OtherIkkatuKeijyoLabelEx.Text & " " & screen.CpcGItakuLabelEx.Text & " " & screen.CpcIppanTextBoxEx.Text & " " & CStr(screen.KoukuDataGridViewEx.Rows(24).HeaderCell.Value))
                               screen.HatKikanComboBoxEx.SelectedValue = "01"
                               log.Add("HAT01 " & screen.OtherIkkatuKeijyoLabelEx.Text & " " & screen.CpcGItakuLabelEx.Text & " " & screen.CpcIppanTextBoxEx.Text & " " & CStr(screen.KoukuDataGridViewEx.Rows(24).HeaderCell.Value))
                               screen.NyusatuYMDDateTimePickerEx.Value = New Date(2024, 4, 1)
                               log.Add("DATE " & screen.NyusatuYMDDateTimePickerEx.CustomFormat & " / " & screen.NyusatuYMDDateTimePickerEx.Text)
                               screen.NyusatuYMDDateTimePickerEx.Value = New Date(2019, 4, 1)
                               log.Add("DATE " & screen.NyusatuYMDDateTimePickerEx.CustomFormat & " / " & screen.NyusatuYMDDateTimePickerEx.Text)
                               screen.CpcChokuTextBoxEx.Text = "50"
                               screen.NewButton.PerformClick()
                               log.Add("NEW rows=" & screen.KoukuDataGridViewEx.Rows.Count)
                               For Each c As Control In All(screen)
                                   If TypeOf c Is TextBox OrElse TypeOf c Is ComboBox Then log.Add("NEW " & c.Name & "=" & c.Text)
                               Next
                               log.Add("NEW label=" & screen.KojiNbrLabelEx2.Text & " g=" & CStr(screen.KoukuDataGridViewEx.Rows(4).Cells(0).FormattedValue))
                               Answer({"K001", "K002"})
                               screen.KojiSelectButton.PerformClick()
                               Answer({"K002"}, True)
                               screen.KojiSelectButton.PerformClick()
                               log.Add("CLOSE label=" & screen.KojiNbrLabelEx2.Text & " g=" & CStr(screen.KoukuDataGridViewEx.Rows(4).Cells(0).FormattedValue) & " choku=" & screen.ChokuKouHiTextBoxEx.Text & " rows=" & screen.KoukuDataGridViewEx.Rows.Count)
                               screen.StandardPriceButton.PerformClick()
                               screen.TankaRateTextBoxEx.Text = "10"
                               screen.StandardPrintButton.PerformClick()
                               log.Add("ERRWIN " & String.Join(";", Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Text = "入力エラー").SelectMany(Function(f) f.Controls.OfType(Of ListBox)().Single().Items.Cast(Of String)())))
                               screen.TankaRateTextBoxEx.Text = ""
                               screen.KojiNameTextBoxEx.Text = ""
                               screen.StandardPrintButton.PerformClick()
                               log.Add("ERRWIN " & String.Join(";", Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Text = "入力エラー").SelectMany(Function(f) f.Controls.OfType(Of ListBox)().Single().Items.Cast(Of String)())))
                               screen.TankaRateTextBoxEx.Text = "1"
                               screen.KojiNameTextBoxEx.Text = "x"
                               screen.CpcChokuTextBoxEx.Text = "101"
                               screen.StandardPrintButton.PerformClick()
                               log.Add("ERRWIN " & String.Join(";", Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Text = "入力エラー").SelectMany(Function(f) f.Controls.OfType(Of ListBox)().Single().Items.Cast(Of String)())))
                           End Sub)
        log.AddRange(messages.Select(Function(m) "MSG " & m))
        File.WriteAllLines("/tmp/c0240controls.txt", log)
    End Sub

    <Fact>
    Public Sub ExploreC0260()
        Dim log As New List(Of String)
        Execute("local", "Delete From ma_expens_rate Where identity_id = '1'")
        Execute("local", "Insert Into ma_expens_rate (identity_id, work_division, type_number, costs_name_code, division_number, smallest_target_money, maximum_value, variable_a, variable_b, variable_c, mimium_value, biggest_target_money, variable_ua, variable_ub, variable_la, variable_lb, calculation_method, apply_date_start, apply_date_end) Values
            ('1', '1', '01', '', '01', 1500000, 12, 0, 0, 0, 8, 1800000, 0, 0, 0, 0, '0', '2024/04/01', '9999/12/31')")
        Dim messages = Run(Sub()
                               Dim screen = Open(Of C0240Form)()
                               Answer({"K001", "K002"})
                               screen.KojiSelectButton.PerformClick()
                               screen.TankaRateTextBoxEx.Text = "2"
                               screen.StandardPrintButton.PerformClick()
                               screen.Dispose()
                               Dim s2 = Open(Of C0260Form)()
                               log.Add("TEXT " & s2.Text)
                               s2.StandardPriceButton.PerformClick()
                               Answer({"K001", "K002"})
                               s2.KojiSelectButton.PerformClick()
                               log.Add("C0260 choku=" & s2.ChokuKouHiTextBoxEx.Text & " g40=" & s2.OtherSummaryTextBoxEx.Text & " label=" & s2.KojiNbrLabelEx2.Text)
                               s2.StandardPrintButton.PerformClick()
                               s2.StandardPriceButton.PerformClick()
                               s2.UchiwakeCButton.PerformClick()
                               s2.UchiwakePButton.PerformClick()
                           End Sub)
        log.AddRange(messages.Select(Function(m) "MSG " & m))
        For Each f In Directory.GetFiles(Path.Combine(BinDirectory, "Output"), "*.xlsx", SearchOption.AllDirectories)
            log.Add("FILE " & f)
            Using book As New XLWorkbook(f)
                For Each sh In book.Worksheets
                    log.Add(" SHEET " & sh.Name)
                    For Each c In sh.CellsUsed()
                        If Not c.IsEmpty() AndAlso c.Address.RowNumber > 18 Then log.Add("  " & c.Address.ColumnLetter & c.Address.RowNumber & "=" & c.GetString())
                    Next
                Next
            End Using
        Next
        File.WriteAllLines("/tmp/c0260prints.txt", log)
    End Sub

    Private Shared Function All(parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(All(c)))
    End Function

    Private _answer As String()
    Private _answerClose As Boolean

    Private Sub Answer(picks As String(), Optional close As Boolean = False)
        _answer = picks
        _answerClose = close
    End Sub

    ''' <summary>
    ''' Runs SCREENS as WithScreens does, but answers 工事選択 (C0250Form) as a person would with the
    ''' picks set by Answer: each construction's row selected and 選択（N工区） pressed, then 確定 (or 閉じる).
    ''' </summary>
    Private Function Run(screens As Action) As List(Of String)
        Dim messages As New List(Of String)
        Dim answering As Form = Nothing
        Using timer As New Timer With {.Interval = 200}
            AddHandler timer.Tick, Sub()
                                       For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList()
                                           If TypeOf box Is C0250Form Then
                                               If box Is answering Then Continue For
                                               answering = box
                                               Dim dialog = CType(box, C0250Form)
                                               dialog.BeginInvoke(New Action(Sub() AnswerC0250(dialog)))
                                               Continue For
                                           End If
                                           Dim text = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                           messages.Add(box.Text & ": " & If(text Is Nothing, "", CStr(text.GetValue(box))))
                                           box.Close()
                                       Next
                                   End Sub
            timer.Start()
            Try
                screens()
            Finally
                timer.Stop()
                For Each open As Form In Application.OpenForms.Cast(Of Form)().ToList()
                    open.Dispose()
                Next
            End Try
        End Using
        Return messages
    End Function

    Private Sub AnswerC0250(dialog As C0250Form)
        Dim buttons = {dialog.Sel1Button, dialog.Sel2Button, dialog.Sel3Button}
        For i = 0 To _answer.Length - 1
            Dim row = dialog.KojiSelDataGridViewEx.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells(0).Value) = _answer(i))
            dialog.KojiSelDataGridViewEx.CurrentCell = row.Cells(0)
            row.Selected = True
            buttons(i).PerformClick()
        Next
        If _answerClose Then dialog.CloseButton.PerformClick() Else dialog.ConfirmButton.PerformClick()
    End Sub

    ''' <summary>C0190 as the program opens it for user1's K001, with RADIO checked and 実行 pressed; returns the screen it opened.</summary>
    Private Function Open(Of T As Form)() As T
        Assert.True(New Authenticator().BatchAuthenticate("user1"))
        Dim entity As New DocumentPrintEntity With {
            .LicenseNumber = CType(Threading.Thread.CurrentPrincipal, UserPrincipal).LicenseNumber,
            .WorkKubun = "1", .TypeNbr = "01", .ConstructionNumber = "K001", .ExpensesAppliedYears = 2024}
        Dim menu = CType(TransferForms.InitialzieMainForm(GetType(C0190Form), entity), C0190Form)
        menu.Show()
        If GetType(T) Is GetType(C0240Form) Then menu.MituGappeiRadioButtonEx.Checked = True Else menu.MituIppanGappeiRadioButtonEx.Checked = True
        menu.ExecuteButton.PerformClick()
        Return OpenScreen(Of T)()
    End Function

End Class
