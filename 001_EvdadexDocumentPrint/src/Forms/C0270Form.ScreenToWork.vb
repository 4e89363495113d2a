' Copies the amounts typed on this form into in-memory work tables, and copies the header fields
' into the basic-information entity. SetDisplayToWork reads six groups of text boxes, one for each
' ledger code from "1" to "6". It writes them into _workAllChoku1, into _workExpensesDirect1 under
' keys "5" to "14", and into _workExpensesCommon1 under keys "15" to "24". It then derives a
' subtotal under direct key "4" for each code. After that it builds code "7" as the sum of codes
' "2" and "3", and code "8" as the sum of codes "5" and "6". SetDisplayHeaderToWork starts from
' base information built from construction, overwrites it with the screen's header values, and
' then runs two CommonDocumentPrint calls on the result. Both methods log any exception and
' rethrow it, so the tables or entity may be left partly written.
Option Explicit On
Option Infer Off


Imports Evdadex.DocumentPrint.Common
Imports Evdadex.Common.Numerics.EvdadexDecimal
Imports Tortalix.Standard.Controls.Result
Imports Tortalix.Standard.Logging
Imports Evdadex.Common


Namespace Forms

    Partial Public Class C0270Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "Private Methods"

        ''' <summary>
        ''' 作業用ワークテーブル設定
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetDisplayToWork()

            ' officeCd is the first key of every work-table write below. It is reassigned before
            ' each block, so the initial "0" is never used as a key in this method.
            Dim officeCd As String = "0"

            ' All six screen groups and both totals run inside a single Try. A failure on any
            ' field stops everything after it, so codes that come after the failing field keep
            ' whatever they held before this call.
            Try
                ' 事業所コード
                officeCd = "1"
                ' The direct-cost total for each code is assigned straight from the text box, with
                ' no CDec as the other fields have. The subtotal then subtracts decimals from this
                ' entry, and codes "7" and "8" later wrap these entries in CDec when they add
                ' them.
                _workAllChoku1(officeCd) = SekChokuKouHiTextBoxEx.Text
                ' CDec parses each box's text using the current culture. An empty or non-numeric
                ' box throws InvalidCastException, which the Catch logs and rethrows. Every box in
                ' these six blocks must therefore hold a number before this method runs.
                _workExpensesDirect1(officeCd, "5") = CDec(SekChokuShobunTextBoxEx.Text)           ' 処分有価売却
                _workExpensesDirect1(officeCd, "6") = CDec(SekChokuKyotuKasetuGaiTextBoxEx.Text)    ' 共通仮設（事業場外）
                _workExpensesDirect1(officeCd, "7") = CDec(SekChokuKyotuGenbaGaiTextBoxEx.Text)     ' 共通現場（事業場外）
                _workExpensesDirect1(officeCd, "9") = CDec(SekChokuKeihiGaiTextBoxEx.Text)          ' 経費（事業場外）
                _workExpensesDirect1(officeCd, "10") = CDec(SekChokuKanzaiHiTextBoxEx.Text)         ' 間材費等
                ' Key "8" is written after key "10" here and in every other block. The write order
                ' has no effect, because the subtotal is only computed after all keys of the code
                ' are filled.
                _workExpensesDirect1(officeCd, "8") = CDec(SekChokuGenIppanGaiTextBoxEx.Text)       ' 現場管理費（一般管理費事業間接）
                ' Keys "11" to "14" are stored in the direct table but are never subtracted in the
                ' subtotal, so they do not change direct key "4".
                _workExpensesDirect1(officeCd, "11") = CDec(SekChokuMushoKashiKikaiHyoukaTextBoxEx.Text)    ' 無償貸付機械の評価
                _workExpensesDirect1(officeCd, "12") = CDec(SekChokuShikyuhinHiTextBoxEx.Text)      ' 支給品費
                _workExpensesDirect1(officeCd, "13") = CDec(SekChokuShikyuhinHiKounyuTextBoxEx.Text)    ' 支給品費
                _workExpensesDirect1(officeCd, "14") = CDec(SekChokuShikyuhinHiKanzaiTextBoxEx.Text)     ' 支給品費
                ' Keys "15" to "24" go to _workExpensesCommon1, a separate table from the direct
                ' keys, under the same code as first key. None of them enter the subtotal.
                _workExpensesCommon1(officeCd, "15") = CDec(SekJigyoSonshituBoushiShisetuHiTextBoxEx.Text) ' 工事損失防止措置等
                _workExpensesCommon1(officeCd, "16") = CDec(SekJigyoGenIppanGaiTextBoxEx.Text)    ' 現場管理費（一般管理費等）事業附帯
                _workExpensesCommon1(officeCd, "17") = CDec(SekJigyoKeihiGaiTextBoxEx.Text)         ' 経費（事業場外）
                _workExpensesCommon1(officeCd, "18") = CDec(SekJigyoSikyuTextBoxEx.Text)            ' 支給品費
                _workExpensesCommon1(officeCd, "19") = CDec(SekOtherSummaryTextBoxEx.Text)          ' その他内容
                _workExpensesCommon1(officeCd, "20") = CDec(SekOtherShobunHiTextBoxEx.Text)         ' 処分費等
                _workExpensesCommon1(officeCd, "21") = CDec(SekOtherGenbaKanriHiTextBoxEx.Text)     ' 現場管理費
                _workExpensesCommon1(officeCd, "22") = CDec(SekOtherKeihiGaiTextBoxEx.Text)         ' 経費（事業場外）
                _workExpensesCommon1(officeCd, "23") = CDec(SekOtherShikyuHinHiOtherTextBoxEx.Text)     ' 支給品費
                ' The subtotal written after this block is the direct total minus keys "5" to
                ' "10". For example, a total of 1000 with 50, 30, 20, 100, 40 and 10 in those keys
                ' gives 1000 - 250 = 750 under key "4". It must come after every one of those keys
                ' is assigned, or it would subtract stale values.
                _workExpensesCommon1(officeCd, "24") = CDec(SekOtherIkkatuKeijyoTextBoxEx.Text)    '一括計上

                ' 中計
                _workExpensesDirect1(officeCd, "4") = CDec(_workAllChoku1(officeCd) - _workExpensesDirect1(officeCd, "5") - _workExpensesDirect1(officeCd, "6") - _workExpensesDirect1(officeCd, "7") - _workExpensesDirect1(officeCd, "8") - _workExpensesDirect1(officeCd, "9") - _workExpensesDirect1(officeCd, "10"))

                ' 期首変動差額構成工事台帳
                ' 直接工事費
                officeCd = "2"
                ' Code "2" uses the same key layout as code "1", filled from the First-prefixed
                ' boxes. Its values are later added into code "7", so this block must finish
                ' before that sum runs.
                _workAllChoku1(officeCd) = FirstChokuKouHiTextBoxEx.Text
                _workExpensesDirect1(officeCd, "5") = CDec(FirstChokuShobunTextBoxEx.Text)           ' 処分有価売却
                _workExpensesDirect1(officeCd, "6") = CDec(FirstChokuKyotuKasetuGaiTextBoxEx.Text)   ' 共通仮設（事業場外）
                _workExpensesDirect1(officeCd, "7") = CDec(FirstChokuKyotuGenbaGaiTextBoxEx.Text)     ' 共通現場（事業場外）
                ' Within each block the keys are independent of one another. Only the subtotal
                ' combines them, so adding a new field means choosing whether it belongs in the
                ' subtraction or not.
                _workExpensesDirect1(officeCd, "9") = CDec(FirstChokuKeihiGaiTextBoxEx.Text)          ' 経費（事業場外）
                _workExpensesDirect1(officeCd, "10") = CDec(FirstChokuKanzaiHiTextBoxEx.Text)         ' 間材費等
                _workExpensesDirect1(officeCd, "8") = CDec(FirstChokuGenIppanGaiTextBoxEx.Text)       ' 現場管理費（一般管理費事業間接）
                _workExpensesDirect1(officeCd, "11") = CDec(FirstChokuMushoKashiKikaiHyoukaTextBoxEx.Text)    ' 無償貸付機械の評価
                _workExpensesDirect1(officeCd, "12") = CDec(FirstChokuShikyuhinHiTextBoxEx.Text)      ' 支給品費
                _workExpensesDirect1(officeCd, "13") = CDec(FirstChokuShikyuhinHiKounyuTextBoxEx.Text)    ' 支給品費
                _workExpensesDirect1(officeCd, "14") = CDec(FirstChokuShikyuhinHiKanzaiTextBoxEx.Text)     ' 支給品費
                _workExpensesCommon1(officeCd, "15") = CDec(FirstJigyoSonshituBoushiShisetuHiTextBoxEx.Text) ' 工事損失防止措置等
                _workExpensesCommon1(officeCd, "16") = CDec(FirstJigyoGenIppanGaiTextBoxEx.Text)    ' 現場管理費（一般管理費等）事業附帯
                _workExpensesCommon1(officeCd, "17") = CDec(FirstJigyoKeihiGaiTextBoxEx.Text)         ' 経費（事業場外）
                _workExpensesCommon1(officeCd, "18") = CDec(FirstJigyoSikyuTextBoxEx.Text)            ' 支給品費
                _workExpensesCommon1(officeCd, "19") = CDec(FirstOtherSummaryTextBoxEx.Text)          ' その他内容
                _workExpensesCommon1(officeCd, "20") = CDec(FirstOtherShobunHiTextBoxEx.Text)         ' 処分費等
                _workExpensesCommon1(officeCd, "21") = CDec(FirstOtherGenbaKanriHiTextBoxEx.Text)     ' 現場管理費
                _workExpensesCommon1(officeCd, "22") = CDec(FirstOtherKeihiGaiTextBoxEx.Text)         ' 経費（事業場外）
                _workExpensesCommon1(officeCd, "23") = CDec(FirstOtherShikyuHinHiOtherTextBoxEx.Text)     ' 支給品費
                _workExpensesCommon1(officeCd, "24") = CDec(FirstOtherIkkatuKeijyoTextBoxEx.Text)    '一括計上

                ' 中計
                _workExpensesDirect1(officeCd, "4") = CDec(_workAllChoku1(officeCd) - _workExpensesDirect1(officeCd, "5") - _workExpensesDirect1(officeCd, "6") - _workExpensesDirect1(officeCd, "7") - _workExpensesDirect1(officeCd, "8") - _workExpensesDirect1(officeCd, "9") - _workExpensesDirect1(officeCd, "10"))


                ' 新規着工高受注工事台帳
                ' 直接工事費
                officeCd = "3"
                ' Code "3" is the second input to code "7". Code "7" reads the tables rather than
                ' the screen, so both code "2" and code "3" must be filled in this same call.
                _workAllChoku1(officeCd) = NewChokuKouHiTextBoxEx.Text
                _workExpensesDirect1(officeCd, "5") = CDec(NewChokuShobunTextBoxEx.Text)           ' 処分有価売却
                _workExpensesDirect1(officeCd, "6") = CDec(NewChokuKyotuKasetuGaiTextBoxEx.Text)   ' 共通仮設（事業場外）
                _workExpensesDirect1(officeCd, "7") = CDec(NewChokuKyotuGenbaGaiTextBoxEx.Text)     ' 共通現場（事業場外）
                _workExpensesDirect1(officeCd, "9") = CDec(NewChokuKeihiGaiTextBoxEx.Text)          ' 経費（事業場外）
                _workExpensesDirect1(officeCd, "10") = CDec(NewChokuKanzaiHiTextBoxEx.Text)         ' 間材費等
                _workExpensesDirect1(officeCd, "8") = CDec(NewChokuGenIppanGaiTextBoxEx.Text)       ' 現場管理費（一般管理費事業間接）
                _workExpensesDirect1(officeCd, "11") = CDec(NewChokuMushoKashiKikaiHyoukaTextBoxEx.Text)    ' 無償貸付機械の評価
                _workExpensesDirect1(officeCd, "12") = CDec(NewChokuShikyuhinHiTextBoxEx.Text)      ' 支給品費
                _workExpensesDirect1(officeCd, "13") = CDec(NewChokuShikyuhinHiKounyuTextBoxEx.Text)    ' 支給品費
                _workExpensesDirect1(officeCd, "14") = CDec(NewChokuShikyuhinHiKanzaiTextBoxEx.Text)     ' 支給品費
                _workExpensesCommon1(officeCd, "15") = CDec(NewJigyoSonshituBoushiShisetuHiTextBoxEx.Text) ' 工事損失防止措置等
                _workExpensesCommon1(officeCd, "16") = CDec(NewJigyoGenIppanGaiTextBoxEx.Text)    ' 現場管理費（一般管理費等）事業附帯
                _workExpensesCommon1(officeCd, "17") = CDec(NewJigyoKeihiGaiTextBoxEx.Text)         ' 経費（事業場外）
                _workExpensesCommon1(officeCd, "18") = CDec(NewJigyoSikyuTextBoxEx.Text)            ' 支給品費
                _workExpensesCommon1(officeCd, "19") = CDec(NewOtherSummaryTextBoxEx.Text)          ' その他内容
                _workExpensesCommon1(officeCd, "20") = CDec(NewOtherShobunHiTextBoxEx.Text)         ' 処分費等
                _workExpensesCommon1(officeCd, "21") = CDec(NewOtherGenbaKanriHiTextBoxEx.Text)     ' 現場管理費
                _workExpensesCommon1(officeCd, "22") = CDec(NewOtherKeihiGaiTextBoxEx.Text)         ' 経費（事業場外）
                _workExpensesCommon1(officeCd, "23") = CDec(NewOtherShikyuHinHiOtherTextBoxEx.Text)     ' 支給品費
                _workExpensesCommon1(officeCd, "24") = CDec(NewOtherIkkatuKeijyoTextBoxEx.Text)    '一括計上

                ' 中計
                _workExpensesDirect1(officeCd, "4") = CDec(_workAllChoku1(officeCd) - _workExpensesDirect1(officeCd, "5") - _workExpensesDirect1(officeCd, "6") - _workExpensesDirect1(officeCd, "7") - _workExpensesDirect1(officeCd, "8") - _workExpensesDirect1(officeCd, "9") - _workExpensesDirect1(officeCd, "10"))

                ' 変更原因発生件等台帳
                ' 直接工事費
                officeCd = "4"
                ' Code "4" has its own boxes and subtotal but is not added into code "7" or code
                ' "8". Its values are only stored.
                _workAllChoku1(officeCd) = HenSekChokuKouHiTextBoxEx.Text
                _workExpensesDirect1(officeCd, "5") = CDec(HenSekChokuShobunTextBoxEx.Text)           ' 処分有価売却
                _workExpensesDirect1(officeCd, "6") = CDec(HenSekChokuKyotuKasetuGaiTextBoxEx.Text)   ' 共通仮設（事業場外）
                _workExpensesDirect1(officeCd, "7") = CDec(HenSekChokuKyotuGenbaGaiTextBoxEx.Text)     ' 共通現場（事業場外）
                _workExpensesDirect1(officeCd, "9") = CDec(HenSekChokuKeihiGaiTextBoxEx.Text)          ' 経費（事業場外）
                _workExpensesDirect1(officeCd, "10") = CDec(HenSekChokuKanzaiHiTextBoxEx.Text)         ' 間材費等
                _workExpensesDirect1(officeCd, "8") = CDec(HenSekChokuGenIppanGaiTextBoxEx.Text)       ' 現場管理費（一般管理費事業間接）
                _workExpensesDirect1(officeCd, "11") = CDec(HenSekChokuMushoKashiKikaiHyoukaTextBoxEx.Text)    ' 無償貸付機械の評価
                _workExpensesDirect1(officeCd, "12") = CDec(HenSekChokuShikyuhinHiTextBoxEx.Text)      ' 支給品費
                _workExpensesDirect1(officeCd, "13") = CDec(HenSekChokuShikyuhinHiKounyuTextBoxEx.Text)    ' 支給品費
                _workExpensesDirect1(officeCd, "14") = CDec(HenSekChokuShikyuhinHiKanzaiTextBoxEx.Text)     ' 支給品費
                _workExpensesCommon1(officeCd, "15") = CDec(HenSekJigyoSonshituBoushiShisetuHiTextBoxEx.Text) ' 工事損失防止措置等
                _workExpensesCommon1(officeCd, "16") = CDec(HenSekJigyoGenIppanGaiTextBoxEx.Text)    ' 現場管理費（一般管理費等）事業附帯
                _workExpensesCommon1(officeCd, "17") = CDec(HenSekJigyoKeihiGaiTextBoxEx.Text)         ' 経費（事業場外）
                _workExpensesCommon1(officeCd, "18") = CDec(HenSekJigyoSikyuTextBoxEx.Text)            ' 支給品費
                _workExpensesCommon1(officeCd, "19") = CDec(HenSekOtherSummaryTextBoxEx.Text)          ' その他内容
                _workExpensesCommon1(officeCd, "20") = CDec(HenSekOtherShobunHiTextBoxEx.Text)         ' 処分費等
                _workExpensesCommon1(officeCd, "21") = CDec(HenSekOtherGenbaKanriHiTextBoxEx.Text)     ' 現場管理費
                _workExpensesCommon1(officeCd, "22") = CDec(HenSekOtherKeihiGaiTextBoxEx.Text)         ' 経費（事業場外）
                _workExpensesCommon1(officeCd, "23") = CDec(HenSekOtherShikyuHinHiOtherTextBoxEx.Text)     ' 支給品費
                _workExpensesCommon1(officeCd, "24") = CDec(HenSekOtherIkkatuKeijyoTextBoxEx.Text)    '一括計上

                ' 中計
                _workExpensesDirect1(officeCd, "4") = CDec(_workAllChoku1(officeCd) - _workExpensesDirect1(officeCd, "5") - _workExpensesDirect1(officeCd, "6") - _workExpensesDirect1(officeCd, "7") - _workExpensesDirect1(officeCd, "8") - _workExpensesDirect1(officeCd, "9") - _workExpensesDirect1(officeCd, "10"))

                ' 変更原因件に伴う変動差額台帳（変更請負工事）
                ' 直接工事費
                officeCd = "5"
                ' Code "5" is the first of the two inputs summed into code "8".
                _workAllChoku1(officeCd) = HenFirstChokuKouHiTextBoxEx.Text
                _workExpensesDirect1(officeCd, "5") = CDec(HenFirstChokuShobunTextBoxEx.Text)           ' 処分有価売却
                _workExpensesDirect1(officeCd, "6") = CDec(HenFirstChokuKyotuKasetuGaiTextBoxEx.Text)   ' 共通仮設（事業場外）
                _workExpensesDirect1(officeCd, "7") = CDec(HenFirstChokuKyotuGenbaGaiTextBoxEx.Text)     ' 共通現場（事業場外）
                _workExpensesDirect1(officeCd, "9") = CDec(HenFirstChokuKeihiGaiTextBoxEx.Text)          ' 経費（事業場外）
                _workExpensesDirect1(officeCd, "10") = CDec(HenFirstChokuKanzaiHiTextBoxEx.Text)         ' 間材費等
                _workExpensesDirect1(officeCd, "8") = CDec(HenFirstChokuGenIppanGaiTextBoxEx.Text)       ' 現場管理費（一般管理費事業間接）
                _workExpensesDirect1(officeCd, "11") = CDec(HenFirstChokuMushoKashiKikaiHyoukaTextBoxEx.Text)    ' 無償貸付機械の評価
                _workExpensesDirect1(officeCd, "12") = CDec(HenFirstChokuShikyuhinHiTextBoxEx.Text)      ' 支給品費
                _workExpensesDirect1(officeCd, "13") = CDec(HenFirstChokuShikyuhinHiKounyuTextBoxEx.Text)    ' 支給品費
                _workExpensesDirect1(officeCd, "14") = CDec(HenFirstChokuShikyuhinHiKanzaiTextBoxEx.Text)     ' 支給品費
                _workExpensesCommon1(officeCd, "15") = CDec(HenFirstJigyoSonshituBoushiShisetuHiTextBoxEx.Text) ' 工事損失防止措置等
                _workExpensesCommon1(officeCd, "16") = CDec(HenFirstJigyoGenIppanGaiTextBoxEx.Text)    ' 現場管理費（一般管理費等）事業附帯
                _workExpensesCommon1(officeCd, "17") = CDec(HenFirstJigyoKeihiGaiTextBoxEx.Text)         ' 経費（事業場外）
                _workExpensesCommon1(officeCd, "18") = CDec(HenFirstJigyoSikyuTextBoxEx.Text)            ' 支給品費
                _workExpensesCommon1(officeCd, "19") = CDec(HenFirstOtherSummaryTextBoxEx.Text)          ' その他内容
                _workExpensesCommon1(officeCd, "20") = CDec(HenFirstOtherShobunHiTextBoxEx.Text)         ' 処分費等
                _workExpensesCommon1(officeCd, "21") = CDec(HenFirstOtherGenbaKanriHiTextBoxEx.Text)     ' 現場管理費
                _workExpensesCommon1(officeCd, "22") = CDec(HenFirstOtherKeihiGaiTextBoxEx.Text)         ' 経費（事業場外）
                _workExpensesCommon1(officeCd, "23") = CDec(HenFirstOtherShikyuHinHiOtherTextBoxEx.Text)     ' 支給品費
                _workExpensesCommon1(officeCd, "24") = CDec(HenFirstOtherIkkatuKeijyoTextBoxEx.Text)    '一括計上

                ' 中計
                _workExpensesDirect1(officeCd, "4") = CDec(_workAllChoku1(officeCd) - _workExpensesDirect1(officeCd, "5") - _workExpensesDirect1(officeCd, "6") - _workExpensesDirect1(officeCd, "7") - _workExpensesDirect1(officeCd, "8") - _workExpensesDirect1(officeCd, "9") - _workExpensesDirect1(officeCd, "10"))

                ' 変更原因件に伴う変動差額台帳（新規着工工事）
                ' 直接工事費
                officeCd = "6"
                ' Code "6" is the second input to code "8". Its subtotal is finished before the
                ' code "8" block starts, so both inputs are complete when they are added.
                _workAllChoku1(officeCd) = HenNewChokuKouHiTextBoxEx.Text
                _workExpensesDirect1(officeCd, "5") = CDec(HenNewChokuShobunTextBoxEx.Text)           ' 処分有価売却
                _workExpensesDirect1(officeCd, "6") = CDec(HenNewChokuKyotuKasetuGaiTextBoxEx.Text)   ' 共通仮設（事業場外）
                _workExpensesDirect1(officeCd, "7") = CDec(HenNewChokuKyotuGenbaGaiTextBoxEx.Text)     ' 共通現場（事業場外）
                _workExpensesDirect1(officeCd, "9") = CDec(HenNewChokuKeihiGaiTextBoxEx.Text)          ' 経費（事業場外）
                _workExpensesDirect1(officeCd, "10") = CDec(HenNewChokuKanzaiHiTextBoxEx.Text)         ' 間材費等
                _workExpensesDirect1(officeCd, "8") = CDec(HenNewChokuGenIppanGaiTextBoxEx.Text)       ' 現場管理費（一般管理費事業間接）
                _workExpensesDirect1(officeCd, "11") = CDec(HenNewChokuMushoKashiKikaiHyoukaTextBoxEx.Text)    ' 無償貸付機械の評価
                _workExpensesDirect1(officeCd, "12") = CDec(HenNewChokuShikyuhinHiTextBoxEx.Text)      ' 支給品費
                _workExpensesDirect1(officeCd, "13") = CDec(HenNewChokuShikyuhinHiKounyuTextBoxEx.Text)    ' 支給品費
                _workExpensesDirect1(officeCd, "14") = CDec(HenNewChokuShikyuhinHiKanzaiTextBoxEx.Text)     ' 支給品費
                _workExpensesCommon1(officeCd, "15") = CDec(HenNewJigyoSonshituBoushiShisetuHiTextBoxEx.Text) ' 工事損失防止措置等
                _workExpensesCommon1(officeCd, "16") = CDec(HenNewJigyoGenIppanGaiTextBoxEx.Text)    ' 現場管理費（一般管理費等）事業附帯
                _workExpensesCommon1(officeCd, "17") = CDec(HenNewJigyoKeihiGaiTextBoxEx.Text)         ' 経費（事業場外）
                _workExpensesCommon1(officeCd, "18") = CDec(HenNewJigyoSikyuTextBoxEx.Text)            ' 支給品費
                _workExpensesCommon1(officeCd, "19") = CDec(HenNewOtherSummaryTextBoxEx.Text)          ' その他内容
                _workExpensesCommon1(officeCd, "20") = CDec(HenNewOtherShobunHiTextBoxEx.Text)         ' 処分費等
                _workExpensesCommon1(officeCd, "21") = CDec(HenNewOtherGenbaKanriHiTextBoxEx.Text)     ' 現場管理費
                _workExpensesCommon1(officeCd, "22") = CDec(HenNewOtherKeihiGaiTextBoxEx.Text)         ' 経費（事業場外）
                _workExpensesCommon1(officeCd, "23") = CDec(HenNewOtherShikyuHinHiOtherTextBoxEx.Text)     ' 支給品費
                _workExpensesCommon1(officeCd, "24") = CDec(HenNewOtherIkkatuKeijyoTextBoxEx.Text)    '一括計上

                ' 中計
                _workExpensesDirect1(officeCd, "4") = CDec(_workAllChoku1(officeCd) - _workExpensesDirect1(officeCd, "5") - _workExpensesDirect1(officeCd, "6") - _workExpensesDirect1(officeCd, "7") - _workExpensesDirect1(officeCd, "8") - _workExpensesDirect1(officeCd, "9") - _workExpensesDirect1(officeCd, "10"))

                ' 当期変動差額工事台帳（除く処理済）
                officeCd = "7"
                ' Code "7" reads nothing from the screen. Each entry is the sum of the same key
                ' under codes "2" and "3"; for example, direct totals of 400 and 600 give 1000.
                ' Its subtotal, recomputed after the sums, equals the two input subtotals added
                ' together, because subtraction distributes over the sums. For example, 300 + 450
                ' gives 750 either way.
                _workAllChoku1(officeCd) = CDec(_workAllChoku1("2")) + CDec(_workAllChoku1("3"))                                  ' 合計_期首変更後変動差額構成工事台帳_直工費、新規着工高受注工事台帳_直工費
                ' Each deduction key is summed separately rather than summing the input subtotals.
                ' The individual keys of code "7" therefore stay available alongside its subtotal.
                _workExpensesDirect1(officeCd, "5") = CDec(_workExpensesDirect1("2", "5") + _workExpensesDirect1("3", "5"))      ' 合計_期首変更後変動差額構成工事台帳_処分有価売却、新規着工高受注工事台帳_処分有価売却
                _workExpensesDirect1(officeCd, "6") = CDec(_workExpensesDirect1("2", "6") + _workExpensesDirect1("3", "6"))      ' 合計_期首変更後変動差額構成工事台帳_共通仮設（事業場外）、新規着工高受注工事台帳_共通仮設（事業場外）
                _workExpensesDirect1(officeCd, "7") = CDec(_workExpensesDirect1("2", "7") + _workExpensesDirect1("3", "7"))      ' 合計_期首変更後変動差額構成工事台帳_共通現場（事業場外）、新規着工高受注工事台帳_共通現場（事業場外）
                _workExpensesDirect1(officeCd, "9") = CDec(_workExpensesDirect1("2", "9") + _workExpensesDirect1("3", "9"))      ' 合計_期首変更後変動差額構成工事台帳_経費（事業場外）、新規着工高受注工事台帳_経費（事業場外）
                _workExpensesDirect1(officeCd, "10") = CDec(_workExpensesDirect1("2", "10") + _workExpensesDirect1("3", "10"))    ' 合計_期首変更後変動差額構成工事台帳_間材費等、新規着工高受注工事台帳_間材費等
                _workExpensesDirect1(officeCd, "8") = CDec(_workExpensesDirect1("2", "8") + _workExpensesDirect1("3", "8"))      ' 合計_期首変更後変動差額構成工事台帳_現場管理費（一般管理費事業間接）、新規着工高受注工事台帳_現場管理費（一般管理費事業間接）
                _workExpensesDirect1(officeCd, "11") = CDec(_workExpensesDirect1("2", "11") + _workExpensesDirect1("3", "11"))    ' 合計_期首変更後変動差額構成工事台帳_無償貸付機械の評価、新規着工高受注工事台帳_無償貸付機械の評価
                _workExpensesDirect1(officeCd, "12") = CDec(_workExpensesDirect1("2", "12") + _workExpensesDirect1("3", "12"))    ' 合計_期首変更後変動差額構成工事台帳_支給品費、新規着工高受注工事台帳_支給品費
                ' Keys "11" to "14" are carried into the total as well, even though they play no
                ' part in the subtotal.
                _workExpensesDirect1(officeCd, "13") = CDec(_workExpensesDirect1("2", "13") + _workExpensesDirect1("3", "13"))    ' 合計_期首変更後変動差額構成工事台帳_支払品費（購入）、新規着工高受注工事台帳_支給品費（購入）
                _workExpensesDirect1(officeCd, "14") = CDec(_workExpensesDirect1("2", "14") + _workExpensesDirect1("3", "14"))    ' 合計_期首変更後変動差額構成工事台帳_支払品費（管理）、新規着工高受注工事台帳_支給品費（管理）
                ' The common-table keys for code "7" are summed the same way, key by key, from
                ' codes "2" and "3" of _workExpensesCommon1.
                _workExpensesCommon1(officeCd, "15") = CDec(_workExpensesCommon1("2", "15") + _workExpensesCommon1("3", "15"))     ' 合計_期首変更後変動差額構成工事台帳_工事損失防止措置等（事業場外）、新規着工高受注工事台帳_工事損失防止措置等（事業場外）
                _workExpensesCommon1(officeCd, "16") = CDec(_workExpensesCommon1("2", "16") + _workExpensesCommon1("3", "16"))     ' 合計_期首変更後変動差額構成工事台帳_現場管理費（一般管理費等）事業附帯、新規着工高受注工事台帳_現場管理費（一般管理費等）事業附帯
                _workExpensesCommon1(officeCd, "17") = CDec(_workExpensesCommon1("2", "17") + _workExpensesCommon1("3", "17"))     ' 合計_期首変更後変動差額構成工事台帳_経費（事業場外）、新規着工高受注工事台帳_経費（事業場外）
                _workExpensesCommon1(officeCd, "18") = CDec(_workExpensesCommon1("2", "18") + _workExpensesCommon1("3", "18"))     ' 合計_期首変更後変動差額構成工事台帳_支給品費、新規着工高受注工事台帳_支給品費
                _workExpensesCommon1(officeCd, "19") = CDec(_workExpensesCommon1("2", "19") + _workExpensesCommon1("3", "19"))     ' 合計_期首変更後変動差額構成工事台帳_その他内容、新規着工高受注工事台帳_その他内容
                _workExpensesCommon1(officeCd, "20") = CDec(_workExpensesCommon1("2", "20") + _workExpensesCommon1("3", "20"))     ' 合計_期首変更後変動差額構成工事台帳_処分費等、新規着工高受注工事台帳_処分費等
                _workExpensesCommon1(officeCd, "21") = CDec(_workExpensesCommon1("2", "21") + _workExpensesCommon1("3", "21"))     ' 合計_期首変更後変動差額構成工事台帳_現場管理費、新規着工高受注工事台帳_現場管理費
                _workExpensesCommon1(officeCd, "22") = CDec(_workExpensesCommon1("2", "22") + _workExpensesCommon1("3", "22"))     ' 合計_期首変更後変動差額構成工事台帳_経費（事業場外）、新規着工高受注工事台帳_経費（事業場外）
                _workExpensesCommon1(officeCd, "23") = CDec(_workExpensesCommon1("2", "23") + _workExpensesCommon1("3", "23"))     ' 合計_期首変更後変動差額構成工事台帳_支給品費、新規着工高受注工事台帳_支給品費
                ' Key "24" closes the common table for code "7", so every key from "15" to "24" of
                ' this code depends on the screen values of codes "2" and "3".
                _workExpensesCommon1(officeCd, "24") = CDec(_workExpensesCommon1("2", "24") + _workExpensesCommon1("3", "24"))    ' 合計_期首変更後変動差額構成工事台帳_一括計上、新規着工高受注工事台帳_一括計上

                ' 中計
                _workExpensesDirect1(officeCd, "4") = CDec(_workAllChoku1(officeCd) - _workExpensesDirect1(officeCd, "5") - _workExpensesDirect1(officeCd, "6") - _workExpensesDirect1(officeCd, "7") - _workExpensesDirect1(officeCd, "8") - _workExpensesDirect1(officeCd, "9") - _workExpensesDirect1(officeCd, "10"))

                ' 当期変動差額工事台帳(除く処理済)計
                officeCd = "8"
                ' Code "8" adds codes "5" and "6" key by key, whatever the trailing labels name.
                ' Like code "7", it reads only the work tables, so it depends on both blocks above
                ' having run earlier in this call.
                _workAllChoku1(officeCd) = CDec(_workAllChoku1("5")) + CDec(_workAllChoku1("6"))                                   ' 合計_変更請負工事_直工費、変更着工工事_直工費）
                ' If a value in code "5" or "6" was left over from an earlier call because of a
                ' failure, it would pass into this sum unchanged. Here, though, those codes were
                ' written just above.
                _workExpensesDirect1(officeCd, "5") = CDec(_workExpensesDirect1("5", "5") + _workExpensesDirect1("6", "5"))      ' 合計_変更請負工事_処分有価売却、新規着工高受注工事台帳_処分有価売却
                _workExpensesDirect1(officeCd, "6") = CDec(_workExpensesDirect1("5", "6") + _workExpensesDirect1("6", "6"))      ' 合計_変更請負工事_共通仮設（事業場外）、新規着工高受注工事台帳_共通仮設（事業場外）
                _workExpensesDirect1(officeCd, "7") = CDec(_workExpensesDirect1("5", "7") + _workExpensesDirect1("6", "7"))      ' 合計_変更請負工事_共通現場（事業場外）、新規着工高受注工事台帳_共通現場（事業場外）
                _workExpensesDirect1(officeCd, "9") = CDec(_workExpensesDirect1("5", "9") + _workExpensesDirect1("6", "9"))      ' 合計_変更請負工事_経費（事業場外）、新規着工高受注工事台帳_経費（事業場外）
                _workExpensesDirect1(officeCd, "10") = CDec(_workExpensesDirect1("5", "10") + _workExpensesDirect1("6", "10"))    ' 合計_変更請負工事_間材費等、新規着工高受注工事台帳_間材費等
                _workExpensesDirect1(officeCd, "8") = CDec(_workExpensesDirect1("5", "8") + _workExpensesDirect1("6", "8"))      ' 合計_変更請負工事_現場管理費（一般管理費事業間接）、新規着工高受注工事台帳_現場管理費（一般管理費事業間接）
                _workExpensesDirect1(officeCd, "11") = CDec(_workExpensesDirect1("5", "11") + _workExpensesDirect1("6", "11"))    ' 合計_変更請負工事_無償貸付機械の評価、新規着工高受注工事台帳_無償貸付機械の評価
                _workExpensesDirect1(officeCd, "12") = CDec(_workExpensesDirect1("5", "12") + _workExpensesDirect1("6", "12"))    ' 合計_変更請負工事_支給品費、新規着工高受注工事台帳_支給品費
                _workExpensesDirect1(officeCd, "13") = CDec(_workExpensesDirect1("5", "13") + _workExpensesDirect1("6", "13"))    ' 合計_変更請負工事_支払品費（購入）、新規着工高受注工事台帳_支給品費（購入）
                _workExpensesDirect1(officeCd, "14") = CDec(_workExpensesDirect1("5", "14") + _workExpensesDirect1("6", "14"))    ' 合計_変更請負工事_支払品費（管理）、新規着工高受注工事台帳_支給品費（管理）
                ' The common keys for code "8" also come only from codes "5" and "6", with the
                ' same key on both sides of each sum.
                _workExpensesCommon1(officeCd, "15") = CDec(_workExpensesCommon1("5", "15") + _workExpensesCommon1("6", "15"))     ' 合計_変更請負工事_工事損失防止措置等（事業場外）、新規着工高受注工事台帳_工事損失防止措置等（事業場外）
                _workExpensesCommon1(officeCd, "16") = CDec(_workExpensesCommon1("5", "16") + _workExpensesCommon1("6", "16"))     ' 合計_変更請負工事_現場管理費（一般管理費等）事業附帯、新規着工高受注工事台帳_現場管理費（一般管理費等）事業附帯
                _workExpensesCommon1(officeCd, "17") = CDec(_workExpensesCommon1("5", "17") + _workExpensesCommon1("6", "17"))     ' 合計_変更請負工事_経費（事業場外）、新規着工高受注工事台帳_経費（事業場外）
                _workExpensesCommon1(officeCd, "18") = CDec(_workExpensesCommon1("5", "18") + _workExpensesCommon1("6", "18"))     ' 合計_変更請負工事_支給品費、新規着工高受注工事台帳_支給品費
                _workExpensesCommon1(officeCd, "19") = CDec(_workExpensesCommon1("5", "19") + _workExpensesCommon1("6", "19"))     ' 合計_変更請負工事_その他内容、新規着工高受注工事台帳_その他内容
                _workExpensesCommon1(officeCd, "20") = CDec(_workExpensesCommon1("5", "20") + _workExpensesCommon1("6", "20"))     ' 合計_変更請負工事_処分費等、新規着工高受注工事台帳_処分費等
                _workExpensesCommon1(officeCd, "21") = CDec(_workExpensesCommon1("5", "21") + _workExpensesCommon1("6", "21"))     ' 合計_変更請負工事_現場管理費、新規着工高受注工事台帳_現場管理費
                _workExpensesCommon1(officeCd, "22") = CDec(_workExpensesCommon1("5", "22") + _workExpensesCommon1("6", "22"))     ' 合計_変更請負工事_経費（事業場外）、新規着工高受注工事台帳_経費（事業場外）
                _workExpensesCommon1(officeCd, "23") = CDec(_workExpensesCommon1("5", "23") + _workExpensesCommon1("6", "23"))     ' 合計_変更請負工事_支給品費、新規着工高受注工事台帳_支給品費
                ' This is the last key of code "8". Its subtotal follows, and it equals the
                ' subtotals of codes "5" and "6" added together.
                _workExpensesCommon1(officeCd, "24") = CDec(_workExpensesCommon1("5", "24") + _workExpensesCommon1("6", "24"))     ' 合計_変更請負工事_一括計上、新規着工高受注工事台帳_一括計上

                ' 中計
                _workExpensesDirect1(officeCd, "4") = CDec(_workAllChoku1(officeCd) - _workExpensesDirect1(officeCd, "5") - _workExpensesDirect1(officeCd, "6") - _workExpensesDirect1(officeCd, "7") - _workExpensesDirect1(officeCd, "8") - _workExpensesDirect1(officeCd, "9") - _workExpensesDirect1(officeCd, "10"))

            Catch ex As Exception
                ' The exception is logged before it leaves the method. Nothing is rolled back, so
                ' entries written before the failure stay in the work tables.
                Logger.WriteError(ex)
                ' The caught exception is passed on to the caller after logging, so a bad entry
                ' stops whatever operation called this method.
                Throw ex
            Finally

            End Try

        End Sub

        ''' <summary>
        ''' 基本情報スクリーン表示内容をエンティティに設定
        ''' （C0240/C0260/C0290 の同名処理を、この画面の項目で行う）
        ''' </summary>
        Private Sub SetDisplayHeaderToWork()
            ' The entity is first reassigned from SetConstructionBaseInformation, and only then
            ' are screen values copied in. Copying first would lose those values when the entity
            ' is replaced, so the order must stay as it is.
            Try
                ' 画面にない項目（工種・年度・単価適用日など）は工事データから（C0290 と同じ）
                _workExpensesBasic = SetConstructionBaseInformation(construction)
                ' The construction number comes from a label rather than an input control. The
                ' other header fields come from text boxes and combo boxes.
                _workExpensesBasic.ConstructionNumber = KojiNbrLabelEx1.Text
                _workExpensesBasic.FirstOrChange = TosyoHenkoComboBoxEx.SelectedValue
                ' Text and SelectedValue are copied as they are, without the CDec step that
                ' SetDisplayToWork applies to amounts.
                _workExpensesBasic.KojiName = KojiNameTextBoxEx.Text
                _workExpensesBasic.KojiPlace = KojiGenbaTextBoxEx.Text
                _workExpensesBasic.ShohiZei = SyohiZeiTextBoxEx.Text
                _workExpensesBasic.OrderOrgan = HatKikanComboBoxEx.SelectedValue
                _workExpensesBasic.BeforPayRate = MaeKinRituTextBoxEx.Text
                _workExpensesBasic.JikiHosei = JikiHoseiTextBoxEx.Text
                _workExpensesBasic.TeichoHeight = TeityoTextBoxEx.Text
                _workExpensesBasic.NumberOfChange = KaisuTextBoxEx.Text
                _workExpensesBasic.Hosyo = HosyoHohoComboBoxEx.SelectedValue
                ' This combo box and the two week-correction boxes pass SelectedValue through
                ' Parse.ToString with False as the second argument before storing it. The other
                ' combo boxes are assigned directly.
                _workExpensesBasic.ImageUp = Tortalix.Standard.Utilities.Parse.ToString(ImageUpComboBoxEx.SelectedValue, False)
                _workExpensesBasic.TyokkinRakusatsuRate = TyokkinRakusatuRitTextBoxEx.Text
                ' The work category comes from _initData, not from a control on this screen, so
                ' the user cannot change it here.
                _workExpensesBasic.WorkKubun = _initData.WorkKubun
                _workExpensesBasic.WeekCorrectionFirst = Tortalix.Standard.Utilities.Parse.ToString(DayOffTouComboBoxEx.SelectedValue, False)
                _workExpensesBasic.WeekCorrectionChange = Tortalix.Standard.Utilities.Parse.ToString(DayOffHenComboBoxEx.SelectedValue, False)
                ' These two calls come last, so they receive the entity after every header field
                ' has been copied in, including both week-correction values. Each call is handed
                ' the entity itself rather than separate values.
                CommonDocumentPrint.GetSyukyuHosei(_workExpensesBasic)
                CommonDocumentPrint.GetIctRate(_workExpensesBasic)
            Catch ex As Exception
                Logger.WriteError(ex)
                ' A bare Throw rethrows the same exception after logging it, keeping its original
                ' stack trace. The entity may be partly filled at that point.
                Throw
            End Try
        End Sub

#End Region


    End Class

End Namespace
