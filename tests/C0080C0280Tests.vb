Imports System.IO
Imports ClosedXML.Excel
Imports Xunit
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Forms
Imports Evdadex.Systems.Updater.Security
Imports Tortalix.Standard.Utilities

''' <summary>
''' C0080 (工事費逆計算) as the program opens it at start ("user1 1 01 K001 c0080form 2024") and C0280
''' (使用資材一覧表) as C0190 opens it, for construction K001: the screens' contents and the .xlsx their
''' print buttons write; then the rules the jobs rest on (the reverse calculation's lowest and highest
''' direct cost, the 75-92 % band, the expansion of a line down to its materials).
''' </summary>
Public Class C0080C0280Tests

    Public Sub New()
        MakeConstruction()
        ' 当初/変更 (kouji_kbn), イメージアップ (image_up) and 週休2日 (shukyu_flag).
        Execute("local", "Insert Into ma_code_data (user_code, user_code_eda, code_id, code_key, apply_date_start, apply_date_end, name1, item1) Values
            ('000000000', '00', 'ZZA01008', '1', '1900/01/01', '9999/12/31', '当初', ''),
            ('000000000', '00', 'ZZA01008', '2', '1900/01/01', '9999/12/31', '変更', ''),
            ('000000000', '00', 'KJA01001', '0', '1900/01/01', '9999/12/31', '無し', ''),
            ('000000000', '00', 'KJA01001', '1', '1900/01/01', '9999/12/31', '有り', ''),
            ('000000000', '00', 'KJA01007', '0', '1900/01/01', '9999/12/31', '対象外', ''),
            ('000000000', '00', 'KJA01007', '1', '1900/01/01', '9999/12/31', '4週8休', '')")
        ' 工種 (identity 2) of each type number, and 地区補正 (identity 1).
        Execute("local", "Insert Into ma_division (identity_id, work_division, type_number, division_number, division_name, apply_date_start, apply_date_end) Values
            ('2', '1', '01', '01', '道路改良', '1900/01/01', '9999/12/31'),
            ('2', '1', '02', '02', '河川工', '1900/01/01', '9999/12/31'),
            ('1', '1', '01', '1', '地区補正あり', '1900/01/01', '9999/12/31')")
    End Sub

#Region "C0080 ジョブ"

    ''' <summary>
    ''' The header of K001, the lists from the code and division masters with the construction's
    ''' entries chosen, and each breakdown line booked into its amount box: 諸経費 lines by their
    ''' keihi_kbn, 共通仮設費 lines by the name of the 工種 line above them (運搬費 and the rest into
    ''' その他, 事業損失防止施設費, 一括計上価格).
    ''' </summary>
    <Fact>
    Public Sub C0080OpeningShowsTheConstructionItsListsAndTheBreakdownInTheAmountBoxes()
        AddDetailLine("kj_uchiwake_d_edit", 4, 6, "残土処分", "20000000", 50000)
        AddDetailLine("kj_uchiwake_k_edit", 4, 6, "交通誘導", "42000000", 30000)
        AddDetailLine("kj_uchiwake_k_edit", 5, 1, "事業損失防止施設費", "10000000", 300000)
        AddDetailLine("kj_uchiwake_k_edit", 6, 1, "一括計上価格", "10000000", 200000)

        Dim messages = WithScreens(
            Sub()
                Dim screen = OpenC0080()
                Assert.Equal({"K001", "市道改良工事", "東京都千代田区", "一般土木", "8", "令和06年04月01日"},
                             {screen.KojiNbrTextBoxEx.Text, screen.KojiNameTextBoxEx.Text, screen.KojiGenbaTextBoxEx.Text,
                              screen.KojiKbnTextBoxEx.Text, screen.SyouhiZeiTextBoxEx.Text, screen.TankaTekiyoTextBoxEx.Text})
                Assert.Equal("当初|当初,変更", Choice(screen.TosyoHenkoComboBoxEx))
                Assert.Equal("無し|無し,有り", Choice(screen.ImageUpComboBoxEx))
                Assert.Equal("国土交通省|国土交通省", Choice(screen.HatKikanComboBoxEx))
                Assert.Equal("建退共|建退共", Choice(screen.HosyoHohoComboBoxEx))
                Assert.Equal("対象外|対象外,4週8休", Choice(screen.DayOffTouComboBoxEx))
                Assert.Equal("道路改良|道路改良", Choice(screen.KojiSyuComboBoxEx))     ' the 工種 of type number 01 only
                Assert.Equal("地区補正あり|地区補正あり", Choice(screen.TikuHoseiComboBoxEx))
                ' 直接工事費: the 工種 line's total, and the 処分費 of the 諸経費 line (keihi_kbn 2...).
                Assert.Equal({"1,000,000", "50,000"}, {screen.ZentaiTyokuTextBoxEx.Text, screen.SyobunTyokuTextBoxEx.Text})
                ' 共通仮設費: 運搬費 into その他 with its 現場管理費対象外 line (keihi_kbn 42...).
                Assert.Equal({"1,000,000", "30,000"}, {screen.SonotaTumiTextBoxEx.Text, screen.GenGaiTumiTextBoxEx.Text})
                Assert.Equal({"300,000", "200,000"}, {screen.JigyoSonBouTextBoxEx.Text, screen.IkkatuKeijoTumiTextBoxEx.Text})
                ' 調査基準価格の補正値: the defaults, 一般 55 for 発注 below 10, 一括 92 as a lump sum exists.
                Assert.Equal({"97", "90", "90", "55", "92"},
                             {screen.CpcChokuTextBoxEx.Text, screen.CpcKasetuTextBoxEx.Text, screen.CpcGenbaTextBoxEx.Text,
                              screen.CpcIppanTextBoxEx.Text, screen.CpcLumpSumTextBoxEx.Text})
            End Sub)

        Assert.Empty(messages)
    End Sub

    ''' <summary>
    ''' 標準値印刷 without a 予定価格: E0001 from the amounts shown, the rates of ma_expens_rate (共通仮設費
    ''' 10 %, 現場管理費 20 %, 一般管理費 5 %) and 契約保証費 0.1 %, the price cut to 10,000 yen (発注 01).
    ''' </summary>
    <Fact>
    Public Sub C0080StandardPrintWithoutAPlannedPriceWritesTheEstimate()
        Dim messages = WithScreens(Sub() OpenC0080().HyojyunButton.PerformClick())

        Assert.Empty(messages)
        Using book = OpenReport("工事見積書")
            Dim sheet = book.Worksheet("工事見積書")
            Assert.Equal({"当初", "K001", "国土交通省", "道路改良", "東京地区", "建退共"},
                         {"B4", "B5", "B8", "B9", "B10", "B14"}.Select(Function(a) sheet.Cell(a).GetString()).ToArray())
            Dim amount = EstimateAmounts(book)
            Assert.Equal(1000000D, amount("直接工事費"))
            Assert.Equal(1100000D, amount("共通仮設費"))     ' その他 1,000,000 + 10 % of 直接工事費
            Assert.Equal(2100000D, amount("純工事費"))
            Assert.Equal(420000D, amount("現場管理費"))
            Assert.Equal(2520000D, amount("工事原価"))
            Assert.Equal(2520D, amount("契約保証費"))
            ' 2,520,000 + 126,000 + 2,520 = 2,648,520 cut to 2,640,000; 一般管理費 takes the difference.
            Assert.Equal(2640000D, amount("工事価格"))
            Assert.Equal(117480D, amount("一般管理費"))
            Assert.Equal("調整前126,000", sheet.Cell("G30").GetString())
            Assert.Equal(2851200D, amount("請負工事費"))
        End Using
    End Sub

    ''' <summary>
    ''' 標準値印刷 with a 予定価格 of 2,500,000: E0005 with the highest direct cost whose price is the
    ''' planned price (900,201: 900,202 gives 2,510,000) and a lower one, each line of both columns
    ''' adding up to the same 工事価格.
    ''' </summary>
    <Fact>
    Public Sub C0080StandardPrintWithAPlannedPriceWritesTheLowestAndHighestDirectCost()
        Dim messages = WithScreens(
            Sub()
                Dim screen = OpenC0080()
                screen.YoteiKakakuTextBoxEx.Text = "2500000"
                screen.HyojyunButton.PerformClick()
            End Sub)

        Assert.Empty(messages)
        Using book = OpenReport("工事見積書")
            Dim sheet = book.Worksheet("工事見積書")
            Assert.Equal("2,500,000", sheet.Cell("B10").GetString())
            Dim min = Column(sheet, 16, "F"), max = Column(sheet, 16, "H")
            Assert.Equal({900201D, 1090000D, 1990201D, 398000D, 2388201D, 109411D, 2388D, 2500000D, 200000D, 2700000D},
                         {"直接工事費", "共通仮設費", "純工事費", "現場管理費", "工事原価", "一般管理費", "契約保証費", "工事価格", "消費税", "請負工事費"}.Select(Function(k) max(k)).ToArray())
            Assert.InRange(min("直接工事費"), 890000D, max("直接工事費"))
            Assert.Equal(min("純工事費"), min("直接工事費") + min("共通仮設費"))
            Assert.Equal(min("工事原価"), min("純工事費") + min("現場管理費"))
            Assert.Equal(2500000D, min("工事原価") + min("一般管理費") + min("契約保証費"))
            Assert.Equal(2500000D, min("工事価格"))
        End Using
    End Sub

    ''' <summary>
    ''' 調査基準価格 without a 予定価格: E0002, each part of the price times its 補正値 (97/90/90/55 %) and
    ''' the sum, 2,404,000 = 91.06 % of 2,640,000, inside the 75-92 % band.
    ''' </summary>
    <Fact>
    Public Sub C0080SurveyPriceWithoutAPlannedPriceWritesTheCorrectedParts()
        Dim messages = WithScreens(Sub() OpenC0080().TyousaButton.PerformClick())

        Assert.Empty(messages)
        Using book = OpenReport("工事見積書（調査基準価格）")
            Dim sheet = book.Worksheet("工事見積書")
            Assert.Equal("工 事 見 積 書（調査基準価格）(当 初)", sheet.Cell("B3").GetString())
            Assert.Equal({"直接工事費|1000000|97.00 %|970000", "共通仮設費等|1100000|90.00 %|990000", "現場管理費|420000|90.00 %|378000",
                          "一般管理費等|120000|55.00 %|66000", "工事価格|2640000|91.06 %|2404000", "調査基準価格|2640000|91.0606 %|2404000"},
                         {19, 20, 22, 24, 25, 26}.Select(Function(r) String.Join("|", {If(sheet.Cell(r, 1).IsEmpty(), sheet.Cell(r, 2), sheet.Cell(r, 1)).GetString(),
                                                                                        sheet.Cell(r, 5).GetString(), sheet.Cell(r, 6).GetString(), sheet.Cell(r, 7).GetString()})).ToArray())
        End Using
    End Sub

    ''' <summary>
    ''' 調査基準価格 with a 予定価格 of 2,500,000 and 経済対策 5 %: E0006 with the corrected parts of the
    ''' lowest and highest direct cost, and the 経済対策込 row.
    ''' </summary>
    <Fact>
    Public Sub C0080SurveyPriceWithAPlannedPriceWritesBothColumnsAndTheEconomyRow()
        Dim messages = WithScreens(
            Sub()
                Dim screen = OpenC0080()
                screen.YoteiKakakuTextBoxEx.Text = "2500000"
                screen.CpcEconomyTextBoxEx.Text = "5"
                screen.TyousaButton.PerformClick()
            End Sub)

        Assert.Empty(messages)
        Using book = OpenReport("工事見積書（調査基準価格）")
            Dim sheet = book.Worksheet("工事見積書")
            Dim max = Column(sheet, 16, "J"), min = Column(sheet, 16, "G")
            ' 900,201 * 97 % + 1,090,000 * 90 % + 398,000 * 90 % + (2,500,000 - 2,388,201) * 55 %, each cut to the yen.
            Assert.Equal({873194D, 981000D, 358200D, 61489D, 2273883D},
                         {"直接工事費", "共通仮設費等", "現場管理費", "一般管理費等", "調査基準価格"}.Select(Function(k) max(k)).ToArray())
            Assert.Equal("90.9553 %", sheet.Cell(Row(sheet, 16, "調査基準価格"), "I").GetString())
            Assert.Equal(min("調査基準価格"), min("直接工事費") + min("共通仮設費等") + min("現場管理費") + min("一般管理費等"))
            Assert.Equal("経済対策込1.050", sheet.Cell(Row(sheet, 16, "調査基準価格(県のみ)"), "B").GetString())
        End Using
    End Sub

    ''' <summary>
    ''' A 予定価格 that is no number: 標準値印刷 and 調査基準価格 each say so and write nothing, and the
    ''' screen stays open for the entry to be corrected.
    ''' </summary>
    <Fact>
    Public Sub C0080PrintWithANonNumericPlannedPriceSaysSoAndWritesNothing()
        Dim messages = WithScreens(
            Sub()
                Dim screen = OpenC0080()
                screen.YoteiKakakuTextBoxEx.Text = "abc"
                screen.HyojyunButton.PerformClick()
                screen.TyousaButton.PerformClick()
                Assert.True(screen.Visible)
            End Sub)

        Assert.Equal({": 予定価格は数値で入力して下さい", ": 予定価格は数値で入力して下さい"}, messages)
        Assert.False(Directory.Exists(OutputDirectory))
    End Sub

#End Region

#Region "C0080 規則"

    ''' <summary>
    ''' The reverse calculation's lowest and highest direct cost both give the planned price through the
    ''' standard calculation (the 標準値印刷 of the amount typed in 直接工事費), and one yen less or more
    ''' gives another price (発注 11: the price cut to 1,000 yen). A planned price of 2,499,001 allows
    ''' up to 2,500,000, which the first search can hit before its end: the highest cost is then narrowed
    ''' to the last one giving 2,500,000.
    ''' </summary>
    <Theory>
    <InlineData("2500000")>
    <InlineData("2499001")>
    Public Sub ThePlannedPriceLiesBetweenTheLowestAndHighestDirectCostFound(planned As String)
        Execute("local", "Update kj_kouji_h_edit Set hatyu = '11'")
        Dim prices As New List(Of Decimal)
        Dim messages = WithScreens(
            Sub()
                Dim screen = OpenC0080()
                Dim found = FoundDirectCosts(screen, planned)
                Assert.True(found("F") <= found("H"))
                prices.AddRange(PricesOf(screen, {found("F") - 1, found("F"), found("H"), found("H") + 1}))
            End Sub)

        Assert.Empty(messages)
        Assert.Equal({2499000D, 2500000D, 2500000D, 2501000D}, prices)
    End Sub

    ''' <summary>
    ''' With a 一括計上価格 (200,000) the narrowing of the lowest and of the highest direct cost prices
    ''' each cost with the lump sum as the first search does: both found costs give the planned price,
    ''' and one yen less than the lowest or more than the highest gives another.
    ''' </summary>
    <Fact>
    Public Sub TheLowestAndHighestDirectCostCountTheLumpSumAsTheFirstSearchDoes()
        Execute("local", "Update kj_kouji_h_edit Set hatyu = '11'")
        AddDetailLine("kj_uchiwake_k_edit", 6, 1, "一括計上価格", "10000000", 200000)
        Dim prices As New List(Of Decimal)
        Dim messages = WithScreens(
            Sub()
                Dim screen = OpenC0080()
                Dim found = FoundDirectCosts(screen, "2700000")
                prices.AddRange(PricesOf(screen, {found("F") - 1, found("F"), found("H"), found("H") + 1}))
            End Sub)

        Assert.Empty(messages)
        Assert.Equal({2699000D, 2700000D, 2700000D, 2701000D}, prices)
    End Sub

    ''' <summary>
    ''' 土地改良 (工事区分 3) searches the highest direct cost in steps of 1,000 yen, up to a price of the
    ''' planned price plus 9,000: for 2,500,000 the cost found gives 2,500,000 (発注 01: the price cut to
    ''' 10,000 yen), and 1,000 yen more gives 2,510,000, above the limit.
    ''' </summary>
    <Fact>
    Public Sub TheHighestDirectCostOfLandImprovementStaysWithinThePlannedPricePlus9000()
        For Each table In {"kj_kouji_h_edit", "kj_uchiwake_d_edit", "kj_uchiwake_k_edit", "kj_sekouchiwake_edit", "kj_sekouchiwake_d_edit"}
            Execute("local", "Update " & table & " Set work_kbn = '3'")
        Next
        Execute("local", "Update ma_expens_rate Set work_division = '3'")
        Execute("local", "Update ma_division Set work_division = '3'")
        Dim prices As New List(Of Decimal)
        Dim messages = WithScreens(
            Sub()
                Dim screen = OpenC0080("3")
                Dim max = FoundDirectCosts(screen, "2500000")("H")
                prices.AddRange(PricesOf(screen, {max, max + 1000}))
            End Sub)

        Assert.Empty(messages)
        Assert.Equal({2500000D, 2510000D}, prices)
    End Sub

    ''' <summary>
    ''' 調査基準価格 stays within 75-92 % of the 工事価格 (or of the planned price): with every 補正値 at
    ''' 100 % it is cut to 92 %, at 50 % raised to 75 %.
    ''' </summary>
    <Theory>
    <InlineData("", "100", 2428800)>
    <InlineData("", "50", 1980000)>
    <InlineData("2500000", "100", 2300000)>
    <InlineData("2500000", "50", 1875000)>
    Public Sub TheSurveyPriceIsKeptWithinTheBand(planned As String, rate As String, expected As Integer)
        Dim messages = WithScreens(
            Sub()
                Dim screen = OpenC0080()
                screen.YoteiKakakuTextBoxEx.Text = planned
                For Each box In {screen.CpcChokuTextBoxEx, screen.CpcKasetuTextBoxEx, screen.CpcGenbaTextBoxEx, screen.CpcIppanTextBoxEx}
                    box.Text = rate
                Next
                screen.TyousaButton.PerformClick()
            End Sub)

        Assert.Empty(messages)
        Using book = OpenReport("工事見積書（調査基準価格）")
            Dim sheet = book.Worksheet("工事見積書")
            If planned = "" Then
                Assert.Equal(CDec(expected), CDec(sheet.Cell(Row(sheet, 19, "調査基準価格"), "G").GetString()))
            Else
                Dim line = Row(sheet, 16, "調査基準価格")
                Assert.Equal({CDec(expected), CDec(expected)}, {CDec(sheet.Cell(line, "G").GetString()), CDec(sheet.Cell(line, "J").GetString())})
            End If
        End Using
    End Sub

    ''' <summary>
    ''' 調査基準価格(県のみ) 経済対策込: the survey price raised by the 経済対策 rate, then held within 75-92 %
    ''' of the 工事価格 (or of the planned price) as the 調査基準価格 row above it.
    ''' </summary>
    <Theory>
    <InlineData("", "1", 2428040)>          ' E0002: 2,404,000 * 1.01, 91.97 % of 2,640,000
    <InlineData("2500000", "5", 2300000)>   ' E0006: 2,273,883 * 1.05 = 2,387,577, held at 92 % of 2,500,000
    Public Sub TheEconomyRowRaisesTheSurveyPriceWithinTheBand(planned As String, economy As String, expected As Integer)
        Dim messages = WithScreens(
            Sub()
                Dim screen = OpenC0080()
                screen.YoteiKakakuTextBoxEx.Text = planned
                screen.CpcEconomyTextBoxEx.Text = economy
                screen.TyousaButton.PerformClick()
            End Sub)

        Assert.Empty(messages)
        Using book = OpenReport("工事見積書（調査基準価格）")
            Dim sheet = book.Worksheet("工事見積書")
            Dim line = Row(sheet, 16, "調査基準価格(県のみ)")
            Assert.All(If(planned = "", {"G"}, {"G", "J"}), Sub(letter) Assert.Equal(CDec(expected), CDec(sheet.Cell(line, letter).GetString())))
        End Using
    End Sub

#End Region

#Region "C0280 ジョブ"

    ''' <summary>
    ''' C0280 as C0190 opens it: the title of the work kind and the 印刷区分 list of the KJP01007 entries in
    ''' force today, in code order.
    ''' </summary>
    <Fact>
    Public Sub C0280OpeningListsThePrintKindsOfKJP01007()
        Execute("local", "Insert Into ma_code_data (user_code, user_code_eda, code_id, code_key, apply_date_start, apply_date_end, name1, item1) Values
            ('000000000', '00', 'KJP01007', '9', '1900/01/01', '2000/03/31', '廃止した区分', '')")

        Dim messages = WithScreens(
            Sub()
                Dim screen = OpenC0280()
                Assert.Equal("Evdadex - [ 一般土木 ] 使用資材一覧表", screen.Text)
                Assert.Equal("使用資材一覧表|使用資材一覧表,資材明細書_1,資材明細書_2,資材明細書_3", Choice(screen.PrintKbnComboBoxEx))
            End Sub)

        Assert.Empty(messages)
    End Sub

    ''' <summary>
    ''' 印刷 of kind 1: every level-6 line expanded down to its leaves (TA001 with TB001 nested in it,
    ''' the package P001, the shared set C001; the supplied line as it is), one sheet a block, each code
    ''' merged within its block only, with the block's total.
    ''' </summary>
    <Fact>
    Public Sub C0280PrintKind1ListsTheMaterialsLabourAndMachineryOfEveryLine()
        AddMaterialLines()

        Dim messages = Print(1)

        Assert.Empty(messages)
        Using book = OpenReport("使用資材一覧表")
            Assert.Equal({"機械", "材料", "労務", "支給品"}, book.Worksheets.Select(Function(s) s.Name).ToArray())
            Assert.Equal({"市道改良工事", "東京地区"}, {book.Worksheet("材料").Cell("B7").GetString(), book.Worksheet("材料").Cell("B6").GetString()})
            ' TA001 1.2 h + C001 0.5 h * 2.
            Assert.Equal({"M001 2.2 60000 132000"}, Lines(book.Worksheet("機械")))
            ' Z001: TA001 0.5 m3 + C001 0.2 m3 * 2 (the supplied Z001 stays apart); Z002: P001 1.2 m3 * 50 / 10.
            Assert.Equal({"Z001 0.9 15000 13500", "Z002 6 4000 24000"}, Lines(book.Worksheet("材料")))
            ' R001: TA001 2.5 + TB001 0.1 * 1 / 10; R002: P001 0.05 * 50 / 10.
            Assert.Equal({"R001 2.51 20000 50200", "R002 0.25 25000 6250"}, Lines(book.Worksheet("労務")))
            Assert.Equal({"Z001 2 15000 30000"}, Lines(book.Worksheet("支給品")))
            Assert.Equal({132000D, 37500D, 56450D, 30000D},
                         {"機械費合計", "材料費合計", "労務費合計", "支給品費合計"}.Select(Function(t) Total(book, t)).ToArray())
        End Using
    End Sub

    ''' <summary>
    ''' 印刷 of kinds 2-4: the 資材明細書 with the 直接工事費 headings down to the chosen depth; under each
    ''' heading of that depth the leaves of its lines by block (材料, 支給品, 労務, 機械), each block with its
    ''' subtotal and its codes merged; the first heading the sum of all; then 共通仮設費積上分 and the
    ''' 共通仮設費 headings.
    ''' </summary>
    <Theory>
    <InlineData(2, "直接工事費 255950|材料費 37500|001 生コンクリート 0.9 13500|002 砕石 6 24000|支給品費 30000|001 生コンクリート(支給) 2 30000|労務費 56450|001 普通作業員 2.51 50200|002 特殊作業員 0.25 6250|機械費 132000|001 バックホウ運転 2.2 132000|共通仮設費積上分 1000000|運搬費")>
    <InlineData(3, "直接工事費 255950|道路改良 1000000|材料費 37500|001 生コンクリート 0.9 13500|002 砕石 6 24000|支給品費 30000|001 生コンクリート(支給) 2 30000|労務費 56450|001 普通作業員 2.51 50200|002 特殊作業員 0.25 6250|機械費 132000|001 バックホウ運転 2.2 132000|共通仮設費積上分 1000000|運搬費")>
    <InlineData(4, "直接工事費 255950|道路改良 1000000|土工 600000|材料費 7500|001 生コンクリート 0.5 7500|労務費 50200|001 普通作業員 2.51 50200|機械費 72000|001 バックホウ運転 1.2 72000|舗装工 400000|材料費 30000|001 生コンクリート 0.4 6000|002 砕石 6 24000|支給品費 30000|001 生コンクリート(支給) 2 30000|労務費 6250|001 特殊作業員 0.25 6250|機械費 60000|001 バックホウ運転 1 60000|共通仮設費積上分 1000000|運搬費")>
    Public Sub C0280PrintKinds2To4WriteTheStatementAtTheirDepth(kind As Integer, expected As String)
        AddMaterialLines()

        Dim messages = Print(kind)

        Assert.Empty(messages)
        Using book = OpenReport("資材明細書_" & (kind - 1))
            Assert.Equal(expected.Split("|"c), StatementRows(book.Worksheet("工事内訳書")))
        End Using
    End Sub

    ''' <summary>
    ''' 印刷 of kind 4 (depth 3): each heading lists its own lines, also a code that the heading above
    ''' ended with (M001, the last line under 土工 and the only one under 舗装工).
    ''' </summary>
    <Fact>
    Public Sub C0280PrintKind4ListsUnderEachHeadingItsOwnLines()
        Execute("local", "Update kj_uchiwake_d_edit Set nbr = 4 Where nbr = 3")
        AddDetailLine("kj_uchiwake_d_edit", 3, 3, "土工", "10000000", 1000000)
        AddDetailLine("kj_uchiwake_d_edit", 5, 3, "舗装工", "10000000", 60000)
        AddDetailLine("kj_uchiwake_d_edit", 6, 6, "バックホウ運転", "10000000", 60000, "M001", 1, 60000)

        Dim messages = Print(4)

        Assert.Empty(messages)
        Using book = OpenReport("資材明細書_3")
            Assert.Equal("直接工事費 182200|道路改良 1000000|土工 1000000|労務費 50200|001 普通作業員 2.51 50200|機械費 72000|001 バックホウ運転 1.2 72000|舗装工 60000|機械費 60000|001 バックホウ運転 1 60000|共通仮設費積上分 1000000|運搬費".Split("|"c),
                         StatementRows(book.Worksheet("工事内訳書")))
        End Using
    End Sub

    ''' <summary>
    ''' 印刷 of kind 4: the shared set C001 held in the breakdown TA001 (its 5th line) lists its leaves
    ''' under 土工, the heading of TA001's line, with TA001's own leaves.
    ''' </summary>
    <Fact>
    Public Sub C0280PrintKind4ListsASharedSetInABreakdownUnderTheLineHoldingIt()
        AddMaterialLines()
        Execute("local", "Insert Into kj_sekouchiwake_d_edit (contract_id, work_kbn, type_nbr, kouji_nbr, uchiwake_id, uchiwake_shosai_id, meisai_gyo_nbr, common_code, meisai_common_code, meisyo, kikaku, tekiyo, suryo, tani_code, tani_name, tanka, kingaku, keijyo_ritsu, keihi_kbn, kadou_kbn1, kadou_kbn2, kadou_kbn3, kadou_kbn4, teikyomoto_code, taiwa_kumiawase) Values
            ('C001', '1', '01', 'K001', 1, 5, 5, 'TA001', 'C001', '共通セット', '', '', 1, 'SHIKI', '式', 33000, 33000, 1, '10000000', '0', '0', '0', '0', '', 0)")

        Dim messages = Print(4)

        Assert.Empty(messages)
        Using book = OpenReport("資材明細書_3")
            Dim rows = StatementRows(book.Worksheet("工事内訳書"))
            ' Z001 0.5 + 0.2, M001 1.2 + 0.5 under 土工.
            Assert.Equal("土工 600000|材料費 10500|001 生コンクリート 0.7 10500|労務費 50200|001 普通作業員 2.51 50200|機械費 102000|001 バックホウ運転 1.7 102000|舗装工 400000".Split("|"c),
                         rows.SkipWhile(Function(r) Not r.StartsWith("土工")).Take(8).ToArray())
        End Using
    End Sub

#End Region

#Region "C0280 規則"

    ''' <summary>A level-6 line without 種別番号 stops the print with a message, and nothing is written.</summary>
    <Fact>
    Public Sub C0280PrintStopsAtALineWithoutItsTypeCode()
        AddDetailLine("kj_uchiwake_d_edit", 4, 6, "型枠工", "10000000", 10000)

        Dim messages = Print(1)

        Assert.Equal({"単価算出: 4番の種別コードは設定されていません。"}, messages)
        Assert.False(Directory.Exists(OutputDirectory))
    End Sub

    ''' <summary>
    ''' The expense class of a level-6 line decides its block and sign: 支給品 (65000101) into 支給品 as it
    ''' is, 現場発生品 (44000000) into its code's block taken off, 標準 into its code's block.
    ''' </summary>
    <Theory>
    <InlineData("65000101", "支給品", "Z001 2 15000 30000")>
    <InlineData("44000000", "材料", "Z001 2 15000 -30000")>
    <InlineData("10000000", "材料", "Z001 2 15000 30000")>
    Public Sub C0280TheExpenseClassOfALineDecidesItsBlockAndSign(keihiKbn As String, block As String, expected As String)
        Execute("local", "Delete From kj_uchiwake_d_edit Where nbr = 3")
        Execute("local", "Delete From kj_uchiwake_k_edit Where nbr = 3")
        AddDetailLine("kj_uchiwake_d_edit", 3, 6, "生コンクリート", keihiKbn, 30000, "Z001", 2, 15000)

        Dim messages = Print(1)

        Assert.Empty(messages)
        Using book = OpenReport("使用資材一覧表")
            Assert.Equal({block}, book.Worksheets.Select(Function(s) s.Name).ToArray())
            Assert.Equal({expected}, Lines(book.Worksheet(block)))
        End Using
    End Sub

#End Region

#Region "C0280 の補助"

    ''' <summary>
    ''' 直接工事費 of K001 as 直接工事費 / 道路改良 / 土工 (TA001 100 m3) and 舗装工 (the package P001
    ''' 50 m2, the shared set C001 2 式, and 2 m3 of Z001 supplied); TA001 also holds 0.5 m3 of Z001.
    ''' </summary>
    Private Shared Sub AddMaterialLines()
        Execute("local", "Update kj_uchiwake_d_edit Set nbr = 4 Where nbr = 3")
        AddDetailLine("kj_uchiwake_d_edit", 3, 3, "土工", "10000000", 600000)
        AddDetailLine("kj_uchiwake_d_edit", 5, 3, "舗装工", "10000000", 400000)
        AddDetailLine("kj_uchiwake_d_edit", 6, 6, "路盤工", "10000000", 0, "P001", 50)
        AddDetailLine("kj_uchiwake_d_edit", 7, 6, "共通セット", "10000000", 0, "C001", 2)
        AddDetailLine("kj_uchiwake_d_edit", 8, 6, "生コンクリート(支給)", "65000101", 30000, "Z001", 2, 15000)
        Execute("local", "Insert Into kj_sekouchiwake_edit (contract_id, work_kbn, type_nbr, kouji_nbr, hatyu, uchiwake_id, common_code, common_code_master_kbn, meisyo, suryo, tani_code, tani_name, tiku_code, tan_tek_ymd, roumu, taiwa_kumiawase, tokyo_tanka_flag, hiyo_shubetsu) Values
            ('C001', '1', '01', 'K001', '01', 3, 'P001', 'P', '路盤工', 10, 'M2', 'm2', '01', '2024/04/01', 1, 0, 0, '1'),
            ('C001', '1', '01', 'K001', '01', 4, 'C001', 'C', '共通セット', 1, 'SHIKI', '式', '01', '2024/04/01', 1, 0, 0, '1')")
        Execute("local", "Insert Into kj_sekouchiwake_d_edit (contract_id, work_kbn, type_nbr, kouji_nbr, uchiwake_id, uchiwake_shosai_id, meisai_gyo_nbr, common_code, meisai_common_code, meisyo, kikaku, tekiyo, suryo, tani_code, tani_name, tanka, kingaku, keijyo_ritsu, keihi_kbn, kadou_kbn1, kadou_kbn2, kadou_kbn3, kadou_kbn4, teikyomoto_code, taiwa_kumiawase) Values
            ('C001', '1', '01', 'K001', 1, 4, 4, 'TA001', 'Z001', '生コンクリート', '18-8-40', '', 0.5, 'M3', 'm3', 15000, 7500, 1, '10000000', '0', '0', '0', '0', '', 0),
            ('C001', '1', '01', 'K001', 3, 1, 1, 'P001', 'Z002', '砕石', 'RC-40', '', 1.2, 'M3', 'm3', 4000, 4800, 1, '10000000', '0', '0', '0', '0', '', 0),
            ('C001', '1', '01', 'K001', 3, 2, 2, 'P001', 'R002', '特殊作業員', '', '', 0.05, 'NIN', '人', 25000, 1250, 1, '10000000', '0', '0', '0', '0', '', 0),
            ('C001', '1', '01', 'K001', 4, 1, 1, 'C001', 'M001', 'バックホウ運転', '0.8m3', '', 0.5, 'HR', 'h', 60000, 30000, 1, '10000000', '0', '0', '0', '0', '', 0),
            ('C001', '1', '01', 'K001', 4, 2, 2, 'C001', 'Z001', '生コンクリート', '18-8-40', '', 0.2, 'M3', 'm3', 15000, 3000, 1, '10000000', '0', '0', '0', '0', '', 0)")
    End Sub

    ''' <summary>
    ''' C0190 as the program opens it for "user1 1 01 K001 NONE 2024", 使用資材一覧表 chosen and 実行
    ''' pressed: the C0280 it opens, with the 印刷区分 of KJP01007.
    ''' </summary>
    Private Shared Function OpenC0280() As C0280Form
        Execute("local", "Insert Into ma_code_data (user_code, user_code_eda, code_id, code_key, apply_date_start, apply_date_end, name1, item1) Values
            ('000000000', '00', 'KJP01007', '1', '1900/01/01', '9999/12/31', '使用資材一覧表', ''),
            ('000000000', '00', 'KJP01007', '2', '1900/01/01', '9999/12/31', '資材明細書_1', ''),
            ('000000000', '00', 'KJP01007', '3', '1900/01/01', '9999/12/31', '資材明細書_2', ''),
            ('000000000', '00', 'KJP01007', '4', '1900/01/01', '9999/12/31', '資材明細書_3', '')")
        OpenFromC0190(Function(menu) menu.ShizaiRadioButtonEx)
        Return OpenScreen(Of C0280Form)()
    End Function

    ''' <summary>Opens C0280, chooses 印刷区分 KIND and presses 印刷; returns the messages shown.</summary>
    Private Shared Function Print(kind As Integer) As List(Of String)
        Return WithScreens(
            Sub()
                Dim screen = OpenC0280()
                screen.PrintKbnComboBoxEx.SelectedValue = kind.ToString()
                screen.PrintButton.PerformClick()
            End Sub)
    End Function

    ''' <summary>"code volume unit-price amount" of each detail line of a block sheet (from row 13, with a code in M).</summary>
    Private Shared Function Lines(sheet As IXLWorksheet) As String()
        Return Enumerable.Range(13, sheet.LastRowUsed().RowNumber() - 12).Where(Function(r) sheet.Cell(r, "M").GetString() <> "").
            Select(Function(r) String.Join(" ", sheet.Cell(r, "M").GetString(), CDec(sheet.Cell(r, "D").GetString()).ToString("0.##"),
                                           CDec(sheet.Cell(r, "F").GetString()).ToString("0"), CDec(sheet.Cell(r, "G").GetString()).ToString("0"))).ToArray()
    End Function

    ''' <summary>"item volume amount" of each row of a statement sheet from row 13 (volume and amount where the row has them).</summary>
    Private Shared Function StatementRows(sheet As IXLWorksheet) As String()
        Dim rows As New List(Of String)
        For r As Integer = 13 To sheet.LastRowUsed().RowNumber()
            Dim item = sheet.Cell(r, "A").GetString().Trim(" "c, "　"c)
            If item = "" Then item = sheet.Cell(r, "B").GetString().Trim(" "c, "　"c)
            If item = "" Then Continue For
            Dim parts As New List(Of String) From {item}
            If Not sheet.Cell(r, "D").IsEmpty() Then parts.Add(CDec(sheet.Cell(r, "D").GetString()).ToString("0.##"))
            If Not sheet.Cell(r, "G").IsEmpty() Then parts.Add(sheet.Cell(r, "G").GetString())
            rows.Add(String.Join(" ", parts))
        Next
        Return rows.ToArray()
    End Function

    ''' <summary>The amount under the cell that reads TITLE (a block total), anywhere in the book.</summary>
    Private Shared Function Total(book As XLWorkbook, title As String) As Decimal
        Dim cell = book.Worksheets.SelectMany(Function(s) s.CellsUsed()).First(Function(c) c.GetString() = title)
        Return CDec(cell.CellBelow().GetString())
    End Function

#End Region

#Region "補助"

    ''' <summary>
    ''' C0080 as the program opens it for "user1 1 01 K001 c0080form 2024" (or WORK for the 1): signed
    ''' in, with the data of MyApplication.SetFormInitalizeData, made the main form and shown.
    ''' </summary>
    Private Shared Function OpenC0080(Optional work As String = "1") As C0080Form
        Assert.True(New Authenticator().BatchAuthenticate("user1"))
        Dim entity As New DocumentPrintEntity With {
            .LicenseNumber = CType(Threading.Thread.CurrentPrincipal, UserPrincipal).LicenseNumber,
            .WorkKubun = work, .TypeNbr = "01", .ConstructionNumber = "K001", .ExpensesAppliedYears = 2024}
        Dim screen = CType(TransferForms.InitialzieMainForm(GetType(C0080Form), entity), C0080Form)
        screen.Show()
        Return screen
    End Function

    ''' <summary>
    ''' 標準値印刷 of the planned price PLANNED: the lowest ("F") and highest ("H") 直接工事費 the reverse
    ''' calculation writes on 工事見積書.
    ''' </summary>
    Private Shared Function FoundDirectCosts(screen As C0080Form, planned As String) As Dictionary(Of String, Decimal)
        screen.YoteiKakakuTextBoxEx.Text = planned
        screen.HyojyunButton.PerformClick()
        Using book = OpenReport("工事見積書")
            Return {"F", "H"}.ToDictionary(Function(c) c, Function(c) Column(book.Worksheet("工事見積書"), 16, c)("直接工事費"))
        End Using
    End Function

    ''' <summary>The 工事価格 that 標準値印刷 gives for each direct cost typed in 直接工事費, with no planned price.</summary>
    Private Shared Function PricesOf(screen As C0080Form, directs As IEnumerable(Of Decimal)) As List(Of Decimal)
        Dim prices As New List(Of Decimal)
        screen.YoteiKakakuTextBoxEx.Text = ""
        For Each direct In directs
            screen.ZentaiTyokuTextBoxEx.Text = direct.ToString()
            screen.HyojyunButton.PerformClick()
            Using book = OpenReport("工事見積書")
                prices.Add(EstimateAmounts(book)("工事価格"))
            End Using
        Next
        Return prices
    End Function

    ''' <summary>A line of K001's 直接工事費 (kj_uchiwake_d_edit) or 共通仮設費 (kj_uchiwake_k_edit).</summary>
    Private Shared Sub AddDetailLine(table As String, nbr As Integer, kousyu As Integer, meisyo As String, keihiKbn As String, kingaku As Decimal,
                                     Optional syubetsu As String = "", Optional suryo As Decimal = 1, Optional tanka As Decimal = 0)
        Execute("local", "Insert Into " & table & " (contract_id, work_kbn, type_nbr, kouji_nbr, nbr, kousyu_nbr, syubetsu_nbr, meisyo, kikaku, suryo1, suryo2, tani_code, tani_name, keijyo_ritsu, roumu, keihi_kbn, kadou_kbn1, kadou_kbn2, kadou_kbn3, kadou_kbn4, tiku_code, tan_tek_ymd, tanka, kingaku, tanka2, kingaku2, taiwa_kumiawase, teikyomoto_code) Values
            ('C001', '1', '01', 'K001', @p0, @p1, @p5, @p2, '', @p6, @p6, 'SHIKI', '式', 1, 1, @p3, '0', '0', '0', '0', '01', '2024/04/01', @p7, @p4, @p7, @p4, '0', '')", nbr, kousyu, meisyo, keihiKbn, kingaku, syubetsu, suryo, tanka)
    End Sub

    ''' <summary>"chosen|item,item..." of a list.</summary>
    Private Shared Function Choice(box As ComboBox) As String
        Return box.Text & "|" & String.Join(",", box.Items.Cast(Of Object)().Select(Function(i) box.GetItemText(i)))
    End Function

    ''' <summary>The first row from FIRST whose item (column A, or B where A is empty) is NAME.</summary>
    Private Shared Function Row(sheet As IXLWorksheet, first As Integer, name As String) As Integer
        Return Enumerable.Range(first, 100).First(Function(r) If(sheet.Cell(r, 1).IsEmpty(), sheet.Cell(r, 2), sheet.Cell(r, 1)).GetString().Trim() = name)
    End Function

    ''' <summary>The amounts of one column of the detail rows from FIRST, by item (column A, or B where A is empty).</summary>
    Private Shared Function Column(sheet As IXLWorksheet, first As Integer, letter As String) As Dictionary(Of String, Decimal)
        Dim amounts As New Dictionary(Of String, Decimal)
        For r As Integer = first To sheet.LastRowUsed().RowNumber()
            Dim item = If(sheet.Cell(r, 1).IsEmpty(), sheet.Cell(r, 2), sheet.Cell(r, 1)).GetString().Trim()
            If item <> "" AndAlso Not amounts.ContainsKey(item) AndAlso Not sheet.Cell(r, letter).IsEmpty() Then amounts(item) = CDec(sheet.Cell(r, letter).GetString())
        Next
        Return amounts
    End Function

#End Region

End Class
