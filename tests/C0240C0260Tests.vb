Imports System.IO
Imports ClosedXML.Excel
Imports Xunit
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Forms
Imports Evdadex.Systems.Updater.Security
Imports Tortalix.Standard.Utilities

''' <summary>
''' C0240 (合併積算) and C0260 (点在見積書（一般管理費のみ合算）) as C0190 opens them, with 工事選択
''' (C0250) answered as a person does: K001 (ReportTestData.MakeConstruction) in area 1 and K002 in
''' area 2. The data are moved to contract 1, as C0250's list binds the contract as a number.
''' K001: 直接工事費 1,000,000, 共通仮設費 積上げ 1,000,000. K002: 直接工事費 2,000,000 (表層工 400 m2
''' at 5,000), 積上げ 500,000. 共通仮設費率 12 % up to 1,500,000 and 8 % above 1,800,000 of its base;
''' 現場管理費 20 %, 一般管理費 5 %, 契約保証費 0.1 %, 消費税 8 %.
''' </summary>
Public Class C0240C0260Tests

    ''' <summary>
    ''' xUnit makes a new instance of this class for each test, so this setup runs again before
    ''' every test and each test starts from the same K001/K002 data.
    ''' </summary>
    Public Sub New()
        MakeConstruction()
        ' All six tables are moved before K002 is copied from K001 below, so K002 picks up
        ' contract '1' from the copy and every row lands under the same contract.
        For Each table As String In {"ma_user", "kj_kouji_h_edit", "kj_uchiwake_d_edit", "kj_uchiwake_k_edit", "kj_sekouchiwake_edit", "kj_sekouchiwake_d_edit"}
            Execute("local", "Update " & table & " Set contract_id = '1'")
        Next
        ' K002's header is a copy of K001's with only the number, name and place changed, so its
        ' rates, tax, dates and flags match and the two areas differ only in their lines.
        Execute("local", "Insert Into kj_kouji_h_edit (contract_id, work_kbn, type_nbr, kouji_nbr, kouji_kbn, hatyu, kouji_name, kouji_basyo, kurai, kousyu, keihi_ritsu, tiku_hosei, image_up, jiki_hosei, takasa, kaijyo_hosei, maebarai, hosyou, tiku_code, tan_tek_ymd, tan_tek_ymd2, sakusei, shohi_zei, shukyu_flag, shukyu_flag2, ict_flag, ict_flag2, yotei_kingaku1, rakusatu_kingaku1, productivity_years, costs_years, machine_years, prefectures_code)
            Select contract_id, work_kbn, type_nbr, 'K002', kouji_kbn, hatyu, '県道舗装工事', '東京都港区', kurai, kousyu, keihi_ritsu, tiku_hosei, image_up, jiki_hosei, takasa, kaijyo_hosei, maebarai, hosyou, tiku_code, tan_tek_ymd, tan_tek_ymd2, sakusei, shohi_zei, shukyu_flag, shukyu_flag2, ict_flag, ict_flag2, yotei_kingaku1, rakusatu_kingaku1, productivity_years, costs_years, machine_years, prefectures_code
            From kj_kouji_h_edit Where kouji_nbr = 'K001'")
        ' The same three-row shape goes into the direct-cost table and the 共通仮設費 積上げ table, and
        ' direct picks which set of values fills the parameters.
        For Each table As String In {"kj_uchiwake_d_edit", "kj_uchiwake_k_edit"}
            Dim direct As Boolean = table = "kj_uchiwake_d_edit"
            ' Each table gets a kousyu 1 heading, a kousyu 2 heading and a kousyu 6 line at unit
            ' price 5,000, all carrying amount @p2 so the headings match their line: 400 × 5,000 =
            ' 2,000,000 for direct cost, 100 × 5,000 = 500,000 for 積上げ. The four values after the
            ' statement fill @p0 to @p3.
            Execute("local", "Insert Into " & table & " (contract_id, work_kbn, type_nbr, kouji_nbr, nbr, kousyu_nbr, syubetsu_nbr, meisyo, kikaku, suryo1, suryo2, tani_code, tani_name, keijyo_ritsu, roumu, keihi_kbn, kadou_kbn1, kadou_kbn2, kadou_kbn3, kadou_kbn4, tiku_code, tan_tek_ymd, tanka, kingaku, tanka2, kingaku2, taiwa_kumiawase, teikyomoto_code) Values
                ('1', '1', '01', 'K002', 1, 1, '', @p0, '', 1, 1, 'SHIKI', '式', 1, 1, '10000000', '0', '0', '0', '0', '01', '2024/04/01', 0, @p2, 0, @p2, '0', ''),
                ('1', '1', '01', 'K002', 2, 2, '', @p1, '', 1, 1, 'SHIKI', '式', 1, 1, '10000000', '0', '0', '0', '0', '01', '2024/04/01', 0, @p2, 0, @p2, '0', ''),
                ('1', '1', '01', 'K002', 3, 6, 'M001', '表層工', '密粒度', @p3, @p3, 'M2', 'm2', 1, 1, '10000000', '0', '0', '0', '0', '01', '2024/04/01', 5000, @p2, 5000, @p2, '0', '')",
                If(direct, "直接工事費", "運搬費"), If(direct, "舗装", "運搬"), If(direct, 2000000, 500000), If(direct, 400, 100))
        Next
        ' K001's 1,000,000 base falls in the 12 % band and K002's 2,000,000 in the 8 % band, while
        ' the merged 3,000,000 also takes 8 %. This split is why C0240 and C0260 print different
        ' rates for area 1.
        Execute("local", "Update ma_expens_rate Set smallest_target_money = 1500000, maximum_value = 12, biggest_target_money = 1800000, mimium_value = 8 Where identity_id = '1'")
        ' Code master rows for the screen's lists, each with an open-ended validity range; several
        ' of these names are read back as selected texts in the first test.
        Execute("local", "Insert Into ma_code_data (user_code, user_code_eda, code_id, code_key, apply_date_start, apply_date_end, name1, item1) Values
            ('000000000', '00', 'ZZA01008', '1', '1900/01/01', '9999/12/31', '当初', ''),
            ('000000000', '00', 'ZZA01008', '2', '1900/01/01', '9999/12/31', '変更', ''),
            ('000000000', '00', 'ZZA01009', '04', '1900/01/01', '9999/12/31', '東京都', ''),
            ('000000000', '00', 'KJP01004', '0', '1900/01/01', '9999/12/31', '円', ''),
            ('000000000', '00', 'KJP01005', '1', '1900/01/01', '9999/12/31', '代表取締役', ''),
            ('000000000', '00', 'KJP01006', '1', '1900/01/01', '9999/12/31', '殿', ''),
            ('000000000', '00', 'KJA01007', '0', '1900/01/01', '9999/12/31', '対象外', ''),
            ('000000000', '00', 'KJA01001', '0', '1900/01/01', '9999/12/31', 'なし', '')")
        ' One 宛名 of each kind: AtenaKbn 0 is expected in Atena0ComboBoxEx and 1 in
        ' Atena1ComboBoxEx.
        Execute("local", "Insert Into pr_atena (AtenaKbn, AtenaNbr, AtenaName) Values ('0', '1', '東京都知事'), ('1', '1', '千代田区長')")
    End Sub

#Region "C0240 の画面"

    ''' <summary>
    ''' Before any 工事選択, the screen already shows K001's header, its list choices and the 調査基準価格 補正値
    ''' defaults 97, 90, 90 and 68.
    ''' </summary>
    <Fact>
    Public Sub C0240OpensWithTheConstructionAndEveryListFilled()
        ' Run returns the text of each message box shown while the action runs, so the empty check
        ' at the end means the screen opened without one.
        Dim messages = Run(Sub()
                               Dim screen = CType(Open("C0240"), C0240Form)
                               Assert.Equal("Evdadex - [ 一般土木 ] 合併積算", screen.Text)
                               Assert.Equal({"市道改良工事", "東京都千代田区", "8", "東京建設株式会社"},
                                            {screen.KojiNameTextBoxEx.Text, screen.KojiPlaceTextBoxEx.Text, screen.ConsumptionTaxTextBoxEx.Text, screen.TraderNameTextBoxEx.Text})
                               ' Each list from its code master rows, the construction's own value chosen.
                               Assert.Equal({"当初", "国土交通省", "建退共", "代表取締役", "殿", "対象外", "対象外", "円"},
                                            {screen.FirstOrChangeComboBoxEx.Text, screen.HatKikanComboBoxEx.Text, screen.HosyoComboBoxEx.Text, screen.DaihyoKatagakiComboBoxEx.Text,
                                             screen.KeisyoComboBoxEx.Text, screen.DayOffTouComboBoxEx.Text, screen.DayOffHenComboBoxEx.Text, screen.DispKuraiComboBoxEx.Text})
                               Assert.Equal(2, screen.HatKikanComboBoxEx.Items.Count)
                               ' Items compares the displayed texts, so the 宛名 names are matched
                               ' as shown rather than by bound value.
                               Assert.Contains("東京都知事", Items(screen.Atena0ComboBoxEx))
                               Assert.Contains("千代田区長", Items(screen.Atena1ComboBoxEx))
                               Assert.Equal({"97", "90", "90", "68"}, {screen.CpcChokuTextBoxEx.Text, screen.CpcKasetuTextBoxEx.Text, screen.CpcGenbaTextBoxEx.Text, screen.CpcIppanTextBoxEx.Text})
                           End Sub)
        Assert.Empty(messages)
    End Sub

    ''' <summary>
    ''' With K001 in area 1 and K002 in area 2, each grid column holds only its own construction's
    ''' amounts, and the text boxes show the sums: 1,000,000 + 2,000,000 = 3,000,000 and 1,000,000 +
    ''' 500,000 = 1,500,000.
    ''' </summary>
    <Fact>
    Public Sub C0240SelectionFillsEachAreasColumnAndTheMergedTotals()
        Dim messages = Run(Sub()
                               Dim screen = CType(Open("C0240"), C0240Form)
                               ' The picks must be set before the click, because the 工事選択 window
                               ' is answered from _picks as soon as it appears during
                               ' PerformClick.
                               Answer("K001", "K002")
                               screen.KojiSelectButton.PerformClick()
                               Dim grid = screen.KoukuDataGridViewEx
                               ' The chosen numbers are listed in area order, joined by commas.
                               Assert.Equal("K001,K002", screen.KojiNbrLabelEx2.Text)
                               ' Row 0 holds each area's name; area 3 stays empty because only two
                               ' picks were made.
                               Assert.Equal({"東京地区", "東京地区", ""}, Enumerable.Range(0, 3).Select(Function(j) CStr(grid.Rows(0).Cells(j).Value)))
                               Assert.Equal({1000000D, 2000000D, 0D}, Column(grid, 4))      ' 全体直工費: each area's own rows
                               Assert.Equal({1000000D, 500000D, 0D}, Column(grid, 19))     ' 運搬費～現場環境改善費計 (積上げ)
                               Assert.Equal("3,000,000", screen.ChokuKouHiTextBoxEx.Text)
                               Assert.Equal("1,500,000", screen.OtherSummaryTextBoxEx.Text)

                               ' 閉じる: nothing chosen, the screen back to its defaults.
                               AnswerThenClose("K002")
                               ' The same screen is reused, so this closed selection must clear
                               ' what the first one filled in.
                               screen.KojiSelectButton.PerformClick()
                               Assert.Equal("999", screen.KojiNbrLabelEx2.Text)
                               Assert.Equal({0D, 0D, 0D}, Column(grid, 4))
                               ' Clearing zeroes the amounts but keeps all 25 item rows of the
                               ' grid.
                               Assert.Equal(25, grid.Rows.Count)
                           End Sub)
        Assert.Empty(messages)
    End Sub

    ''' <summary>A second 運搬費 heading in K002 (200,000) adds its own amount once, not the heading's running total.</summary>
    <Fact>
    Public Sub C0240SecondRowOfAHeadingAddsOnlyItsOwnAmount()
        ' Adds a second 運搬費 heading at nbr 4 in K002's 積上げ table, with its own amount of 200,000.
        Execute("local", "Insert Into kj_uchiwake_k_edit (contract_id, work_kbn, type_nbr, kouji_nbr, nbr, kousyu_nbr, syubetsu_nbr, meisyo, kikaku, suryo1, suryo2, tani_code, tani_name, keijyo_ritsu, roumu, keihi_kbn, kadou_kbn1, kadou_kbn2, kadou_kbn3, kadou_kbn4, tiku_code, tan_tek_ymd, tanka, kingaku, tanka2, kingaku2, taiwa_kumiawase, teikyomoto_code) Values
            ('1', '1', '01', 'K002', 4, 1, '', '運搬費', '', 1, 1, 'SHIKI', '式', 1, 1, '10000000', '0', '0', '0', '0', '01', '2024/04/01', 0, 200000, 0, 200000, '0', '')")
        Dim messages = Run(Sub()
                               Dim screen = CType(Open("C0240"), C0240Form)
                               Answer("K001", "K002")
                               screen.KojiSelectButton.PerformClick()
                               ' Area 2 becomes 500,000 + 200,000 = 700,000; adding the heading's
                               ' running total would give 1,200,000. The merged total is 1,000,000
                               ' + 700,000.
                               Assert.Equal({1000000D, 700000D, 0D}, Column(screen.KoukuDataGridViewEx, 19))
                               Assert.Equal("1,700,000", screen.OtherSummaryTextBoxEx.Text)
                           End Sub)
        Assert.Empty(messages)
    End Sub

    ''' <summary>工事選択 with K001 picked for both areas: the error box, answered with OK, keeps K001 in area 1 only.</summary>
    <Fact>
    Public Sub C0240SelectionKeepsAConstructionOutOfASecondArea()
        ' Holds the 工事選択 window already answered, so a window the predicate sees again is not
        ' answered twice.
        Dim answered As Form = Nothing
        ' This is Run's body written out with pressOk:=True, so the error box is answered with OK
        ' and the selection carries on.
        Dim messages = WithScreens(Sub()
                                       Dim screen = CType(Open("C0240"), C0240Form)
                                       Answer("K001", "K001")
                                       screen.KojiSelectButton.PerformClick()
                                       ' Once the duplicate is refused, only area 1 holds K001, so
                                       ' the direct total is K001's 1,000,000 alone.
                                       Assert.Equal({"K001", "1,000,000"}, {screen.KojiNbrLabelEx2.Text, screen.ChokuKouHiTextBoxEx.Text})
                                   End Sub, Function(box)
                                                ' Any window other than 工事選択 is left for WithScreens
                                                ' to handle as a message box.
                                                If TypeOf box IsNot C0250Form Then Return False
                                                If box IsNot answered Then
                                                    answered = box
                                                    ' BeginInvoke posts the answer to the window's own
                                                    ' message queue, so it runs once the window is up
                                                    ' and pumping messages, not inside the predicate.
                                                    box.BeginInvoke(New Action(Sub() AnswerC0250(CType(box, C0250Form))))
                                                End If
                                                Return True
                                            End Function, pressOk:=True)
        ' The only recorded message is the duplicate-number error, with its caption first.
        Assert.Equal({"エラー: 附帯工事が本工事と同じ番号です。"}, messages)
    End Sub

    <Fact>
    Public Sub C0240EditsRecalculateAndSwitchAsTheControlsSay()
        Dim messages = Run(Sub()
                               Dim screen = CType(Open("C0240"), C0240Form)
                               Answer("K001", "K002")
                               screen.KojiSelectButton.PerformClick()

                               ' Grid rows are items and cells are areas, so row 4 cell 1 is
                               ' K002's 全体直工費, and the total becomes 1,000,000 + 2,500,000 =
                               ' 3,500,000.
                               screen.KoukuDataGridViewEx.Rows(4).Cells(1).Value = 2500000
                               Assert.Equal("3,500,000", screen.ChokuKouHiTextBoxEx.Text)
                               ' Row 19 cell 0 is area 1's 積上げ: 700,000 + K002's 500,000 =
                               ' 1,200,000.
                               screen.KoukuDataGridViewEx.Rows(19).Cells(0).Value = 700000
                               Assert.Equal("1,200,000", screen.OtherSummaryTextBoxEx.Text)

                               ' 発注機関 04: 一括計上価格 and 一般管理費等 75; 01: 業務委託料 and 68.
                               screen.HatKikanComboBoxEx.SelectedValue = "04"
                               ' The label, the header of grid row 24 and the 一般管理費等 補正値 all
                               ' follow the 発注機関 choice.
                               Assert.Equal({"一括計上価格", "一括計上価格", "75"}, {screen.OtherIkkatuKeijyoLabelEx.Text, CStr(screen.KoukuDataGridViewEx.Rows(24).HeaderCell.Value), screen.CpcIppanTextBoxEx.Text})
                               screen.HatKikanComboBoxEx.SelectedValue = "01"
                               Assert.Equal({"業務委託料", "業務委託料", "68"}, {screen.OtherIkkatuKeijyoLabelEx.Text, CStr(screen.KoukuDataGridViewEx.Rows(24).HeaderCell.Value), screen.CpcIppanTextBoxEx.Text})

                               ' Assigning Value must reformat Text in the Japanese era style with
                               ' zero-padded year, month and day.
                               screen.NyusatuYMDDateTimePickerEx.Value = New Date(2024, 4, 1)
                               Assert.Equal("令和 06年04月01日", screen.NyusatuYMDDateTimePickerEx.Text)

                               ' 補正値 is changed before 新規 so the reset can be seen restoring 97.
                               screen.CpcChokuTextBoxEx.Text = "50"
                               screen.NewButton.PerformClick()
                               ' 新規 returns the selection label, 前払金率, tax rate and 補正値 to their
                               ' opening values and zeroes the grid amounts.
                               Assert.Equal({"999", "40", "8", "97"}, {screen.KojiNbrLabelEx2.Text, screen.BeforPayRateTextBoxEx.Text, screen.ConsumptionTaxTextBoxEx.Text, screen.CpcChokuTextBoxEx.Text})
                               Assert.Equal({0D, 0D, 0D}, Column(screen.KoukuDataGridViewEx, 4))
                           End Sub)
        Assert.Empty(messages)
    End Sub

    ''' <summary>Each check ends in its line of the 入力エラー window, and no report is written.</summary>
    <Theory>
    <InlineData("KojiNameTextBoxEx", "", "工事名: 工事名を入力してください。")>
    <InlineData("TankaRateTextBoxEx", "", "単価比率: 単価比率を入力してください。")>
    <InlineData("TankaRateTextBoxEx", "10", "単価比率: 単価比率は0.1以上9.999以下を入力して下さい。")>
    <InlineData("CpcChokuTextBoxEx", "101", "調査基準価格補正値: 調査基準価格補正値は0.1以上9.999以下を入力して下さい。")>
    Public Sub C0240InputChecksEndInTheMessageTheCodeShows(box As String, value As String, message As String)
        ' Read inside the action, because Run disposes every window when it ends, including 入力エラー.
        Dim errors As String() = Nothing
        Dim messages = Run(Sub()
                               ' Controls are reached by name through Find, so one body serves
                               ' whichever box the InlineData names.
                               Dim screen = Open("C0240")
                               Answer("K001", "K002")
                               Find(Of Button)(screen, "KojiSelectButton").PerformClick()
                               ' Each case makes only one value invalid, so the window must list
                               ' exactly that one line.
                               Find(Of TextBox)(screen, box).Text = value
                               Find(Of Button)(screen, "StandardPrintButton").PerformClick()
                               ' Needs exactly one open form titled 入力エラー holding exactly one
                               ' ListBox; its items are the error lines in order.
                               errors = Application.OpenForms.Cast(Of Form)().Single(Function(f) f.Text = "入力エラー").Controls.OfType(Of ListBox)().Single().Items.Cast(Of String)().ToArray()
                           End Sub)
        Assert.Empty(messages)
        Assert.Equal({message}, errors)
        ' No output directory means the failed check stopped the print before any file was
        ' written.
        Assert.False(Directory.Exists(OutputDirectory))
    End Sub

    <Fact>
    Public Sub SurveyBasePriceWithNoConstructionChosenSaysTheDirectCostIsZero()
        ' With no 工事選択 made, every 全体直工費 cell is zero, so 調査基準価格印刷 stops with a message.
        Dim messages = Run(Sub() Find(Of Button)(Open("C0240"), "StandardPriceButton").PerformClick())
        ' The expected entry has nothing before its colon, unlike the エラー box in the
        ' duplicate-selection test.
        Assert.Equal({": 全体直工費がゼロです。"}, messages)
        Assert.False(Directory.Exists(OutputDirectory))
    End Sub

#End Region

#Region "印刷 (C0240 と C0260)"

    ''' <summary>
    ''' 標準値印刷: one page of areas 1-5 and their merged column. C0240 takes 共通仮設費率 on the
    ''' merged base (3,000,000: 8 % in both areas), C0260 on each area's own base (1,000,000: 12 %,
    ''' 2,000,000: 8 %); 一般管理費 and 契約保証費 on the merged 工事原価 in both.
    ''' </summary>
    <Theory>
    <InlineData("C0240", "合併工事積算書(1工区～5工区)", "8.00 %", 80000, 5688000, 5970000)>
    <InlineData("C0260", "点在積算書(1工区～5工区)", "12.00 %", 120000, 5736000, 6020000)>
    Public Sub StandardPrintWritesEachAreaAndTheMergedColumn(form As String, report As String, rate1 As String, rateAmount1 As Decimal, cost As Decimal, price As Decimal)
        ' Print opens the form, picks K001 and K002 and presses the button, all inside Run.
        Dim messages = Run(Sub() Print(form, "StandardPrintButton"))

        Assert.Empty(messages)
        Using book = OpenReport(report)
            Dim sheet = book.Worksheets.First()
            ' Column D holds the merged amount, F area 1 and H area 2; E and G hold the area
            ' rates.
            Assert.Equal({3000000D, 1000000D, 2000000D}, Amounts(sheet, "直接工事費", "D", "F", "H"))
            Assert.Equal({rate1, "8.00 %"}, {Text(sheet, "共通仮設費率分", "E"), Text(sheet, "共通仮設費率分", "G")})
            ' For C0240, 1,000,000 × 8 % = 80,000; for C0260, 1,000,000 × 12 % = 120,000. Area 2
            ' is 2,000,000 × 8 % = 160,000 in both.
            Assert.Equal({rateAmount1, 160000D}, Amounts(sheet, "共通仮設費率分", "F", "H"))
            ' Adds the 積上げ: 1,000,000 + 80,000 = 1,080,000 (C0240) or 1,120,000 (C0260), and
            ' 500,000 + 160,000 = 660,000.
            Assert.Equal({1000000D + rateAmount1, 660000D}, Amounts(sheet, "共通仮設費", "F", "H"))
            ' Per area, 工事原価 is 純工事費 plus 20 %. For C0240, 2,080,000 → 2,496,000 and 2,660,000 →
            ' 3,192,000, totalling 5,688,000; C0260's area 1 is 2,544,000, giving 5,736,000.
            Assert.Equal({cost}, Amounts(sheet, "工事原価", "D"))
            ' For C0240, 5,688,000 / 1000 = 5,688.
            Assert.Equal({cost / 1000}, Amounts(sheet, "契約保証費", "D"))          ' 0.1 % of the merged 工事原価
            ' 工事原価 + 一般管理費 5 % + 契約保証費, cut to 10,000 yen (発注 01); 消費税 8 % on top.
            Assert.Equal({price, price * 8 / 100, price * 108 / 100}, {Amounts(sheet, "工事価格", "D")(0), Amounts(sheet, "消費税", "D")(0), Amounts(sheet, "請負工事費", "D")(0)})
        End Using
    End Sub

    ''' <summary>
    ''' 調査基準価格印刷: each item times its 補正値, summed; held to 92 % of 工事価格 above it
    ''' (default 補正値) and to 75 % below it (all 50). With an Economy rate a 県のみ line adds it to
    ''' the sum (50 % * 1.1) and holds that the same way.
    ''' </summary>
    <Theory>
    <InlineData("C0240", "合併工事積算書（調査基準価格）", "97", "", "92.0000 %", 5492400)>
    <InlineData("C0240", "合併工事積算書（調査基準価格）", "50", "10", "75.0000 %", 4477500)>
    <InlineData("C0260", "点在積算書（調査基準価格）", "97", "", "92.0000 %", 5538400)>
    Public Sub SurveyBasePriceIsHeldWithin75To92Percent(form As String, report As String, correction As String, economy As String, percent As String, basePrice As Decimal)
        Dim messages = Run(Sub()
                               Dim screen = Open(form)
                               Answer("K001", "K002")
                               Find(Of Button)(screen, "KojiSelectButton").PerformClick()
                               ' The opening 補正値 are kept when correction is 97; otherwise all
                               ' four are set to the same value.
                               If correction <> "97" Then
                                   For Each box In {"CpcChokuTextBoxEx", "CpcKasetuTextBoxEx", "CpcGenbaTextBoxEx", "CpcIppanTextBoxEx"}
                                       Find(Of TextBox)(screen, box).Text = correction
                                   Next
                               End If
                               If economy <> "" Then Find(Of TextBox)(screen, "CpcEconomyTextBoxEx").Text = economy
                               Find(Of Button)(screen, "StandardPriceButton").PerformClick()
                           End Sub)

        Assert.Empty(messages)
        Using book = OpenReport(report)
            Dim sheet = book.Worksheets.First()
            ' Column G is 直接工事費 × 補正値 %: 3,000,000 × 97 % = 2,910,000, or 1,500,000 at 50 %.
            Assert.Equal({3000000D, CDec(correction) * 30000}, Amounts(sheet, "直接工事費", "E", "G"))
            ' At defaults for C0240 the sum is 2,910,000 + 1,740,000 × 90 % + 948,000 × 90 % +
            ' 282,000 × 68 % = 5,520,960. That is above 92 % of 5,970,000, so it is held at
            ' 5,492,400. At 50 % the sum is 2,985,000, below 75 %, so it is held at 4,477,500.
            Assert.Equal(percent, Text(sheet, "調査基準価格", "F"))
            Assert.Equal({basePrice}, Amounts(sheet, "調査基準価格", "G"))
            ' When the 県のみ line is printed, it lands on the same held value.
            If economy <> "" Then Assert.Equal({basePrice}, Amounts(sheet, "調査基準価格(県のみ)", "G"))
        End Using
    End Sub

    ''' <summary>
    ''' 内訳書印刷（国）: one file an area with its own lines and rates; area 1 (本工事) also carries
    ''' the merged 工事原価, 一般管理費等, 工事価格 and 消費税, area 2 ends at its own 工事原価.
    ''' </summary>
    <Theory>
    <InlineData("C0240", "合併工事内訳書（国）", 80000, 5688000, 5970000)>
    <InlineData("C0260", "点在積算書（国）", 120000, 5736000, 6020000)>
    Public Sub NationalBreakdownWritesOneFileAnArea(form As String, report As String, rateAmount1 As Decimal, cost As Decimal, price As Decimal)
        Dim messages = Run(Sub() Print(form, "UchiwakeCButton"))

        Assert.Empty(messages)
        ' Each area's file is named with a _N工区 suffix after the report name.
        Using book = OpenReport(report & "_1工区")
            Dim written As String() = Lines(book.Worksheets.First(), "J")
            Assert.Contains("掘削工=1000000", written)
            ' From 共通仮設費（率計上） onward the order is fixed. For C0240 the amounts are 80,000,
            ' 2,080,000, 416,000, 5,688,000, 282,000, 5,970,000, 477,600 and 6,447,600.
            Assert.Equal({"共通仮設費（率計上）=" & rateAmount1, "純工事費=" & (2000000 + rateAmount1), "現場管理費=" & (400000 + rateAmount1 / 5),
                          "工事原価=" & cost, "一般管理費等=" & (price - cost), "工事価格=" & price, "消費税相当額=" & price * 8 / 100, "工事費計=" & price * 108 / 100},
                         written.SkipWhile(Function(l) Not l.StartsWith("共通仮設費（率計上）")))
        End Using
        ' Area 2 is the same in both forms: 8 % of its own 2,000,000, ending at 2,660,000 +
        ' 532,000 = 3,192,000.
        Using book = OpenReport(report & "_2工区")
            Dim written As String() = Lines(book.Worksheets.First(), "J")
            Assert.Contains("表層工=2000000", written)
            Assert.Equal({"共通仮設費（率計上）=160000", "純工事費=2660000", "現場管理費=532000", "工事原価=3192000"},
                         written.SkipWhile(Function(l) Not l.StartsWith("共通仮設費（率計上）")))
        End Using
        ' Only the two areas with a construction produce a file, so exactly two match the report
        ' name.
        Assert.Equal(2, Directory.GetFiles(OutputDirectory, "*" & report & "*").Length)
    End Sub

    ''' <summary>
    ''' 内訳書印刷（県）: one file an area, each amount one digit a column, only the 工種 up to 工種数
    ''' (2: 表層工 and 掘削工 left out), 工事原価 and what follows as in the national one.
    ''' </summary>
    <Theory>
    <InlineData("C0240", "合併工事内訳書（県）", 80000, 5688000, 5970000)>
    <InlineData("C0260", "点在積算書（県）", 120000, 5736000, 6020000)>
    Public Sub PrefecturalBreakdownWritesOneFileAnArea(form As String, report As String, rateAmount1 As Decimal, cost As Decimal, price As Decimal)
        Dim messages = Run(Sub() Print(form, "UchiwakePButton"))

        Assert.Empty(messages)
        Using book = OpenReport(report & "_1工区")
            ' DigitLines rebuilds each amount from its one-digit-per-column cells.
            Dim written As String() = DigitLines(book.Worksheets.First())
            ' 直接工事費 appears both above and below the 工種 line, and the lines beyond 工種数 are absent.
            Assert.Equal({"直接工事費=1000000", "道路改良=1000000", "直接工事費=1000000", "共通仮設費計=" & (1000000 + rateAmount1), "純工事費=" & (2000000 + rateAmount1),
                          "現場管理費=" & (400000 + rateAmount1 / 5), "工事原価=" & cost, "一般管理費等=" & (price - cost), "工事価格=" & price}, written)
        End Using
        Using book = OpenReport(report & "_2工区")
            Assert.Equal({"直接工事費=2000000", "舗装=2000000", "直接工事費=2000000", "共通仮設費計=660000", "純工事費=2660000", "現場管理費=532000", "工事原価=3192000"},
                         DigitLines(book.Worksheets.First()))
        End Using
    End Sub

    ''' <summary>
    ''' A second 運搬費 heading of 100,000 in K002's 共通仮設費 積上げ adds its own amount once: area 2's
    ''' 共通仮設費 is 600,000 積上げ + 160,000 率分, the merged column 1,120,000 + 760,000.
    ''' </summary>
    <Theory>
    <InlineData("C0260", "点在積算書(1工区～5工区)")>
    Public Sub TwoHeadingsOfOneKindAddEachOnce(form As String, report As String)
        Execute("local", "Insert Into kj_uchiwake_k_edit (contract_id, work_kbn, type_nbr, kouji_nbr, nbr, kousyu_nbr, syubetsu_nbr, meisyo, kikaku, suryo1, suryo2, tani_code, tani_name, keijyo_ritsu, roumu, keihi_kbn, kadou_kbn1, kadou_kbn2, kadou_kbn3, kadou_kbn4, tiku_code, tan_tek_ymd, tanka, kingaku, tanka2, kingaku2, taiwa_kumiawase, teikyomoto_code) Values
            ('1', '1', '01', 'K002', 4, 1, '', '運搬費', '', 1, 1, 'SHIKI', '式', 1, 1, '10000000', '0', '0', '0', '0', '01', '2024/04/01', 0, 100000, 0, 100000, '0', '')")
        Dim messages = Run(Sub() Print(form, "StandardPrintButton"))

        Assert.Empty(messages)
        Using book = OpenReport(report)
            ' D is the merged 1,120,000 + 760,000 = 1,880,000; H is area 2's 500,000 + 100,000 +
            ' 160,000 = 760,000.
            Assert.Equal({1880000D, 760000D}, Amounts(book.Worksheets.First(), "共通仮設費", "D", "H"))
        End Using
    End Sub

    ''' <summary>The first 標準値印刷 after K002's 全体直工費 is made 2,500,000 in the grid prints it.</summary>
    <Theory>
    <InlineData("C0240", "合併工事積算書(1工区～5工区)")>
    <InlineData("C0260", "点在積算書(1工区～5工区)")>
    Public Sub FirstPrintAfterAGridEditPrintsTheEditedGrid(form As String, report As String)
        Dim messages = Run(Sub()
                               Dim screen = Open(form)
                               Answer("K001", "K002")
                               Find(Of Button)(screen, "KojiSelectButton").PerformClick()
                               ' The edit goes straight into the grid cell, with nothing else
                               ' between it and the print.
                               Find(Of DataGridView)(screen, "KoukuDataGridViewEx").Rows(4).Cells(1).Value = 2500000
                               Find(Of Button)(screen, "StandardPrintButton").PerformClick()
                           End Sub)

        Assert.Empty(messages)
        Using book = OpenReport(report)
            Dim sheet = book.Worksheets.First()
            Assert.Equal({3500000D, 1000000D, 2500000D}, Amounts(sheet, "直接工事費", "D", "F", "H"))
            ' 2,500,000 × 8 % = 200,000 in both forms, since C0240's merged 3,500,000 and C0260's
            ' own 2,500,000 are both above 1,800,000.
            Assert.Equal({200000D}, Amounts(sheet, "共通仮設費率分", "H"))
        End Using
    End Sub

    ''' <summary>工事名, 消費税 10, 前払金率 40 and 発注機関 04 (東京都) set on the screen reach E0003 and E0004.</summary>
    <Theory>
    <InlineData("C0240", "合併工事積算書(1工区～5工区)", "合併工事積算書（調査基準価格）")>
    <InlineData("C0260", "点在積算書(1工区～5工区)", "点在積算書（調査基準価格）")>
    Public Sub HeaderEditsOnTheScreenReachThePrints(form As String, standard As String, survey As String)
        Dim messages = Run(Sub()
                               Dim screen = Open(form)
                               Answer("K001", "K002")
                               Find(Of Button)(screen, "KojiSelectButton").PerformClick()
                               Find(Of TextBox)(screen, "KojiNameTextBoxEx").Text = "県道改良工事"
                               Find(Of TextBox)(screen, "ConsumptionTaxTextBoxEx").Text = "10"
                               Find(Of TextBox)(screen, "BeforPayRateTextBoxEx").Text = "40"
                               Find(Of Tortalix.Standard.Controls.ComboBoxEx)(screen, "HatKikanComboBoxEx").SelectedValue = "04"
                               Find(Of Button)(screen, "StandardPrintButton").PerformClick()
                               ' Both prints run in one session after the same edits.
                               Find(Of Button)(screen, "StandardPriceButton").PerformClick()
                           End Sub)

        Assert.Empty(messages)
        Using book = OpenReport(standard)
            Dim sheet = book.Worksheets.First()
            ' B6 holds the 工事名, column B of the 一般管理費 row carries the 前払金率 text, and the tax rate
            ' is shown with two decimals.
            Assert.Equal({"県道改良工事", "前払金率40%", "10.00 %"}, {sheet.Cell("B6").GetString(), Text(sheet, "一般管理費", "B"), Text(sheet, "消費税", "C")})
        End Using
        Using book = OpenReport(survey)
            Dim sheet = book.Worksheets.First()
            ' In the 調査基準価格 sheet, the name is in B5, the 発注機関 name in B7 and the 前払金率 in B12.
            Assert.Equal({"県道改良工事", "東京都", "40"}, {sheet.Cell("B5").GetString(), sheet.Cell("B7").GetString(), sheet.Cell("B12").GetString()})
        End Using
    End Sub

#End Region

#Region "合算の決まり"

    ''' <summary>
    ''' With 単価比率 not 1 each area is summed again from its own construction's lines (unit price
    ''' times the ratio, cut to the yen, times quantity) and the merged column is their sum.
    ''' </summary>
    <Theory>
    <InlineData("C0240", "合併工事積算書(1工区～5工区)")>
    <InlineData("C0260", "点在積算書(1工区～5工区)")>
    Public Sub UnitPriceRatioResumsEachAreaFromItsOwnLines(form As String, report As String)
        Dim messages = Run(Sub()
                               Dim screen = Open(form)
                               Answer("K001", "K002")
                               Find(Of Button)(screen, "KojiSelectButton").PerformClick()
                               Find(Of TextBox)(screen, "TankaRateTextBoxEx").Text = "0.5"
                               Find(Of Button)(screen, "StandardPrintButton").PerformClick()
                           End Sub)

        Assert.Empty(messages)
        Using book = OpenReport(report)
            Dim sheet = book.Worksheets.First()
            Assert.Equal({1500000D, 500000D, 1000000D}, Amounts(sheet, "直接工事費", "D", "F", "H"))   ' 100 m3 * 5,000 and 400 m2 * 2,500
            ' Each later total must equal the sum of its two area columns, whatever rate each area
            ' took.
            For Each item In {"共通仮設費", "純工事費", "現場管理費", "工事原価"}
                Dim area = Amounts(sheet, item, "D", "F", "H")
                ' area(0) is column D (merged), area(1) is F and area(2) is H.
                Assert.Equal(area(0), area(1) + area(2))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' 内訳書印刷（国） with 単価比率 0.5 and a 工種 heading in K002 with no line below it (区画線,
    ''' 300,000, the last row): it keeps its own amount, and 直接工事費 above it is 舗装
    ''' (400 m2 * 2,500) plus it.
    ''' </summary>
    <Theory>
    <InlineData("C0240", "合併工事内訳書（国）_2工区")>
    <InlineData("C0260", "点在積算書（国）_2工区")>
    Public Sub RatioBreakdownKeepsAHeadingWithNoLinesBelowIt(form As String, report As String)
        ' 区画線 is a kousyu 2 heading at nbr 4, after the 表層工 line, with amount 300,000 and nothing
        ' below it.
        Execute("local", "Insert Into kj_uchiwake_d_edit (contract_id, work_kbn, type_nbr, kouji_nbr, nbr, kousyu_nbr, syubetsu_nbr, meisyo, kikaku, suryo1, suryo2, tani_code, tani_name, keijyo_ritsu, roumu, keihi_kbn, kadou_kbn1, kadou_kbn2, kadou_kbn3, kadou_kbn4, tiku_code, tan_tek_ymd, tanka, kingaku, tanka2, kingaku2, taiwa_kumiawase, teikyomoto_code) Values
            ('1', '1', '01', 'K002', 4, 2, '', '区画線', '', 1, 1, 'SHIKI', '式', 1, 1, '10000000', '0', '0', '0', '0', '01', '2024/04/01', 0, 300000, 0, 300000, '0', '')")
        Dim messages = Run(Sub()
                               Dim screen = Open(form)
                               Answer("K001", "K002")
                               Find(Of Button)(screen, "KojiSelectButton").PerformClick()
                               Find(Of TextBox)(screen, "TankaRateTextBoxEx").Text = "0.5"
                               Find(Of Button)(screen, "UchiwakeCButton").PerformClick()
                           End Sub)

        Assert.Empty(messages)
        Using book = OpenReport(report)
            Dim written As String() = Lines(book.Worksheets.First(), "J")
            ' 舗装 is recomputed from 表層工 as 400 × 2,500 = 1,000,000, 区画線 keeps its 300,000, and
            ' 直接工事費 is 1,300,000.
            Assert.Equal({"直接工事費=1300000", "舗装=1000000", "表層工=1000000", "区画線=300000"}, written.Take(4))
        End Using
    End Sub

    ''' <summary>
    ''' 内訳書印刷（国） of C0260 (and C0240) where K002's 表層工 is 400 m2 at 7,500,000 (3,000,000,000, past the
    ''' Integer range) and a 支給品 line 支給鋼材 of 3,000,000,000 follows: for a 当初 and a 変更
    ''' construction, at 単価比率 1, at 0.9 (6,750,000 a m2) and with 端数調整, the line and the 工種
    ''' above it print its amount and 支給鋼材 its own in parentheses.
    ''' </summary>
    <Theory>
    <InlineData("C0260", "点在積算書（国）_2工区", "1", "1", False, 3000000000L)>
    <InlineData("C0260", "点在積算書（国）_2工区", "1", "0.9", False, 2700000000L)>
    <InlineData("C0260", "点在積算書（国）_2工区", "1", "1", True, 3000000000L)>
    <InlineData("C0260", "点在積算書（国）_2工区", "2", "0.9", False, 2700000000L)>
    <InlineData("C0260", "点在積算書（国）_2工区", "2", "1", True, 3000000000L)>
    <InlineData("C0240", "合併工事内訳書（国）_2工区", "1", "0.9", False, 2700000000L)>
    <InlineData("C0240", "合併工事内訳書（国）_2工区", "2", "1", True, 3000000000L)>
    Public Sub BreakdownPrintsAmountsPastTheIntegerRange(form As String, report As String, kind As String, ratio As String, hasu As Boolean, amount As Long)
        ' Sets kouji_kbn on every construction header to the case's kind, so K001 and K002 change
        ' together.
        Execute("local", "Update kj_kouji_h_edit Set kouji_kbn = '" & kind & "'")
        ' Unit price 5,000 × 1,500 = 7,500,000, and 400 × 7,500,000 = 3,000,000,000, above the
        ' Integer maximum of 2,147,483,647. The heading rows keep unit price 0 but take the same
        ' amount.
        Execute("local", "Update kj_uchiwake_d_edit Set tanka = tanka * 1500, tanka2 = tanka2 * 1500, kingaku = 3000000000, kingaku2 = 3000000000 Where kouji_nbr = 'K002'")
        ' 支給鋼材 comes at nbr 4 after 表層工, carrying its own 3,000,000,000.
        Execute("local", "Insert Into kj_uchiwake_d_edit (contract_id, work_kbn, type_nbr, kouji_nbr, nbr, kousyu_nbr, syubetsu_nbr, meisyo, kikaku, suryo1, suryo2, tani_code, tani_name, keijyo_ritsu, roumu, keihi_kbn, kadou_kbn1, kadou_kbn2, kadou_kbn3, kadou_kbn4, tiku_code, tan_tek_ymd, tanka, kingaku, tanka2, kingaku2, taiwa_kumiawase, teikyomoto_code) Values
            ('1', '1', '01', 'K002', 4, 6, 'TB001', '支給鋼材', '', 1, 1, 'SHIKI', '式', 1, 1, '65000101', '0', '0', '0', '0', '01', '2024/04/01', 3000000000, 3000000000, 3000000000, 3000000000, '0', '')")
        Dim messages = Run(Sub()
                               Dim screen = Open(form)
                               ' The checkbox is set before the selection, so 端数調整 is in force
                               ' from the start.
                               Find(Of CheckBox)(screen, "HasuCheckBoxEx1").Checked = hasu
                               Answer("K001", "K002")
                               Find(Of Button)(screen, "KojiSelectButton").PerformClick()
                               ' At 0.9 the unit price is 6,750,000, and × 400 = 2,700,000,000.
                               Find(Of TextBox)(screen, "TankaRateTextBoxEx").Text = ratio
                               Find(Of Button)(screen, "UchiwakeCButton").PerformClick()
                           End Sub)

        Assert.Empty(messages)
        Using book = OpenReport(report)
            Dim sheet = book.Worksheets.First()
            ' The 工種 headings carry exactly 表層工's amount, so 支給鋼材's 3,000,000,000 is not added to
            ' them.
            Assert.Equal({"直接工事費=" & amount, "舗装=" & amount, "表層工=" & amount}, Lines(sheet, "J").Take(3))
            ' 支給鋼材's own amount is printed with thousands grouping inside parentheses.
            Assert.Equal(String.Format("( {0:#,##0} )", amount), Text(sheet, "支給鋼材", "J"))
        End Using
    End Sub

#End Region

#Region "画面の操作"

    ''' <summary>
    ''' Runs SCREENS while a timer closes each message box (and returns what they said) and answers
    ''' 工事選択 (C0250) as set by Answer; then disposes every window.
    ''' </summary>
    Private Function Run(screens As Action) As List(Of String)
        ' Local to each Run call, so each 工事選択 window it meets is answered only once.
        Dim answered As Form = Nothing
        Return WithScreens(screens, Function(box)
                                        If TypeOf box IsNot C0250Form Then Return False
                                        If box IsNot answered Then
                                            answered = box
                                            box.BeginInvoke(New Action(Sub() AnswerC0250(CType(box, C0250Form))))
                                        End If
                                        Return True
                                    End Function)
    End Function

    ''' <summary>
    ''' Written by Answer or AnswerThenClose and read by AnswerC0250 when the window appears, so
    ''' they must be set before the button that opens it.
    ''' </summary>
    Private _picks As String()
    Private _close As Boolean

    ''' <summary>How the next 工事選択 is answered: PICKS for areas 1, 2, ..., then 確定.</summary>
    Private Sub Answer(ParamArray picks As String())
        _picks = picks
        _close = False
    End Sub

    ''' <summary>As Answer, then 閉じる instead of 確定.</summary>
    Private Sub AnswerThenClose(ParamArray picks As String())
        _picks = picks
        _close = True
    End Sub

    ''' <summary>A person's answer: the construction's row clicked, then 選択（N工区）, for each pick; then 確定 or 閉じる.</summary>
    Private Sub AnswerC0250(dialog As C0250Form)
        ' buttons(i) is the 選択 button for area i+1, so picks map to areas 1 to 3 in order.
        Dim buttons = {dialog.Sel1Button, dialog.Sel2Button, dialog.Sel3Button}
        For i As Integer = 0 To _picks.Length - 1
            Dim pick = _picks(i)
            ' The row is found by construction number in its first cell; Single requires exactly
            ' one such row.
            Dim row = dialog.KojiSelDataGridViewEx.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells(0).Value) = pick)
            ' Sets the current cell and the selection as a click would, before the area's button
            ' is pressed.
            dialog.KojiSelDataGridViewEx.CurrentCell = row.Cells(0)
            row.Selected = True
            buttons(i).PerformClick()
        Next
        If _close Then dialog.CloseButton.PerformClick() Else dialog.ConfirmButton.PerformClick()
    End Sub

    ''' <summary>
    ''' C0190 as the program opens it for "user1 1 01 K001 NONE 2024", the option of FORM (C0240
    ''' 工事見積書（合併積算）, C0260 点在見積書（一般管理費のみ合併積算）) checked and 実行 pressed; the screen it opened.
    ''' </summary>
    Private Shared Function Open(form As String) As Form
        ' The predicate picks which C0190 radio button is checked before 実行.
        OpenFromC0190(Function(menu) If(form = "C0240", menu.MituGappeiRadioButtonEx, menu.MituIppanGappeiRadioButtonEx))
        ' The opened screen is found among open forms by FORM plus "Form"; Single needs exactly
        ' one.
        Return Application.OpenForms.Cast(Of Form)().Single(Function(f) f.Name = form & "Form")
    End Function

    ''' <summary>FORM opened, K001 and K002 chosen, BUTTON pressed.</summary>
    Private Sub Print(form As String, button As String)
        Dim screen = Open(form)
        Answer("K001", "K002")
        Find(Of Button)(screen, "KojiSelectButton").PerformClick()
        Find(Of Button)(screen, button).PerformClick()
    End Sub

    Private Shared Function Find(Of T As Control)(screen As Form, name As String) As T
        ' The search includes nested containers, and Single needs the name to be unique on the
        ' screen.
        Return CType(screen.Controls.Find(name, True).Single(), T)
    End Function

    Private Shared Function Items(box As ComboBox) As String()
        ' GetItemText applies the list's display setting, so each entry is the text shown to the
        ' user.
        Return box.Items.Cast(Of Object)().Select(Function(item) box.GetItemText(item)).ToArray()
    End Function

    ''' <summary>The amounts in row ROW of the 1～10工区 grid, areas 1 to 3.</summary>
    Private Shared Function Column(grid As DataGridView, row As Integer) As Decimal()
        ' The grid is transposed: row is the item, and cells 0 to 2 are areas 1 to 3.
        Return Enumerable.Range(0, 3).Select(Function(j) CDec(grid.Rows(row).Cells(j).Value)).ToArray()
    End Function

#End Region

#Region "帳票の読み取り"

    ''' <summary>The amounts in COLUMNS of the first row whose item (column A, or B for a sub-item) is ITEM.</summary>
    Private Shared Function Amounts(sheet As IXLWorksheet, item As String, ParamArray columns As String()) As Decimal()
        Dim row = ItemRow(sheet, item)
        ' Each named column is read as text and converted with CDec, so a blank cell there raises
        ' an exception rather than giving zero.
        Return columns.Select(Function(c) CDec(row.Cell(c).GetString())).ToArray()
    End Function

    Private Shared Function Text(sheet As IXLWorksheet, item As String, column As String) As String
        Return ItemRow(sheet, item).Cell(column).GetString()
    End Function

    Private Shared Function ItemRow(sheet As IXLWorksheet, item As String) As IXLRow
        ' Column A is tried before B, and First throws when no used row matches, which fails the
        ' test.
        Return sheet.RowsUsed().First(Function(r) r.Cell(1).GetString() = item OrElse r.Cell(2).GetString() = item)
    End Function

    ''' <summary>"item=amount" for each detail line (item in column A, amount in COLUMN), in order.</summary>
    Private Shared Function Lines(sheet As IXLWorksheet, column As String) As String()
        ' Only rows with an item in column A and numeric text in COLUMN count, so title and
        ' heading rows without an amount drop out.
        Return sheet.RowsUsed().Where(Function(r) Not r.Cell(1).IsEmpty() AndAlso IsNumeric(r.Cell(column).GetString())).
            Select(Function(r) r.Cell(1).GetString() & "=" & CDec(r.Cell(column).GetString())).ToArray()
    End Function

    ''' <summary>"item=amount" for each line of the prefectural sheet, whose amount stands one digit a column in B to M.</summary>
    Private Shared Function DigitLines(sheet As IXLWorksheet) As String()
        ' Columns 2 to 13 (B to M) are joined per row; the trimmed text decides whether the row
        ' has an amount, and spaces are removed before CDec.
        Return sheet.RowsUsed().Where(Function(r) Not r.Cell(1).IsEmpty() AndAlso IsNumeric(String.Concat(Enumerable.Range(2, 12).Select(Function(c) r.Cell(c).GetString())).Trim())).
            Select(Function(r) r.Cell(1).GetString() & "=" & CDec(String.Concat(Enumerable.Range(2, 12).Select(Function(c) r.Cell(c).GetString())).Replace(" ", ""))).ToArray()
    End Function

#End Region

End Class
