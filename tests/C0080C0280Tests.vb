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
        ' 当初/変更 (kouji_kbn), イメージアップ (image_up), 週休2日 (shukyu_flag) and 使用資材の印刷区分.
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
                Assert.Equal({"1,000,001", "30,000"}, {screen.SonotaTumiTextBoxEx.Text, screen.GenGaiTumiTextBoxEx.Text})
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
            Assert.Equal(2640001D, amount("工事価格"))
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
            Assert.Equal({900202D, 1090000D, 1990201D, 398000D, 2388201D, 109411D, 2388D, 2500000D, 200000D, 2700000D},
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
            Assert.Equal({"直接工事費|1000000|97.00 %|970001", "共通仮設費等|1100000|90.00 %|990000", "現場管理費|420000|90.00 %|378000",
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
            Assert.Equal({873195D, 981000D, 358200D, 61489D, 2273883D},
                         {"直接工事費", "共通仮設費等", "現場管理費", "一般管理費等", "調査基準価格"}.Select(Function(k) max(k)).ToArray())
            Assert.Equal("90.9553 %", sheet.Cell(Row(sheet, 16, "調査基準価格"), "I").GetString())
            Assert.Equal(min("調査基準価格"), min("直接工事費") + min("共通仮設費等") + min("現場管理費") + min("一般管理費等"))
            Assert.Equal("経済対策込1.050", sheet.Cell(Row(sheet, 16, "調査基準価格(県のみ)"), "B").GetString())
        End Using
    End Sub

#End Region

#Region "C0080 規則"

    ''' <summary>
    ''' The reverse calculation's lowest and highest direct cost both give the planned price through the
    ''' standard calculation (the 標準値印刷 of the amount typed in 直接工事費), and one yen less or more
    ''' gives another price (発注 11: the price cut to 1,000 yen).
    ''' </summary>
    <Fact>
    Public Sub ThePlannedPriceLiesBetweenTheLowestAndHighestDirectCostFound()
        Execute("local", "Update kj_kouji_h_edit Set hatyu = '11'")
        Dim prices As New List(Of Decimal)
        Dim messages = WithScreens(
            Sub()
                Dim screen = OpenC0080()
                screen.YoteiKakakuTextBoxEx.Text = "2500000"
                screen.HyojyunButton.PerformClick()
                Dim min, max As Decimal
                Using book = OpenReport("工事見積書")
                    min = Column(book.Worksheet("工事見積書"), 16, "F")("直接工事費")
                    max = Column(book.Worksheet("工事見積書"), 16, "H")("直接工事費")
                End Using
                Assert.True(min <= max)

                screen.YoteiKakakuTextBoxEx.Text = ""
                For Each direct In {min - 1, min, max, max + 1}
                    screen.ZentaiTyokuTextBoxEx.Text = direct.ToString()
                    screen.HyojyunButton.PerformClick()
                    Using book = OpenReport("工事見積書")
                        prices.Add(EstimateAmounts(book)("工事価格"))
                    End Using
                Next
            End Sub)

        Assert.Empty(messages)
        Assert.Equal({2498000D, 2500000D, 2500000D, 2501000D}, prices)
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
                Assert.Equal(CDec(expected + 1), CDec(sheet.Cell(Row(sheet, 19, "調査基準価格"), "G").GetString()))
            Else
                Dim line = Row(sheet, 16, "調査基準価格")
                Assert.Equal({CDec(expected + 1), CDec(expected)}, {CDec(sheet.Cell(line, "G").GetString()), CDec(sheet.Cell(line, "J").GetString())})
            End If
        End Using
    End Sub

#End Region

#Region "C0080 の補助"

    ''' <summary>
    ''' C0080 as the program opens it for "user1 1 01 K001 c0080form 2024": signed in, with the data of
    ''' MyApplication.SetFormInitalizeData, made the main form and shown.
    ''' </summary>
    Private Shared Function OpenC0080() As C0080Form
        Assert.True(New Authenticator().BatchAuthenticate("user1"))
        Dim entity As New DocumentPrintEntity With {
            .LicenseNumber = CType(Threading.Thread.CurrentPrincipal, UserPrincipal).LicenseNumber,
            .WorkKubun = "1", .TypeNbr = "01", .ConstructionNumber = "K001", .ExpensesAppliedYears = 2024}
        Dim screen = CType(TransferForms.InitialzieMainForm(GetType(C0080Form), entity), C0080Form)
        screen.Show()
        Return screen
    End Function

    ''' <summary>A line of K001's 直接工事費 (kj_uchiwake_d_edit) or 共通仮設費 (kj_uchiwake_k_edit).</summary>
    Private Shared Sub AddDetailLine(table As String, nbr As Integer, kousyu As Integer, meisyo As String, keihiKbn As String, kingaku As Decimal)
        Execute("local", "Insert Into " & table & " (contract_id, work_kbn, type_nbr, kouji_nbr, nbr, kousyu_nbr, syubetsu_nbr, meisyo, kikaku, suryo1, suryo2, tani_code, tani_name, keijyo_ritsu, roumu, keihi_kbn, kadou_kbn1, kadou_kbn2, kadou_kbn3, kadou_kbn4, tiku_code, tan_tek_ymd, tanka, kingaku, tanka2, kingaku2, taiwa_kumiawase, teikyomoto_code) Values
            ('C001', '1', '01', 'K001', @p0, @p1, '', @p2, '', 1, 1, 'SHIKI', '式', 1, 1, @p3, '0', '0', '0', '0', '01', '2024/04/01', 0, @p4, 0, @p4, '0', '')", nbr, kousyu, meisyo, keihiKbn, kingaku)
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
