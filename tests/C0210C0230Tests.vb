Imports System.IO
Imports System.Reflection
Imports ClosedXML.Excel
Imports Xunit
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Forms
Imports Evdadex.Systems.Updater.Security
Imports Tortalix.Standard.Utilities

''' <summary>
''' C0210 (内訳明細入力) and C0230 (調査基準価格) as C0190 opens them for construction K001: the saved
''' estimates, the grid and its menu, 保存/削除, 宛名, and the two prints read back from the .xlsx; then
''' the rules they rest on (the grid's levels and group totals, the 75-92 % band).
''' </summary>
Public Class C0210C0230Tests

    Public Sub New()
        MakeConstruction()
        ' C0210 reads tan_tek_ymd2 as YYYY/MM (it appends /01).
        Execute("local", "Update kj_kouji_h_edit Set tan_tek_ymd2 = '2024/04'")
        Execute("local", "Update ma_user Set prefectures_name = '東京都', address1 = '港区', address2 = '芝1-1', representative = '山田太郎'")
        ' 統書 (kouji_kbn 1), 週休 (shukyu_flag 0), 宛名 (seeds pr_atena), 代表者肩書, 敬称.
        Execute("local", "Insert Into ma_code_data (user_code, user_code_eda, code_id, code_key, apply_date_start, apply_date_end, name1, item1) Values
            ('000000000', '00', 'ZZA01008', '1', '1900/01/01', '9999/12/31', '当初', ''),
            ('000000000', '00', 'KJA01007', '0', '1900/01/01', '9999/12/31', '対象外', ''),
            ('000000000', '00', 'KJP01002', '1', '1900/01/01', '9999/12/31', '東京都知事', ''),
            ('000000000', '00', 'KJP01002', '2', '1900/01/01', '9999/12/31', '千代田区長', ''),
            ('000000000', '00', 'KJP01005', '1', '1900/01/01', '9999/12/31', '代表取締役', ''),
            ('000000000', '00', 'KJP01006', '1', '1900/01/01', '9999/12/31', '殿', '')")
        ' The work-type master of 工種 (C0210's list on the right, C0230's 工種).
        Execute("local", "Insert Into ma_division (identity_id, work_division, type_number, division_number, division_name, apply_date_start, apply_date_end) Values
            ('2', '1', '01', '01', '道路改良', '1900/01/01', '9999/12/31'),
            ('2', '1', '01', '02', '舗装工', '1900/01/01', '9999/12/31')")
    End Sub

    ''' <summary>
    ''' The lines of 直接工事費 for C0210: two groups at level 1 over their lines at level 2
    ''' (直接工事費 = 道路改良 1,000,000 + 舗装 500,000; 仮設工 = 仮囲い 200,000), and 路盤工 at level 3.
    ''' </summary>
    Private Shared Sub AddLines()
        Execute("local", "Update kj_uchiwake_d_edit Set kingaku = 1500000, kingaku2 = 1500000 Where nbr = 1")
        Execute("local", "Insert Into kj_uchiwake_d_edit (contract_id, work_kbn, type_nbr, kouji_nbr, nbr, kousyu_nbr, syubetsu_nbr, meisyo, kikaku, suryo1, suryo2, tani_code, tani_name, keijyo_ritsu, roumu, keihi_kbn, kadou_kbn1, kadou_kbn2, kadou_kbn3, kadou_kbn4, tiku_code, tan_tek_ymd, tanka, kingaku, tanka2, kingaku2, taiwa_kumiawase, teikyomoto_code) Values
            ('C001', '1', '01', 'K001', 4, 3, '', '路盤工', '', 1, 1, 'SHIKI', '式', 1, 1, '10000000', '0', '0', '0', '0', '01', '2024/04/01', 0, 400000, 0, 400000, '0', ''),
            ('C001', '1', '01', 'K001', 5, 2, '', '舗装', '', 1, 1, 'SHIKI', '式', 1, 1, '10000000', '0', '0', '0', '0', '01', '2024/04/01', 0, 500000, 0, 500000, '0', ''),
            ('C001', '1', '01', 'K001', 6, 1, '', '仮設工', '', 1, 1, 'SHIKI', '式', 1, 1, '10000000', '0', '0', '0', '0', '01', '2024/04/01', 0, 200000, 0, 200000, '0', ''),
            ('C001', '1', '01', 'K001', 7, 2, '', '仮囲い', '', 1, 1, 'SHIKI', '式', 1, 1, '10000000', '0', '0', '0', '0', '01', '2024/04/01', 0, 200000, 0, 200000, '0', '')")
    End Sub

#Region "C0210 ジョブ"

    <Fact>
    Public Sub SavedEstimatesAreListedAndADoubleClickLoadsOne()
        Execute("local", "Insert Into pr_kouji_h (KoujiNbr, KoujiName, KoujiBasyo, Hatyu, KousyuNbr, TypeNbr, MotoKoujiNbr, Tax, TanTekYmd) Values ('00001', '保存した工事', '港区芝', '01', '01', '01', 'K001', 8, '令和06年04月01日')")
        Execute("local", "Insert Into pr_uchiwakeT (KoujiNbr, Nbr, ""Level"", Koshu, Kingaku) Values ('00001', 1, 1, ' 直接工事費', 300000), ('00001', 2, 2, '  舗装', 300000)")

        WithScreens(pressOk:=True, screens:=Sub()
                   Dim screen = OpenC0210()
                   Dim list = screen.KojiDataGridViewEx
                   Assert.Equal({"00001:保存した工事"}, list.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) r.Cells(0).Value & ":" & r.Cells(1).Value).ToArray())

                   DoubleClick(list, 1, 0)

                   Assert.Equal({"00001", "保存した工事", "港区芝"}, {screen.KojiNbrTextBoxEx.Text, screen.KojiNameTextBoxEx.Text, screen.KojiGenbaTextBoxEx.Text})
                   Assert.Equal({"1:直接工事費:300,000", "2:舗装:300,000"}, Lines(screen))
               End Sub)
    End Sub

    ''' <summary>
    ''' Each of the context menu's steps on the grid (2工種: level 1 rows total the level-2 rows below
    ''' them, 直接工事費 the sum of the groups). STEPS: "Step@row ...", each a click on the row's name
    ''' and the menu item, answered OK.
    ''' </summary>
    <Theory>
    <InlineData("Insert@1", "1:直接工事費:1,500,000|2::0|2:道路改良:1,000,000|2:舗装:500,000|1:仮設工:200,000|2:仮囲い:200,000", "1,700,000")>
    <InlineData("Delete@2", "1:直接工事費:1,000,000|2:道路改良:1,000,000|1:仮設工:200,000|2:仮囲い:200,000", "1,200,000")>
    <InlineData("Delete@2 Undo@0", "1:直接工事費:1,500,000|2:道路改良:1,000,000|2:舗装:500,000|1:仮設工:200,000|2:仮囲い:200,000", "1,700,000")>
    <InlineData("Insert@4 Undo@0", "1:直接工事費:1,500,000|2:道路改良:1,000,000|2:舗装:500,000|1:仮設工:200,000|2:仮囲い:200,000", "1,700,000")>
    <InlineData("Copy@2 Paste@4", "1:直接工事費:1,500,000|2:道路改良:1,000,000|2:舗装:500,000|1:仮設工:700,000|2:舗装:500,000|2:仮囲い:200,000", "2,200,000")>
    <InlineData("CopyPrevious@2", "1:直接工事費:2,500,000|2:道路改良:1,000,000|2:道路改良:1,000,000|2:舗装:500,000|1:仮設工:200,000|2:仮囲い:200,000", "2,700,000")>
    <InlineData("LevelUp@2", "1:直接工事費:1,000,000|2:道路改良:1,000,000|1:舗装:0|1:仮設工:200,000|2:仮囲い:200,000", "1,200,000")>
    <InlineData("LevelDown@3", "1:直接工事費:1,900,000|2:道路改良:1,000,000|2:舗装:500,000|2:仮設工:200,000|2:仮囲い:200,000", "1,900,000")>
    <InlineData("DeleteWorkType@0", "1:仮設工:200,000|2:仮囲い:200,000", "200,000")>
    <InlineData("DeleteWorkType@0 Undo@0", "1:直接工事費:1,500,000|2:道路改良:1,000,000|2:舗装:500,000|1:仮設工:200,000|2:仮囲い:200,000", "1,700,000")>
    <InlineData("DeleteWorkType@3 DeleteWorkType@0", "", "0")>
    <InlineData("LevelUp@2 LevelUp@4 Undo@0", "1:直接工事費:1,000,000|2:道路改良:1,000,000|1:舗装:0|1:仮設工:200,000|2:仮囲い:200,000", "1,200,000")>
    <InlineData("Delete@2 Delete@1 Undo@0", "1:直接工事費:1,000,000|2:道路改良:1,000,000|1:仮設工:200,000|2:仮囲い:200,000", "1,200,000")>
    <InlineData("Insert@1 Insert@4 Undo@0", "1:直接工事費:1,500,000|2::0|2:道路改良:1,000,000|2:舗装:500,000|1:仮設工:200,000|2:仮囲い:200,000", "1,700,000")>
    <InlineData("Copy@1 Copy@2 Paste@4", "1:直接工事費:1,500,000|2:道路改良:1,000,000|2:舗装:500,000|1:仮設工:700,000|2:舗装:500,000|2:仮囲い:200,000", "2,200,000")>
    Public Sub MenuStepsChangeTheLinesAndTheGroupTotals(steps As String, expected As String, total As String)
        AddLines()

        Dim messages = WithScreens(pressOk:=True, screens:=Sub()
                                  Dim screen = OpenC0210()
                                  For Each [step] As String In steps.Split(" "c)
                                      Dim parts = [step].Split("@"c)
                                      Choose(screen, CInt(parts(1)), MenuItem(screen, parts(0)))
                                  Next
                                  Assert.Equal(expected.Split({"|"c}, StringSplitOptions.RemoveEmptyEntries), Lines(screen))
                                  Assert.Equal(total, screen.TyokuAllTextBoxEx.Text)
                              End Sub)

        Assert.DoesNotContain(messages, Function(m) m.Contains("エラー"))
    End Sub

    ''' <summary>
    ''' The level rule of the menu (2工種): a group (level 1) may go down a level or be deleted with its
    ''' lines; a line (level 2) may only go up. The amount can be typed only on a line, not on a group.
    ''' 前行貼付 needs a row above, so the first row has none.
    ''' </summary>
    <Theory>
    <InlineData(0, False, True, True, True, False)>
    <InlineData(1, True, False, False, False, True)>
    Public Sub TheMenuAndTheAmountCellFollowTheLevelOfTheRow(row As Integer, levelUp As Boolean, levelDown As Boolean, deleteWorkType As Boolean, amountReadOnly As Boolean, copyPrevious As Boolean)
        WithScreens(pressOk:=True, screens:=Sub()
                   Dim screen = OpenC0210()
                   Click(screen.UtiwakeDataGridViewEx, 3, row)
                   Click(screen.UtiwakeDataGridViewEx, 3, row)
                   Assert.Equal({levelUp, levelDown, deleteWorkType, amountReadOnly, copyPrevious},
                                {screen.LevelUpToolStripMenuItem.Enabled, screen.LevelDownToolStripMenuItem.Enabled, screen.DeleteToolStripMenuItem1.Enabled, screen.UtiwakeDataGridViewEx.Item(3, row).ReadOnly, screen.PastLineToolStripMenuItem.Enabled})
               End Sub)
    End Sub

    <Fact>
    Public Sub AnEditedAmountAndAMasterWorkTypeChangeTheLineAndTheTotals()
        AddLines()

        WithScreens(pressOk:=True, screens:=Sub()
                   Dim screen = OpenC0210()
                   Dim grid = screen.UtiwakeDataGridViewEx
                   Click(grid, 3, 2)
                   grid.Item(3, 2).Value = "800,000"
                   Click(grid, 2, 2)
                   ' The work-type master's 舗装工 replaces the name of the selected line, indented for its level.
                   DoubleClick(screen.KosyuDataGridViewEx, 1, 1)

                   Assert.Equal({"1:直接工事費:1,800,000", "2:道路改良:1,000,000", "2:舗装工:800,000", "1:仮設工:200,000", "2:仮囲い:200,000"}, Lines(screen))
                   Assert.Equal("   舗装工", grid.Item(2, 2).Value)
                   Assert.Equal("2,000,000", screen.TyokuAllTextBoxEx.Text)
               End Sub)
    End Sub

    ''' <summary>工種数 chooses the levels the grid shows: 2工種 levels 1-2, 3工種 levels 1-3, 1工種 level 1.</summary>
    <Theory>
    <InlineData(0, "直接工事費,道路改良,舗装,仮設工,仮囲い")>
    <InlineData(1, "直接工事費,道路改良,路盤工,舗装,仮設工,仮囲い")>
    <InlineData(2, "直接工事費,仮設工")>
    Public Sub WorkTypeCountChoosesTheLevelsShown(index As Integer, expected As String)
        AddLines()

        WithScreens(pressOk:=True, screens:=Sub()
                   Dim screen = OpenC0210()
                   screen.KosyuSuComboBoxEx.SelectedIndex = index
                   Assert.Equal(expected.Split(","c), Lines(screen).Select(Function(l) l.Split(":"c)(1)).ToArray())
               End Sub)
    End Sub

    ''' <summary>1工種: after an edit 全体直工費 is the sum of the level-1 lines (as the print takes it), and 工事保存 stores it.</summary>
    <Fact>
    Public Sub OneWorkTypeKeepsTheDirectCostAfterAnEditAndSavesIt()
        WithScreens(pressOk:=True, screens:=Sub()
                   Dim screen = OpenC0210()
                   screen.KosyuSuComboBoxEx.SelectedIndex = 2
                   Click(screen.UtiwakeDataGridViewEx, 3, 0)
                   screen.UtiwakeDataGridViewEx.Item(3, 0).Value = "3,100,000"
                   Assert.Equal("3,100,000", screen.TyokuAllTextBoxEx.Text)
                   screen.SaveButton.PerformClick()
               End Sub)

        Assert.Equal(3100000L, CLng(Query("local", "Select Chokkohi From pr_kouji_h").Rows(0)(0)))
    End Sub

    ''' <summary>A 現場管理費 line (keihi_kbn 42...) under 共通仮設費's 運搬費 shows in 共通仮設費積上分's 現場管理費対象外 on opening.</summary>
    <Fact>
    Public Sub OpeningShowsTheSiteManagementLineOfTheOtherCommonCosts()
        Execute("local", "Insert Into kj_uchiwake_k_edit (contract_id, work_kbn, type_nbr, kouji_nbr, nbr, kousyu_nbr, syubetsu_nbr, meisyo, kikaku, suryo1, suryo2, tani_code, tani_name, keijyo_ritsu, roumu, keihi_kbn, kadou_kbn1, kadou_kbn2, kadou_kbn3, kadou_kbn4, tiku_code, tan_tek_ymd, tanka, kingaku, tanka2, kingaku2, taiwa_kumiawase, teikyomoto_code) Values
            ('C001', '1', '01', 'K001', 4, 6, '', '交通誘導', '', 1, 1, 'SHIKI', '式', 1, 1, '42000000', '0', '0', '0', '0', '01', '2024/04/01', 0, 30000, 0, 30000, '0', '')")

        WithScreens(Sub() Assert.Equal("30,000", OpenC0210().OtherGenGaiTextBoxEx.Text))
    End Sub

    ''' <summary>工種の端数調整 reloads the construction: the lines come back as stored, edits dropped.</summary>
    <Fact>
    Public Sub FractionAdjustmentReloadsTheStoredLines()
        WithScreens(pressOk:=True, screens:=Sub()
                   Dim screen = OpenC0210()
                   Click(screen.UtiwakeDataGridViewEx, 3, 1)
                   screen.UtiwakeDataGridViewEx.Item(3, 1).Value = "10"
                   Assert.Equal("10", screen.TyokuAllTextBoxEx.Text)

                   screen.HasuCheckBoxEx1.Checked = Not screen.HasuCheckBoxEx1.Checked

                   Assert.Equal({"1:直接工事費:1,000,000", "2:道路改良:1,000,000"}, Lines(screen))
               End Sub)
    End Sub

    ''' <summary>
    ''' 工事保存 writes the header and the lines the grid shows (a deleted line left out, the group
    ''' total recalculated) under the last number + 1; 工事削除 of a loaded estimate removes both.
    ''' </summary>
    <Fact>
    Public Sub SaveStoresTheEstimateUnderTheNextNumberAndDeleteRemovesIt()
        AddLines()
        Execute("local", "Insert Into pr_kouji_h (KoujiNbr, KoujiName, TypeNbr, MotoKoujiNbr) Values ('00005', '前の工事', '01', 'K001')")

        Dim messages = WithScreens(pressOk:=True, screens:=Sub()
                                  Dim screen = OpenC0210()
                                  Choose(screen, 2, screen.DeleteRowToolStripMenuItem)
                                  screen.KojiNameTextBoxEx.Text = "保存工事"
                                  screen.SaveButton.PerformClick()
                                  screen.KojiNameTextBoxEx.Text = "二つ目"
                                  screen.SaveButton.PerformClick()
                                  Dim list = screen.KojiDataGridViewEx
                                  Assert.Equal({"00005", "00006", "00007"}, Numbers(list))
                                  Assert.Equal({"保存工事", "二つ目"}, Query("local", "Select KoujiName From pr_kouji_h Where KoujiNbr In ('00006', '00007') Order By KoujiNbr").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))).ToArray())
                                  Assert.Equal({"1: 直接工事費:1000000", "2:  道路改良:1000000", "1: 仮設工:200000", "2:  仮囲い:200000"},
                                               Query("local", "Select ""Level"", Koshu, Kingaku From pr_uchiwakeT Where KoujiNbr = '00006' Order By Nbr").Rows.Cast(Of DataRow)().Select(Function(r) r(0) & ":" & r(1) & ":" & r(2)).ToArray())

                                  DoubleClick(list, 0, 1)
                                  screen.DelButton.PerformClick()

                                  Assert.Equal({"00005", "00007"}, Numbers(list))
                              End Sub)

        Assert.Equal(2, messages.Where(Function(m) m.EndsWith("工事を保存します。")).Count())
        Assert.Single(messages, Function(m) m.EndsWith("工事を削除します。"))
        Assert.Equal(0L, Query("local", "Select Count(*) From pr_kouji_h Where KoujiNbr = '00006'").Rows(0)(0))
        Assert.Equal(0L, Query("local", "Select Count(*) From pr_uchiwakeT Where KoujiNbr = '00006'").Rows(0)(0))
    End Sub

    ''' <summary>
    ''' 印刷 writes KU_HEADER (addressee, contractor from ma_user, construction, date) and KU_DETAILS
    ''' (one full-width digit a column, the share of 直接工事費) through D0001, and keeps a typed-in
    ''' addressee in pr_atena.
    ''' </summary>
    <Fact>
    Public Sub PrintWritesTheBreakdownAndKeepsATypedAddressee()
        AddLines()

        Dim messages = WithScreens(pressOk:=True, screens:=Sub()
                                  Dim screen = OpenC0210()
                                  ' Typed in, as a person does: no item of the list chosen.
                                  screen.Atena0ComboBoxEx.SelectedIndex = -1
                                  screen.Atena0ComboBoxEx.Text = "港区長"
                                  screen.DateTimePickerEx1.Value = New Date(2024, 5, 1)
                                  screen.PrintButton.PerformClick()
                              End Sub)

        Assert.Empty(messages)
        Using book = OpenReport("K001_工事費内訳書")
            Dim sheet = book.Worksheet("工事内訳書")
            Assert.Equal({"港区長", "東京都港区芝1-1", "東京建設株式会社", "代表取締役", "山田太郎", "市道改良工事", "東京都千代田区"},
                         {"B3", "B5", "B6", "B15", "B7", "B9", "B14"}.Select(Function(c) sheet.Cell(c).GetString()).ToArray())
            Assert.Equal("令和06年05月01日", sheet.Cell("B12").GetString())
            Assert.Equal({"直接工事費:1500000:８８．２４", "道路改良:1000000:５８．８２", "舗装:500000:２９．４１", "仮設工:200000:１１．７６", "仮囲い:200000:１１．７６", "直接工事費:1700000:１００．００"},
                         Enumerable.Range(20, 6).Select(Function(r) Trim(sheet.Cell(r, 1).GetString()) & ":" & Amount(sheet, r) & ":" & sheet.Cell(r, 14).GetString()).ToArray())
        End Using
        Assert.Equal({"00001:東京都知事", "00002:千代田区長", "00003:港区長"},
                     Query("local", "Select AtenaNbr, AtenaName From pr_atena Where AtenaKbn = '0' Order By AtenaNbr").Rows.Cast(Of DataRow)().Select(Function(r) r(0) & ":" & r(1)).ToArray())
    End Sub

    ''' <summary>
    ''' 単価比率 scales each line and 工種の単位 cuts it (1 = 1円, 2 = 1,000円 …) before the groups and
    ''' 直接工事費 are summed: 0.9555 of 1,000,000 / 500,000 / 200,000.
    ''' </summary>
    <Theory>
    <InlineData(1, 955500, 477700, 1624300)>
    <InlineData(2, 955000, 477000, 1623000)>
    Public Sub PrintScalesEachLineByTheRatioAndCutsItAtTheChosenUnit(unit As Integer, line1 As Integer, line2 As Integer, direct As Integer)
        AddLines()

        WithScreens(pressOk:=True, screens:=Sub()
                   Dim screen = OpenC0210()
                   screen.HirituTextBoxEx.Text = "0.9555"
                   screen.KosyuLevelComboBoxEx.SelectedIndex = unit
                   screen.PrintButton.PerformClick()
               End Sub)

        Using book = OpenReport("K001_工事費内訳書")
            Dim sheet = book.Worksheet("工事内訳書")
            Assert.Equal({line1, line2, direct}, {21, 22, 25}.Select(Function(r) CInt(Amount(sheet, r))).ToArray())
        End Using
    End Sub

    ''' <summary>3工種: each line is scaled by 単価比率 once, and its groups (levels 2 and 1) sum the scaled lines.</summary>
    <Fact>
    Public Sub PrintOfThreeWorkTypesScalesEachLineOnce()
        AddLines()

        WithScreens(pressOk:=True, screens:=Sub()
                   Dim screen = OpenC0210()
                   screen.KosyuSuComboBoxEx.SelectedIndex = 1
                   screen.HirituTextBoxEx.Text = "0.9555"
                   screen.KosyuLevelComboBoxEx.SelectedIndex = 2
                   screen.PrintButton.PerformClick()
               End Sub)

        Using book = OpenReport("K001_工事費内訳書")
            Dim sheet = book.Worksheet("工事内訳書")
            Assert.Equal({"直接工事費:382000:１００．００", "道路改良:382000:１００．００", "路盤工:382000:１００．００"},
                         Enumerable.Range(20, 3).Select(Function(r) Trim(sheet.Cell(r, 1).GetString()) & ":" & Amount(sheet, r) & ":" & sheet.Cell(r, 14).GetString()).ToArray())
        End Using
    End Sub

    ''' <summary>宛名削除 removes the chosen addressee (seeded from KJP01002) from pr_atena and the list.</summary>
    <Fact>
    Public Sub DeleteAddresseeRemovesItFromTheTableAndTheList()
        WithScreens(pressOk:=True, screens:=Sub()
                   Dim screen = OpenC0210()
                   Assert.Equal(3, screen.Atena0ComboBoxEx.Items.Count)     ' blank, 東京都知事, 千代田区長
                   screen.Atena0ComboBoxEx.SelectedValue = "00001"

                   screen.DelAtena0.PerformClick()

                   Assert.Equal({"", "千代田区長"}, Enumerable.Range(0, screen.Atena0ComboBoxEx.Items.Count).Select(Function(i) screen.Atena0ComboBoxEx.GetItemText(screen.Atena0ComboBoxEx.Items(i))).ToArray())
               End Sub)

        Assert.Equal({"00002"}, Query("local", "Select AtenaNbr From pr_atena Where AtenaKbn = '0'").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))).ToArray())
    End Sub

    ''' <summary>The print date shows the Japanese era of the chosen date.</summary>
    <Theory>
    <InlineData(2019, 4, 30, "平成 31年MM月dd日 ")>
    <InlineData(2024, 5, 1, "令和 06年MM月dd日 ")>
    Public Sub PrintDateShowsTheEraOfTheDate(year As Integer, month As Integer, day As Integer, expected As String)
        WithScreens(pressOk:=True, screens:=Sub()
                   Dim screen = OpenC0210()
                   screen.DateTimePickerEx1.Value = New Date(year, month, day)
                   Assert.Equal(expected, screen.DateTimePickerEx1.CustomFormat)
               End Sub)
    End Sub

    ''' <summary>
    ''' 印刷 refused as the code says: an empty required field (input error list), a line of
    ''' 直接工事費 without 種別番号, and no 直接工事費 at all; no exception, no report.
    ''' </summary>
    <Theory>
    <InlineData("", "", "工事名を入力してください。")>
    <InlineData("市道改良工事", "Update kj_uchiwake_d_edit Set syubetsu_nbr = '' Where nbr = 3", "直接工事費の3行目の種別番号が未設定か未完了の単価表があります。")>
    <InlineData("市道改良工事", "Update kj_uchiwake_d_edit Set kingaku = 0, kingaku2 = 0", "直接工事費が設定されていません。")>
    Public Sub PrintIsRefusedWithTheCodesMessage(name As String, change As String, expected As String)
        If change <> "" Then Execute("local", change)
        Dim listed As String() = {}

        Dim messages = WithScreens(pressOk:=True, screens:=Sub()
                                  Dim screen = OpenC0210()
                                  screen.KojiNameTextBoxEx.Text = name
                                  screen.PrintButton.PerformClick()
                                  listed = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Text = "入力エラー").SelectMany(Function(f) f.Controls.OfType(Of ListBox)().Single().Items.Cast(Of String)()).ToArray()
                              End Sub)

        Assert.Contains(listed.Concat(messages), Function(m) m.Contains(expected))
        Assert.DoesNotContain(messages, Function(m) m.Contains("エラーが発生しました"))
        ' The report folder may be made before the refusal; no report is written in it.
        Assert.False(Directory.Exists(OutputDirectory) AndAlso Directory.GetFiles(OutputDirectory).Any())
    End Sub

#End Region

#Region "C0230"

    ''' <summary>
    ''' 印刷 of C0230: each row 直接工事費 … 工事価格 with its amount and its base (the amount times the
    ''' 補正値 97/90/90/68 % for 発注 01), and 調査基準価格 = the base of 工事価格 against 予定価格.
    ''' </summary>
    <Fact>
    Public Sub C0230PrintWritesTheEstimateRowsAndTheSurveyPrice()
        Dim messages = WithScreens(Sub() PrintC0230("3000000"))

        Assert.Empty(messages)
        Using book = OpenReport("工事見積書（調査基準価格）")
            Dim sheet = book.Worksheet("工事見積書")
            Assert.Equal("K001", sheet.Cell("B4").GetString())
            Assert.Equal({"直接工事費:1000000:970000", "共通仮設費等:1100000:990000", "純工事費:2100000:1960000", "現場管理費:420000:378000",
                          "工事原価:2520000:2338000", "一般管理費等:120000:81600", "工事価格:2640000:2419600", "調査基準価格:3000000:2419600"},
                         Enumerable.Range(19, 8).Select(Function(r) sheet.Cell(r, 1).GetString() & sheet.Cell(r, 2).GetString().Replace("75 %　～　92 %", "") & ":" & sheet.Cell(r, 5).GetString() & ":" & sheet.Cell(r, 7).GetString()).ToArray())
        End Using
    End Sub

    ''' <summary>A second 運搬費 line of 共通仮設費 (100,000) adds its own amount to 共通仮設費等, not the 運搬費 total again.</summary>
    <Fact>
    Public Sub C0230PrintAddsEachCommonCostLineOnce()
        Execute("local", "Insert Into kj_uchiwake_k_edit (contract_id, work_kbn, type_nbr, kouji_nbr, nbr, kousyu_nbr, syubetsu_nbr, meisyo, kikaku, suryo1, suryo2, tani_code, tani_name, keijyo_ritsu, roumu, keihi_kbn, kadou_kbn1, kadou_kbn2, kadou_kbn3, kadou_kbn4, tiku_code, tan_tek_ymd, tanka, kingaku, tanka2, kingaku2, taiwa_kumiawase, teikyomoto_code) Values
            ('C001', '1', '01', 'K001', 4, 1, '', '運搬費', '', 1, 1, 'SHIKI', '式', 1, 1, '10000000', '0', '0', '0', '0', '01', '2024/04/01', 0, 100000, 0, 100000, '0', '')")

        WithScreens(Sub() PrintC0230("3000000"))

        Using book = OpenReport("工事見積書（調査基準価格）")
            Dim row = book.Worksheet("工事見積書").Row(20)
            Assert.Equal("共通仮設費等:1200000", row.Cell(1).GetString() & row.Cell(2).GetString() & ":" & row.Cell(5).GetString())
        End Using
    End Sub

    ''' <summary>
    ''' 印刷 of C0230 for a 治山・林道 construction (work_kbn 2, 端数調整 checked as it opens) whose 共通仮設費
    ''' lines are 2,999,999,600: the 端数調整 takes the amounts past the Integer range, and 共通仮設費等 is written.
    ''' </summary>
    <Fact>
    Public Sub C0230RoundedPrintTakesAmountsPastTheIntegerRange()
        For Each table As String In {"kj_kouji_h_edit", "kj_uchiwake_d_edit", "kj_uchiwake_k_edit"}
            Execute("local", "Update " & table & " Set work_kbn = '2'")
        Next
        Execute("local", "Update kj_uchiwake_k_edit Set tanka = 29999996, tanka2 = 29999996, kingaku = 2999999600, kingaku2 = 2999999600")

        Dim messages = WithScreens(Sub() PrintC0230("3000000000", "2"))

        Assert.Empty(messages)
        Using book = OpenReport("工事見積書（調査基準価格）")
            Dim row = book.Worksheet("工事見積書").Row(20)
            Assert.Equal("共通仮設費等:2999999600", row.Cell(1).GetString() & row.Cell(2).GetString() & ":" & row.Cell(5).GetString())
        End Using
    End Sub

    ''' <summary>
    ''' 調査基準価格 is the base of 工事価格 (2,419,600) held within 75-92 % of 予定価格: raised to 75 %
    ''' below, kept inside, cut to 92 % above.
    ''' </summary>
    <Theory>
    <InlineData("4000000", 3000000, "75.0000 %")>
    <InlineData("3000000", 2419600, "80.6533 %")>
    <InlineData("2500000", 2300000, "92.0000 %")>
    Public Sub SurveyPriceIsHeldWithinTheBand(plannedPrice As String, expected As Integer, rate As String)
        WithScreens(Sub() PrintC0230(plannedPrice))

        Using book = OpenReport("工事見積書（調査基準価格）")
            Dim row = book.Worksheet("工事見積書").Row(26)
            Assert.Equal("調査基準価格", row.Cell(1).GetString())
            Assert.Equal(expected, CInt(row.Cell(7).GetDouble()))
            Assert.Equal(rate, row.Cell(6).GetString())
        End Using
    End Sub

    ''' <summary>
    ''' C0230's checks before 印刷: 予定価格 required, 補正値 at most 100, a work type at level 1, and
    ''' 種別番号 on every line; each ends in the code's message, no exception, no report.
    ''' </summary>
    <Theory>
    <InlineData("", "", "", "予定価格を入力してください。")>
    <InlineData("3000000", "101", "", "調査基準価格補正値は0以上100以下を入力して下さい。")>
    <InlineData("3000000", "", "Update kj_uchiwake_d_edit Set kousyu_nbr = 2 Where kousyu_nbr = 1", "工種レベル１の位置に工種がありません。")>
    <InlineData("3000000", "", "Update kj_uchiwake_d_edit Set syubetsu_nbr = '' Where nbr = 3", "直接工事費の3行目の種別番号が未設定か未完了の単価表があります。")>
    Public Sub C0230PrintIsRefusedWithTheCodesMessage(plannedPrice As String, directRate As String, change As String, expected As String)
        If change <> "" Then Execute("local", change)
        Dim listed As String() = {}

        Dim messages = WithScreens(Sub()
                                       Dim screen = OpenC0230()
                                       screen.YoteiPriceTextBoxEx.Text = plannedPrice
                                       If directRate <> "" Then screen.CpcChokuTextBoxEx.Text = directRate
                                       screen.CheckPriceButton.PerformClick()
                                       listed = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Text = "入力エラー").SelectMany(Function(f) f.Controls.OfType(Of ListBox)().Single().Items.Cast(Of String)()).ToArray()
                                   End Sub)

        Assert.Contains(listed.Concat(messages), Function(m) m.Contains(expected))
        Assert.DoesNotContain(messages, Function(m) m.Contains("エラーが発生しました"))
        Assert.False(Directory.Exists(OutputDirectory))
    End Sub

    Private Shared Sub PrintC0230(plannedPrice As String, Optional work As String = "1")
        Dim screen = OpenC0230(work)
        screen.YoteiPriceTextBoxEx.Text = plannedPrice
        screen.CheckPriceButton.PerformClick()
    End Sub

#End Region

#Region "画面"

    Private Shared Function OpenC0210() As C0210Form
        OpenFromC0190(Function(menu) menu.TeisyutuYouUchiRadioButtonEx)
        Return OpenScreen(Of C0210Form)()
    End Function

    Private Shared Function OpenC0230(Optional work As String = "1") As C0230Form
        OpenFromC0190(Function(menu) menu.KijyunKakakuRadioButtonEx, work)
        Return OpenScreen(Of C0230Form)()
    End Function

    ''' <summary>The lines the grid shows, each "level:name:amount" (the name without its indent).</summary>
    Private Shared Function Lines(screen As C0210Form) As String()
        Return screen.UtiwakeDataGridViewEx.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).
            Select(Function(r) String.Join(":", {r.Cells(1).Value, r.Cells(2).Value, r.Cells(3).Value}.Select(Function(v) Trim(Convert.ToString(v))))).ToArray()
    End Function

    ''' <summary>The estimate numbers the list of saved estimates shows.</summary>
    Private Shared Function Numbers(list As DataGridView) As String()
        Return list.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(0).Value)).ToArray()
    End Function

    ''' <summary>The context menu item a step names.</summary>
    Private Shared Function MenuItem(screen As C0210Form, name As String) As ToolStripMenuItem
        Select Case name
            Case "Undo" : Return screen.UndoToolStripMenuItem
            Case "Insert" : Return screen.InsertRowToolStripMenuItem
            Case "Delete" : Return screen.DeleteRowToolStripMenuItem
            Case "Copy" : Return screen.CopyToolStripMenuItem
            Case "Paste" : Return screen.PastedToolStripMenuItem
            Case "CopyPrevious" : Return screen.PastLineToolStripMenuItem
            Case "LevelUp" : Return screen.LevelUpToolStripMenuItem
            Case "LevelDown" : Return screen.LevelDownToolStripMenuItem
            Case Else : Return screen.DeleteToolStripMenuItem1
        End Select
    End Function

    ''' <summary>Clicks the name of ROW and chooses ITEM of the context menu (Mono may report the items enabled only after a second click).</summary>
    Private Shared Sub Choose(screen As C0210Form, row As Integer, item As ToolStripMenuItem)
        Click(screen.UtiwakeDataGridViewEx, 2, row)
        If Not item.Enabled Then Click(screen.UtiwakeDataGridViewEx, 2, row)
        Assert.True(item.Enabled, item.Name)
        item.PerformClick()
    End Sub

    ''' <summary>A click on a cell as the grid reports it: the cell becomes current, then CellClick.</summary>
    Private Shared Sub Click(grid As DataGridView, column As Integer, row As Integer)
        grid.CurrentCell = grid.Item(column, row)
        GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {New DataGridViewCellEventArgs(column, row)})
    End Sub

    Private Shared Sub DoubleClick(grid As DataGridView, column As Integer, row As Integer)
        grid.CurrentCell = grid.Item(column, row)
        GetType(DataGridView).GetMethod("OnCellDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {New DataGridViewCellEventArgs(column, row)})
    End Sub

    ''' <summary>The amount of KU_DETAILS row ROW: its full-width digits in columns B to M read as one number.</summary>
    Private Shared Function Amount(sheet As IXLWorksheet, row As Integer) As Decimal
        Dim digits As String = StrConv(String.Concat(Enumerable.Range(2, 12).Select(Function(c) sheet.Cell(row, c).GetString())), VbStrConv.Narrow)
        Return If(digits = "", 0D, CDec(digits))
    End Function

#End Region

End Class
