' Fills the cost text boxes of the form from report cost tables, clears cost tables, and drives
' printing of the report to an Excel file. SetWorkToDisp copies three groups of figures (prefixes
' Sek, First and New, fed by the S, F and N tables) for two stages (the second stage's boxes start
' with Hen and read the tables ending in 2). ReportPrint runs the checks, copies the screen into
' work data, writes report data and only then calls PrintReport. PrintReport first lists open
' Excel windows and stops if the target workbook is already open; otherwise it builds the workbook
' and opens it. InputPrintInformation returns True when there are errors, so callers stop on True.
Option Explicit On


Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Controls.Definition
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities

Imports Evdadex.Common
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.Common.Graph
Imports Evdadex.Operation

Namespace Forms
Partial Public Class C0270Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "画面設定処理"

    ''' <summary>
    ''' ワークを画面にセットする
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetWorkToDisp()

        ' Each box is set by a key lookup, a CDec conversion and the format "#,##0", which groups
        ' thousands and drops decimals by rounding: 1234567.4 becomes "1,234,567" and -1500
        ' becomes "-1,500". A missing Hashtable key returns Nothing, and CDec(Nothing) gives 0, so
        ' the box shows "0". If any lookup or conversion throws, the boxes already filled keep
        ' their new values and later boxes keep their old ones.
        Try
            '-------------------------------------------------------------
            '*** 変更後[S1]
            '------------------
            '直工費
            SekChokuKouHiTextBoxEx.Text = CDec(_reportDirectConstructionCostsS1("00")).ToString("#,##0")
            '直処分費
            SekChokuShobunTextBoxEx.Text = CDec(_reportDirectConstructionCostsS1("02")).ToString("#,##0")
            '直共通仮設費（率分)
            SekChokuKyotuKasetuGaiTextBoxEx.Text = CDec(_reportDirectConstructionCostsS1("03")).ToString("#,##0")
            '直共通仮設費（積上げ分)
            SekChokuKyotuGenbaGaiTextBoxEx.Text = CDec(_reportDirectConstructionCostsS1("04")).ToString("#,##0")
            '直現場管理費（一般管理費等）
            SekChokuGenIppanGaiTextBoxEx.Text = CDec(_reportDirectConstructionCostsS1("07")).ToString("#,##0")
            '直現場管理費（それ以外）
            SekChokuKeihiGaiTextBoxEx.Text = CDec(_reportDirectConstructionCostsS1("05")).ToString("#,##0")
            '直完済補償費
            SekChokuKanzaiHiTextBoxEx.Text = CDec(_reportDirectConstructionCostsS1("06")).ToString("#,##0")
            '直無償貸付機械評価額
            SekChokuMushoKashiKikaiHyoukaTextBoxEx.Text = CDec(_reportDirectConstructionCostsS1("08")).ToString("#,##0")
            '直支給品費
            SekChokuShikyuhinHiTextBoxEx.Text = CDec(_reportDirectConstructionCostsS1("09")).ToString("#,##0")
            '直支給品費（購入品）
            SekChokuShikyuhinHiKounyuTextBoxEx.Text = CDec(_reportDirectConstructionCostsS1("10")).ToString("#,##0")
            '直支給品費（償却費）
            SekChokuShikyuhinHiKanzaiTextBoxEx.Text = CDec(_reportDirectConstructionCostsS1("11")).ToString("#,##0")

            '----------------------
            '事業損失防止施設費
            SekJigyoSonshituBoushiShisetuHiTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionS1("E", "20")).ToString("#,##0")
            '現場管理費のその他　一般管理費等
            SekJigyoGenIppanGaiTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionS1("E", "27")).ToString("#,##0")
            '現場管理費のその他　それ以外
            SekJigyoKeihiGaiTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionS1("E", "25")).ToString("#,##0")
            '事業損失防止施設費　支給品費
            SekJigyoSikyuTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionS1("E", "29")).ToString("#,##0")

            '----------------------
            '小計
            SekOtherSummaryTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionS1("F", "40")).ToString("#,##0")
            '諸経費工事原価算入品（廃棄物処理費）
            SekOtherShobunHiTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionS1("F", "42")).ToString("#,##0")
            '現場管理費のその他　現場管理費
            SekOtherGenbaKanriHiTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionS1("F", "47")).ToString("#,##0")
            '現場管理費のその他　それ以外
            SekOtherKeihiGaiTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionS1("F", "45")).ToString("#,##0")
            '諸経費工事原価算入品（支給品費）
            SekOtherShikyuHinHiOtherTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionS1("F", "49")).ToString("#,##0")

            '一括計上
            SekOtherIkkatuKeijyoTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionS1("8", "00")).ToString("#,##0")

            '*** 変更後[F1]
            '-------------------------------------------------------------

            FirstChokuKouHiTextBoxEx.Text = CDec(_reportDirectConstructionCostsF1("00")).ToString("#,##0")
            '再生材料費　　直接工事費
            FirstChokuShobunTextBoxEx.Text = CDec(_reportDirectConstructionCostsF1("02")).ToString("#,##0")
            '再生材料費　　処分費
            FirstChokuKyotuKasetuGaiTextBoxEx.Text = CDec(_reportDirectConstructionCostsF1("03")).ToString("#,##0")
            '再生材料費　　共通仮設費(率分)
            FirstChokuKyotuGenbaGaiTextBoxEx.Text = CDec(_reportDirectConstructionCostsF1("04")).ToString("#,##0")
            '再生材料費　　共通仮設費(積上げ分)
            FirstChokuGenIppanGaiTextBoxEx.Text = CDec(_reportDirectConstructionCostsF1("07")).ToString("#,##0")
            '再生材料費　　現場管理費(一般管理費等)
            FirstChokuKeihiGaiTextBoxEx.Text = CDec(_reportDirectConstructionCostsF1("05")).ToString("#,##0")
            '再生材料費　　現場管理費(それ以外)
            FirstChokuKanzaiHiTextBoxEx.Text = CDec(_reportDirectConstructionCostsF1("06")).ToString("#,##0")
            '再生材料費　　完済補償費
            FirstChokuMushoKashiKikaiHyoukaTextBoxEx.Text = CDec(_reportDirectConstructionCostsF1("08")).ToString("#,##0")
            '再生材料費　　無償貸付機械評価額
            FirstChokuShikyuhinHiTextBoxEx.Text = CDec(_reportDirectConstructionCostsF1("09")).ToString("#,##0")
            '再生材料費　　支給品費
            FirstChokuShikyuhinHiKounyuTextBoxEx.Text = CDec(_reportDirectConstructionCostsF1("10")).ToString("#,##0")
            '再生材料費　　支給品費(購入品)
            FirstChokuShikyuhinHiKanzaiTextBoxEx.Text = CDec(_reportDirectConstructionCostsF1("11")).ToString("#,##0")

            ' The "E" and "F" row keys are not in box order. GenIppan reads "27" or "47" and Keihi
            ' reads "25" or "45", just as the direct rows pair GenIppan with "07" and Keihi with
            ' "05". Keep these pairings if lines are reordered.
            FirstJigyoSonshituBoushiShisetuHiTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionF1("E", "20")).ToString("#,##0")
            '再生材料費（事業損失防止施設費)
            FirstJigyoGenIppanGaiTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionF1("E", "27")).ToString("#,##0")
            '再生材料費　　現場管理費のその他（一般管理費等)
            FirstJigyoKeihiGaiTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionF1("E", "25")).ToString("#,##0")
            '再生材料費　　現場管理費のその他（それ以外)
            FirstJigyoSikyuTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionF1("E", "29")).ToString("#,##0")
            '再生材料費　　工事原価算入品（支給品費)

            FirstOtherSummaryTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionF1("F", "40")).ToString("#,##0")
            '再生材料費　　小計
            FirstOtherShobunHiTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionF1("F", "42")).ToString("#,##0")
            '再生材料費　　諸経費工事原価算入品（廃棄物処理費)
            FirstOtherGenbaKanriHiTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionF1("F", "47")).ToString("#,##0")
            '再生材料費　　現場管理費のその他（現場管理費)
            FirstOtherKeihiGaiTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionF1("F", "45")).ToString("#,##0")
            '再生材料費　　現場管理費のその他（それ以外)
            FirstOtherShikyuHinHiOtherTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionF1("F", "49")).ToString("#,##0")
            '再生材料費　　諸経費工事原価（支給品費)

            FirstOtherIkkatuKeijyoTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionF1("8", "00")).ToString("#,##0")
            '再生材料費　　一括計上

            '*** 変更後[N1]
            '-------------------------------------------------------------

            NewChokuKouHiTextBoxEx.Text = CDec(_reportDirectConstructionCostsN1("00")).ToString("#,##0")
            ' The N1 block reads the same keys as the S1 and F1 blocks ("00", "02" to "11", E
            ' 20/27/25/29, F 40/42/47/45/49, 8 00), so a key added to one group normally has to be
            ' added to all six groups.
            NewChokuShobunTextBoxEx.Text = CDec(_reportDirectConstructionCostsN1("02")).ToString("#,##0")
            NewChokuKyotuKasetuGaiTextBoxEx.Text = CDec(_reportDirectConstructionCostsN1("03")).ToString("#,##0")
            NewChokuKyotuGenbaGaiTextBoxEx.Text = CDec(_reportDirectConstructionCostsN1("04")).ToString("#,##0")
            NewChokuGenIppanGaiTextBoxEx.Text = CDec(_reportDirectConstructionCostsN1("07")).ToString("#,##0")
            NewChokuKeihiGaiTextBoxEx.Text = CDec(_reportDirectConstructionCostsN1("05")).ToString("#,##0")
            NewChokuKanzaiHiTextBoxEx.Text = CDec(_reportDirectConstructionCostsN1("06")).ToString("#,##0")
            NewChokuMushoKashiKikaiHyoukaTextBoxEx.Text = CDec(_reportDirectConstructionCostsN1("08")).ToString("#,##0")
            NewChokuShikyuhinHiTextBoxEx.Text = CDec(_reportDirectConstructionCostsN1("09")).ToString("#,##0")
            NewChokuShikyuhinHiKounyuTextBoxEx.Text = CDec(_reportDirectConstructionCostsN1("10")).ToString("#,##0")
            NewChokuShikyuhinHiKanzaiTextBoxEx.Text = CDec(_reportDirectConstructionCostsN1("11")).ToString("#,##0")

            ' Row "E" of the common temporary table holds the project-loss-prevention and
            ' other-site-management figures shown in the Jigyo boxes.
            NewJigyoSonshituBoushiShisetuHiTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionN1("E", "20")).ToString("#,##0")
            NewJigyoGenIppanGaiTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionN1("E", "27")).ToString("#,##0")
            NewJigyoKeihiGaiTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionN1("E", "25")).ToString("#,##0")
            NewJigyoSikyuTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionN1("E", "29")).ToString("#,##0")

            ' Row "F" feeds the Other boxes. "40" is shown as a subtotal read straight from the
            ' table and is not summed here.
            NewOtherSummaryTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionN1("F", "40")).ToString("#,##0")
            NewOtherShobunHiTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionN1("F", "42")).ToString("#,##0")
            NewOtherGenbaKanriHiTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionN1("F", "47")).ToString("#,##0")
            NewOtherKeihiGaiTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionN1("F", "45")).ToString("#,##0")
            NewOtherShikyuHinHiOtherTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionN1("F", "49")).ToString("#,##0")
            '新材料費　その他　一括計上
            NewOtherIkkatuKeijyoTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionN1("8", "00")).ToString("#,##0")


            '変更1回目
            HenSekChokuKouHiTextBoxEx.Text = CDec(_reportDirectConstructionCostsS2("00")).ToString("#,##0")
            '直工費
            HenSekChokuShobunTextBoxEx.Text = CDec(_reportDirectConstructionCostsS2("02")).ToString("#,##0")
            '直処分費
            HenSekChokuKyotuKasetuGaiTextBoxEx.Text = CDec(_reportDirectConstructionCostsS2("03")).ToString("#,##0")
            '直共通仮設費（率分)
            HenSekChokuKyotuGenbaGaiTextBoxEx.Text = CDec(_reportDirectConstructionCostsS2("04")).ToString("#,##0")
            '直共通仮設費（積上げ分)
            HenSekChokuGenIppanGaiTextBoxEx.Text = CDec(_reportDirectConstructionCostsS2("07")).ToString("#,##0")
            '直現場管理費（一般管理費等）
            HenSekChokuKeihiGaiTextBoxEx.Text = CDec(_reportDirectConstructionCostsS2("05")).ToString("#,##0")
            '直現場管理費（それ以外）
            HenSekChokuKanzaiHiTextBoxEx.Text = CDec(_reportDirectConstructionCostsS2("06")).ToString("#,##0")
            '直完済補償費
            HenSekChokuMushoKashiKikaiHyoukaTextBoxEx.Text = CDec(_reportDirectConstructionCostsS2("08")).ToString("#,##0")
            '直無償貸付機械評価額
            HenSekChokuShikyuhinHiTextBoxEx.Text = CDec(_reportDirectConstructionCostsS2("09")).ToString("#,##0")
            '直支給品費
            HenSekChokuShikyuhinHiKounyuTextBoxEx.Text = CDec(_reportDirectConstructionCostsS2("10")).ToString("#,##0")
            '直支給品費（購入品）
            HenSekChokuShikyuhinHiKanzaiTextBoxEx.Text = CDec(_reportDirectConstructionCostsS2("11")).ToString("#,##0")
            '直支給品費（償却費）

            '*** 変更1回目[S2]
            HenSekJigyoSonshituBoushiShisetuHiTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionS2("E", "20")).ToString("#,##0")
            '現場管理費のその他　事業損失防止施設費
            HenSekJigyoGenIppanGaiTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionS2("E", "27")).ToString("#,##0")
            '現場管理費のその他　一般管理費等
            HenSekJigyoKeihiGaiTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionS2("E", "25")).ToString("#,##0")
            '現場管理費のその他　それ以外
            HenSekJigyoSikyuTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionS2("E", "29")).ToString("#,##0")
            '事業損失防止施設費　支給品費

            '*** 変更1回目[S2]
            HenSekOtherSummaryTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionS2("F", "40")).ToString("#,##0")
            '間接工事費その他　小計
            HenSekOtherShobunHiTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionS2("F", "42")).ToString("#,##0")
            '諸経費工事原価算入品（廃棄物処理費）

            HenSekOtherGenbaKanriHiTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionS2("F", "47")).ToString("#,##0")
            '現場管理費のその他　現場管理費
            HenSekOtherKeihiGaiTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionS2("F", "45")).ToString("#,##0")
            '現場管理費のその他　それ以外
            HenSekOtherShikyuHinHiOtherTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionS2("F", "49")).ToString("#,##0")
            '諸経費工事原価算入品（支給品費）

            '*** 変更1回目[S2]
            HenSekOtherIkkatuKeijyoTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionS2("8", "00")).ToString("#,##0")
            '間接工事費その他　一括計上

            HenFirstChokuKouHiTextBoxEx.Text = CDec(_reportDirectConstructionCostsF2("00")).ToString("#,##0")
            '再生材料費　　直接工事費
            HenFirstChokuShobunTextBoxEx.Text = CDec(_reportDirectConstructionCostsF2("02")).ToString("#,##0")
            '再生材料費　　処分費
            HenFirstChokuKyotuKasetuGaiTextBoxEx.Text = CDec(_reportDirectConstructionCostsF2("03")).ToString("#,##0")
            '再生材料費　　共通仮設費(率分)
            HenFirstChokuKyotuGenbaGaiTextBoxEx.Text = CDec(_reportDirectConstructionCostsF2("04")).ToString("#,##0")
            '再生材料費　　共通仮設費(積上げ分)
            HenFirstChokuGenIppanGaiTextBoxEx.Text = CDec(_reportDirectConstructionCostsF2("07")).ToString("#,##0")
            '再生材料費　　現場管理費(一般管理費等)
            HenFirstChokuKeihiGaiTextBoxEx.Text = CDec(_reportDirectConstructionCostsF2("05")).ToString("#,##0")
            '再生材料費　　現場管理費(それ以外)
            HenFirstChokuKanzaiHiTextBoxEx.Text = CDec(_reportDirectConstructionCostsF2("06")).ToString("#,##0")
            '再生材料費　　完済補償費
            HenFirstChokuMushoKashiKikaiHyoukaTextBoxEx.Text = CDec(_reportDirectConstructionCostsF2("08")).ToString("#,##0")
            '再生材料費　　無償貸付機械評価額
            HenFirstChokuShikyuhinHiTextBoxEx.Text = CDec(_reportDirectConstructionCostsF2("09")).ToString("#,##0")
            '再生材料費　　支給品費
            HenFirstChokuShikyuhinHiKounyuTextBoxEx.Text = CDec(_reportDirectConstructionCostsF2("10")).ToString("#,##0")
            '再生材料費　　支給品費(購入品)
            HenFirstChokuShikyuhinHiKanzaiTextBoxEx.Text = CDec(_reportDirectConstructionCostsF2("11")).ToString("#,##0")

            '*** 変更1回目[F1]
            HenFirstJigyoSonshituBoushiShisetuHiTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionF2("E", "20")).ToString("#,##0")
            '再生材料費　　現場管理費のその他（事業損失防止施設費)
            HenFirstJigyoGenIppanGaiTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionF2("E", "27")).ToString("#,##0")
            '再生材料費　　現場管理費のその他（一般管理費等)
            HenFirstJigyoKeihiGaiTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionF2("E", "25")).ToString("#,##0")
            '再生材料費　　現場管理費のその他（それ以外)
            HenFirstJigyoSikyuTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionF2("E", "29")).ToString("#,##0")
            '再生材料費　　工事原価算入品（支給品費)

            '*** 変更1回目[F1]
            HenFirstOtherSummaryTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionF2("F", "40")).ToString("#,##0")
            '再生材料費　　小計
            HenFirstOtherShobunHiTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionF2("F", "42")).ToString("#,##0")
            '再生材料費　　諸経費工事原価算入品（廃棄物処理費)
            HenFirstOtherGenbaKanriHiTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionF2("F", "47")).ToString("#,##0")
            '再生材料費　　現場管理費のその他（現場管理費)
            HenFirstOtherKeihiGaiTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionF2("F", "45")).ToString("#,##0")
            '再生材料費　　現場管理費のその他（それ以外)
            HenFirstOtherShikyuHinHiOtherTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionF2("F", "49")).ToString("#,##0")
            '再生材料費　　諸経費工事原価（支給品費)

            '*** 変更1回目[F1]
            HenFirstOtherIkkatuKeijyoTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionF2("8", "00")).ToString("#,##0")
            '再生材料費　　一括計上

            HenNewChokuKouHiTextBoxEx.Text = CDec(_reportDirectConstructionCostsN2("00")).ToString("#,##0")
            ' The N2 direct-cost lookups match N1 key for key. Only the source table (N2) and the
            ' target boxes (Hen prefix) differ.
            HenNewChokuShobunTextBoxEx.Text = CDec(_reportDirectConstructionCostsN2("02")).ToString("#,##0")
            HenNewChokuKyotuKasetuGaiTextBoxEx.Text = CDec(_reportDirectConstructionCostsN2("03")).ToString("#,##0")
            HenNewChokuKyotuGenbaGaiTextBoxEx.Text = CDec(_reportDirectConstructionCostsN2("04")).ToString("#,##0")
            HenNewChokuGenIppanGaiTextBoxEx.Text = CDec(_reportDirectConstructionCostsN2("07")).ToString("#,##0")
            HenNewChokuKeihiGaiTextBoxEx.Text = CDec(_reportDirectConstructionCostsN2("05")).ToString("#,##0")
            HenNewChokuKanzaiHiTextBoxEx.Text = CDec(_reportDirectConstructionCostsN2("06")).ToString("#,##0")
            HenNewChokuMushoKashiKikaiHyoukaTextBoxEx.Text = CDec(_reportDirectConstructionCostsN2("08")).ToString("#,##0")
            HenNewChokuShikyuhinHiTextBoxEx.Text = CDec(_reportDirectConstructionCostsN2("09")).ToString("#,##0")
            HenNewChokuShikyuhinHiKounyuTextBoxEx.Text = CDec(_reportDirectConstructionCostsN2("10")).ToString("#,##0")
            HenNewChokuShikyuhinHiKanzaiTextBoxEx.Text = CDec(_reportDirectConstructionCostsN2("11")).ToString("#,##0")

            '*** 変更1回目[N1]
            HenNewJigyoSonshituBoushiShisetuHiTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionN2("E", "20")).ToString("#,##0")
            '新材料費　事業損失防止施設費
            HenNewJigyoGenIppanGaiTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionN2("E", "27")).ToString("#,##0")
            '新材料費　現場管理費のその他　一般管理費等
            HenNewJigyoKeihiGaiTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionN2("E", "25")).ToString("#,##0")
            '新材料費　現場管理費のその他　それ以外
            HenNewJigyoSikyuTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionN2("E", "29")).ToString("#,##0")
            '新材料費　工事原価算入品（支給品費)

            HenNewOtherSummaryTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionN2("F", "40")).ToString("#,##0")
            ' The N2 "F" row uses the same key order as the other groups: "47" goes to GenbaKanri
            ' and "45" goes to Keihi.
            HenNewOtherShobunHiTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionN2("F", "42")).ToString("#,##0")
            HenNewOtherGenbaKanriHiTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionN2("F", "47")).ToString("#,##0")
            HenNewOtherKeihiGaiTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionN2("F", "45")).ToString("#,##0")
            HenNewOtherShikyuHinHiOtherTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionN2("F", "49")).ToString("#,##0")
            '*** 変更1回目[N1]
            HenNewOtherIkkatuKeijyoTextBoxEx.Text = CDec(_reportCommonTemporaryConstructionN2("8", "00")).ToString("#,##0")
            '新材料費　一括計上
            '-------------------------------------------------------------

        Catch ex As Exception
            'Catch処理(例外をスローする)
            Logger.WriteError(ex)
            ' Rethrowing after logging sends the error on to the caller, so a failed fill stops
            ' whatever display step called this method.
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' 共通仮設２、間接をクリアする
    ''' </summary>
    ''' <param name="directConstructionCosts">クリアする直接工事費</param>
    ''' <param name="commonTemporaryConstruction">クリアする共通仮設費用</param>
    ''' <param name="reportDirectConstructionCosts">クリアする報告用直接工事費</param>
    ''' <param name="reportCommonTemporaryConstruction">クリアする報告用仮設費用</param>
    ''' <remarks></remarks>
    Private Sub ClearCommonTemporaryConstruction(ByRef directConstructionCosts As Hashtable, _
                                                 ByRef commonTemporaryConstruction As Dic3(Of String, String, Decimal), _
                                                 ByRef reportDirectConstructionCosts As Hashtable, _
                                                 ByRef reportCommonTemporaryConstruction As Dic3(Of String, String, Decimal))
        ' Which tables are zeroed depends only on ChangeTableOfCommon. For value 1, only the two
        ' Hashtables change. For value 2, only the two Dic3 tables change. For any other value,
        ' nothing is touched.
        Try
            ' Mode 1 resets the two rows of indirect costs. Assigning through the Hashtable
            ' indexer adds a key that is missing, so after this call every listed key exists with
            ' a value of 0.
            If _initData.ChangeTableOfCommon = 1 Then

                '間接工事費1行目
                For Each code As String In _calckeihiList.CalcKeihi.Keys
                    ' Calculation keys are stored with a "D" prefix in the working table. If
                    ' CalcKeihi holds keys "01" and "02", this sets "D01" and "D02" to 0 and
                    ' leaves unprefixed keys such as "00" unchanged.
                    directConstructionCosts("D" & code) = 0
                Next

                ' "99" is not in the key lists, so it is zeroed on its own, in both the working
                ' table and the report table.
                directConstructionCosts("99") = 0

                '間接工事費2行目のクリア
                For Each code As String In _keihiList.Keihi.Keys
                    ' The report table uses the plain keys of the Keihi list with no "D" prefix,
                    ' unlike the working table above.
                    reportDirectConstructionCosts(code) = 0
                Next

                ' The report row's "99" entry is reset separately here as well.
                reportDirectConstructionCosts("99") = 0

            End If

            ' Mode 2 resets the temporary-construction grid for every cost item in _himokuList.n
            ' crossed with every expense key.
            If _initData.ChangeTableOfCommon = 2 Then
                '仮設工事の１行目と２行目

                '仮設工事費
                For Each key As KeyValuePair(Of String, String) In _himokuList.n
                    ' For each item key, every calculation-expense column is zeroed. With 3 items
                    ' and 4 keys that is 12 cells, plus one "00" cell per item.
                    For Each keihiKey As String In _calckeihiList.CalcKeihi.Keys
                        ' The value is stored through the Dic3 indexer under the pair (item key,
                        ' expense key).
                        commonTemporaryConstruction(key.Key, keihiKey) = 0.0
                    Next
                    ' The "00" column is reset apart from the CalcKeihi keys. The CDec wrapper
                    ' makes the stored value a Decimal zero.
                    commonTemporaryConstruction(key.Key, "00") = CDec(0.0)
                Next

                '仮設工事報告用
                For Each key As KeyValuePair(Of String, String) In _himokuList.n
                    ' The report grid is indexed by the Keihi key list rather than the CalcKeihi
                    ' list, so both lists must cover every column the report reads.
                    For Each keihiKey As String In _keihiList.Keihi.Keys
                        ' Unlike the working grid, no separate "00" cell is cleared here.
                        reportCommonTemporaryConstruction(key.Key, keihiKey) = CDec(0.0)
                    Next
                Next

            End If

        Catch ex As Exception
            'Catch処理(例外をスローする)
            Logger.WriteError(ex)
            ' The exception is logged and rethrown, so a failed clear is not silently ignored.
            Throw ex
        End Try

    End Sub

#End Region

#Region "印刷処理"

    ''' <summary>
    ''' 印刷ボタンクリックの場合の処理を行います
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReportPrint()

        ' Order matters. The input checks come first, then the type-code check, then hash setup
        ' with argument 1, the construction data load, the header and screen copies into work
        ' data, and finally the report-data write. Printing happens only when WriteReportData
        ' returns True.
        Try
            '**************************************************************
            '* 前洗い処理
            '**************************************************************
            '画面の入力チェック
            If InputPrintInformation() = True Then
                '入力チェックに問題がある場合は終了
                Exit Sub
            End If


            '**************************************************************
            '* 転記処理
            '**************************************************************
            If CheckSyubetsuCode() = False Then
                ' A False result from CheckSyubetsuCode ends printing before any work data is
                ' built.
                Exit Sub
            End If

            'ハッシュテーブルに設定
            SetHashTable(1)

            '工事データの取得
            construction = GetconstructionData()

            '表示ヘッダーの設定
            SetDisplayHeaderToWork()

            '画面をワークに転記
            SetDisplayToWork()

            ' PrintReport uses reportData and the paths built from the work state, so it runs only
            ' after the work data has been written successfully.
            If WriteReportData() = True Then

                '**************************************************************
                '* 後処理
                '**************************************************************
                '帳票の印刷の実行
                PrintReport()

            End If

        Catch ex As Exception
            'Catch処理(例外をスローする)
            Logger.WriteError(ex)
            ' Any failure in these steps is logged and rethrown to the button handler.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 帳票を印刷します
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PrintReport()

        ' This holds the report path that SetReportPath builds and that MakeExcelReport uses.
        Dim reportPath As String
        ' This holds the full path of the Excel file to create and then open. Its file-name part
        ' is compared with open window titles.
        Dim strExcelAllPath As String
        ' This holds only the file name, taken from the part of the full path after the last
        ' backslash.
        Dim OutputExcelFileName As String

        ' Any exception, including the Substring failures described below, is logged and rethrown.
        Try

            '出力する報告書の名称を作成します
            reportPath = String.Empty
            ' Both paths start empty and are expected to be filled by SetReportPath before they
            ' are used.
            strExcelAllPath = String.Empty
            ' Both variables are passed in so that SetReportPath can set them.
            SetReportPath(reportPath, strExcelAllPath)

            ' The window list is shared and static, so results from an earlier print would still
            ' be there. It is cleared before each new enumeration.
            If Not CommonDocumentPrint._hasExcelWindowList Is Nothing Then
                ' Clearing keeps stale handles from earlier runs out of the comparison below.
                CommonDocumentPrint._hasExcelWindowList.Clear()
            End If

            ' EnumWindows calls GetEnumExcelWindowsList once for each top-level window, and that
            ' callback fills _hasExcelWindowList with handles and title strings. The comparison
            ' runs only when EnumWindows reports success.
            If CommonDocumentPrint.EnumWindows(New CommonDocumentPrint.EnumExcelWindowsListDelegate(AddressOf CommonDocumentPrint.GetEnumExcelWindowsList), IntPtr.Zero) Then
                ' For example, "C:\out\report.xlsx" gives "report.xlsx". A path with no backslash
                ' gives LastIndexOf of -1, so the whole string is used.
                OutputExcelFileName = strExcelAllPath.Substring(strExcelAllPath.LastIndexOf("\") + 1)
                ' Each collected title is checked. The first match stops the print.
                For Each key As IntPtr In CommonDocumentPrint._hasExcelWindowList.Keys

                    ' The title text before "Excel", minus three characters, is taken as the file
                    ' name. For "report.xlsx - Excel", "Excel" is at index 14, so 14 - 3 = 11 and
                    ' Substring(0, 11) gives "report.xlsx". The "保存しました" marker is first replaced
                    ' with "Excel" so titles with that marker are cut in the same way. A title
                    ' where this index is below 3 makes Substring throw.
                    If CommonDocumentPrint._hasExcelWindowList(key).Substring(0, _
                                                                                                         CommonDocumentPrint._hasExcelWindowList(key).Replace("保存しました", _
                                                                                                                                                                                         "Excel").IndexOf("Excel") - 3) = _
                        OutputExcelFileName Then
                        ' The message shows the full path, and the method returns before
                        ' MakeExcelReport, so the workbook that is already open is not written
                        ' again.
                        MessageBox.Show(String.Format("{0}は開かれています。", strExcelAllPath))
                        ' Returning here skips both creating the report and opening the file.
                        Exit Sub
                    End If
                Next
            End If

            ' This builds the workbook at strExcelAllPath from reportData, which WriteReportData
            ' filled earlier in ReportPrint.
            MakeExcelReport(reportData, reportPath, strExcelAllPath, False)

            '作成したファイルを開きます
            OutputReport.FileOpen(strExcelAllPath)

        Catch ex As Exception
            'Catch処理(例外をスローする)
            Logger.WriteError(ex)
            ' The error is logged and rethrown. When the failure happens before FileOpen, no file
            ' is opened.
            Throw ex
        End Try

    End Sub

#End Region

#Region "チェック処理"

    ''' <summary>
    ''' 印刷時の入力チェック
    ''' </summary>
    ''' <remarks></remarks>
    Private Function InputPrintInformation() As Boolean

        ' This starts as False (no error) and becomes True only when a check adds at least one
        ' error. The caller treats True as "stop".
        Dim errorFlag As Boolean = False

        ' Only ArgumentException is caught and logged here. Other exceptions, such as a failed
        ' numeric conversion in RelationCheck, pass up to the caller.
        Try

            '前の入力エラーをクリアする
            ClearInputError(Me)

            '必須チェック
            Dim inputerror As InputErrors = CheckRequired(Me)

            ' The required-field check runs first. If it fails, RelationCheck is skipped, so the
            ' rate range is checked only once all required fields are filled.
            If inputerror.Count > 0 Then
                ' The error screen is shown without closing. Its third argument is False in both
                ' error branches.
                errorFlag = True
                '入力エラーがある
                InputErrorScreen.Display(inputerror, Me, False)
            Else
                '関連チェック
                RelationCheck(inputerror)

                ' RelationCheck adds to the same InputErrors object, so this count includes only
                ' relation errors, because the required-field list was empty.
                If inputerror.Count > 0 Then
                    ' Relation errors are shown on the same error screen as the required-field
                    ' errors.
                    errorFlag = True
                    '入力エラーがある
                    InputErrorScreen.Display(inputerror, Me, False)
                Else
                    '入力エラーがない場合は，エラーウインドウを閉じる
                    InputErrorScreen.Close()
                End If
            End If

        Catch ex As ArgumentException
            '例外エラー
            Logger.WriteError(ex)
            ' An ArgumentException is rethrown after logging, so ReportPrint's own handler logs it
            ' again.
            Throw ex
        End Try

        ' True means "errors found". This is the reverse of CheckSyubetsuCode, where False means
        ' stop.
        Return errorFlag
    End Function

#End Region

#Region "関連チェック"

    ''' <summary>
    ''' 関連チェックを行います
    ''' </summary>
    ''' <param name="inputerror">入力エラーリストを格納する変数</param>
    ''' <remarks></remarks>
    Private Sub RelationCheck(ByRef inputerror As InputErrors)

        ' The rate text is converted to Double. Text that is not numeric makes CType throw, and
        ' the exception is logged and rethrown to InputPrintInformation.
        Try
            '落札率
            If CType(TyokkinRakusatuRitTextBoxEx.Text(), Double) < 0.6 _
                Or CType(TyokkinRakusatuRitTextBoxEx.Text(), Double) > 1 Then
                '0.6未満または1.0を超える場合，エラーとする

                inputerror.Add(TyokkinRakusatuRitTextBoxEx.Name, TyokkinRakusatuRituLabelEx.Text, _
                               String.Format("{0}は{1}を入力して下さい。", ConstantWord.RakusatsuRate, ConstantWord.More01))

                ' Marking the text box with InputErrorFlags.Display flags the offending field in
                ' addition to the entry added to the error list. The accepted range includes both
                ' ends: 0.6 and 1.0 pass, while 0.59 and 1.01 fail.
                TyokkinRakusatuRitTextBoxEx.InputErrorFlag = InputErrorFlags.Display

            End If

        Catch ex As Exception
            'Catch処理(例外をスローする)
            Logger.WriteError(ex)
            ' The error is logged and rethrown. Because this is not an ArgumentException,
            ' InputPrintInformation passes it on without handling it.
            Throw ex
        End Try
    End Sub

#End Region
End Class
End Namespace
