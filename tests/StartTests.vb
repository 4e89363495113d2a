Imports System.IO
Imports System.Text.RegularExpressions
Imports Xunit
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Forms
Imports Evdadex.Systems.Updater.Security
Imports Tortalix.Standard.Utilities

''' <summary>
''' Part 001 starts: "EvdadexDocumentPrint.exe ACCOUNT WORK_KBN TYPE_NBR KOUJI_NBR NONE|c0080form YEAR"
''' signs in and opens its screen for the construction, and each choice of C0190's 実行 opens its form
''' with the construction's data. Every test starts from construction K001 (ReportTestData.MakeConstruction).
''' </summary>
Public Class StartTests

    ''' <summary>The day's log that the programs and the screens opened here write (logs\yyyyMMdd.log beside them).</summary>
    Private ReadOnly _log As String = Path.Combine(BinDirectory, "logs", Date.Now.ToString("yyyyMMdd") & ".log")
    Private ReadOnly _logStart As Long

    Public Sub New()
        MakeConstruction()
        ' 単価適用年月 (tan_tek_ymd2) holds a year and month (C0210Form.EstimateLoadAndInsert.vb appends "/01").
        Execute("local", "Update kj_kouji_h_edit Set tan_tek_ymd2 = '2024/04'")
        _logStart = If(File.Exists(_log), New FileInfo(_log).Length, 0)
    End Sub

    ''' <summary>
    ''' The program, started as a person starts it, shows the screen of its arguments (its window is then
    ''' closed as a person closes it); an account that sign-in does not know gets the sign-in dialog, and
    ''' cancelling it ends the program before any screen.
    ''' </summary>
    <Theory>
    <InlineData("user1", "NONE", "Evdadex - [ 一般土木 ] 内訳書式選択", "C0190Form")>
    <InlineData("user1", "c0080form", "Evdadex - [ 工事費逆計算 ]", "C0080Form")>
    <InlineData("nobody", "NONE", "ログイン", "")>
    Public Sub TheProgramOpensTheScreenOfItsArguments(account As String, document As String, window As String, screen As String)
        Dim closer = Task.Run(Function() CloseWindowWhenShown(window))
        Assert.Equal(0, RunProgram("EvdadexDocumentPrint.exe", account, "1", "01", "K001", document, "2024"))
        Assert.True(closer.Result)

        ' ApplicationBaseForm logs each screen that it shows.
        Dim written As String = LogWritten()
        Dim opened = Regex.Matches(written, "フォームを起動しました。ID:(C\w+)").Cast(Of Match)().Select(Function(m) m.Groups(1).Value)
        Assert.Equal(If(screen = "", New String() {}, {screen}), opened.ToArray())
        If screen <> "" Then Assert.DoesNotContain("[ERROR]", written)
    End Sub

    ''' <summary>
    ''' 実行 of C0190 opens the form of the checked choice for K001 (its number shown where the form shows
    ''' it, the work kind in its title) with no message and no logged error, hides C0190, and 閉じる
    ''' brings C0190 back. 変更 choices need a change construction (kouji_kbn 2) with its amounts. C0280
    ''' and C0300 show no number, nor C0290 (its label holds the new combined number 999, C0290Form.vb:57).
    ''' </summary>
    <Theory>
    <InlineData("MituUchiRadioButtonEx", "C0200Form", "1", "KojiNbrLabelEx1")>
    <InlineData("MituGappeiRadioButtonEx", "C0240Form", "1", "KojiNbrLabelEx2")>
    <InlineData("MituIppanGappeiRadioButtonEx", "C0260Form", "1", "KojiNbrLabelEx2")>
    <InlineData("TeisyutuYouUchiRadioButtonEx", "C0210Form", "1", "KojiNbrTextBoxEx")>
    <InlineData("KijyunKakakuRadioButtonEx", "C0230Form", "1", "KojiNbrLabelEx2")>
    <InlineData("HenkouRadioButtonEx", "C0270Form", "2", "KojiNbrLabelEx1")>
    <InlineData("ShizaiRadioButtonEx", "C0280Form", "1", "")>
    <InlineData("AllReportRadioButtonEx1", "C0300Form", "1", "")>
    <InlineData("MituIppanGappei2RadioButtonEx", "C0290Form", "2", "")>
    Public Sub ExecuteOpensTheFormOfTheChoice(choice As String, form As String, koujiKbn As String, numberControl As String)
        ' 予定価格 and 落札金額 (落札率 0.9), which a change construction needs.
        Execute("local", "Update kj_kouji_h_edit Set kouji_kbn = @p0, yotei_kingaku1 = 3000000, rakusatu_kingaku1 = 2700000", koujiKbn)

        Dim messages = WithScreens(
            Sub()
                Dim menu = OpenC0190()
                CType(menu.PrintPanel.Controls(choice), RadioButton).Checked = True
                menu.ExecuteButton.PerformClick()

                Dim screen = Application.OpenForms.Cast(Of Form)().Single(Function(f) f.GetType().Name = form)
                Assert.True(screen.Visible)
                Assert.False(menu.Visible)
                Assert.Contains("[ 一般土木 ]", screen.Text)
                If numberControl <> "" Then Assert.Equal("K001", screen.Controls.Find(numberControl, True).Single().Text)

                CType(screen.Controls.Find("CloseButton", True).Single(), Button).PerformClick()
                Assert.True(menu.Visible)
            End Sub)

        Assert.Empty(messages)
        ' Most forms log a failure and go on without a word.
        Assert.DoesNotContain("[ERROR]", LogWritten())
    End Sub

    ''' <summary>What the log got since the test began.</summary>
    Private Function LogWritten() As String
        Using reader As New StreamReader(New FileStream(_log, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            reader.BaseStream.Position = _logStart
            Return reader.ReadToEnd()
        End Using
    End Function

End Class
