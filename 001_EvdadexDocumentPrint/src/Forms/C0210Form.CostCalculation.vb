' Builds the chain of cost totals for the estimate printout from the per-slot `_Expense` entries,
' the header data and the screen selections. It works in a fixed order: common cost, capped
' disposal expense, common temporary cost, site-environment cost, net construction cost, site
' management, construction cost, general administration, then guarantee cost and the adjustment.
' Each rate amount is computed by passing the shared `condition` entity and a fresh target entity
' to `CalcExpenseRatio`, and each result feeds the next stage through form fields. A separate
' check warns about rows whose type numbers are unset and returns whether input may proceed.
Imports Evdadex.Common
Imports Evdadex.Common.DocumentPrint
Imports Tortalix.Standard
Imports Tortalix.Standard.Utilities
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Controls
Imports Evdadex.Operation.OriginalFunctions
Imports Evdadex.DocumentPrint.Utility
Imports Evdadex.DocumentPrint.Entities

Namespace Forms
Partial Public Class C0210Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    ''' <summary>
    ''' 処分関連の費用合計を集計します。</summary>
    ''' <remarks></remarks>
    Private Sub CalcDisposalCost()

        ' `condition` starts from the header and carries the screen selections set below. It is
        ' the same conditions object handed to every rate call, while each rate result comes back
        ' in its own target entity.
        Dim condition As DocumentPrintEntity = _Header.DeepCopy

        Try

            '--処分関連費用集計--
            _SumChokohi = _Expense(0).TotalExpense      '長期工事費
            ' Slot 0 supplies both the long-term construction total and the disposal cost, and
            ' slot 1 supplies the direct business-loss total.
            _SumJigyoSon = _Expense(1).TotalExpense     '事業損失(直接)
            _SumSyobunhi = _Expense(0).DisposalCost     '処分費

            ' _Expense needs at least 11 entries, because this step reads the combined slot and a later
            ' step reads index 9.
            Dim DisposalCost_1_30 As Decimal = _Expense(CombinedSlot).DisposalCost '一般廃棄物処分費　除く運搬

            '共通部分計算処理は「共通部分計算処理.doc」を参照

            '共通種別
            If _initData.WorkKubun = EstimateDivisions.HalfRad.ToString("D") Then
                '工事区分が半径拡張の場合
                _KyotuSyobun = _SumChokohi _
                             - _SumSyobunhi _
                             + _SumJigyoSon _
                             - TC(_Expense(0).PipeMaterialCost / 2, 1) _
                             + _Expense(0).FreeLoanMachine _
                             + _Expense(0).SupplyCosts_General _
                             + TC(_Expense(0).SupplyCosts_PipeMateria / 2, 1) _
                             + _Expense(1).FreeLoanMachine _
                             + _Expense(1).SupplyCosts_General _
                             - _Expense(0).CommonTemporaryEx _
                             - _Expense(0).SiteManagementCostsEx _
                             - _Expense(0).ExpensesEx _
                             - _Expense(1).CommonTemporaryEx _
                             - _Expense(1).SiteManagementCostsEx _
                             - _Expense(1).ExpensesEx
            Else
                ' Unlike the half-radius branch, this branch adds slot 0's pipe-material supply in
                ' full and subtracts no pipe-material cost. In both branches, slot 1 contributes
                ' no pipe-material terms.
                _KyotuSyobun = _SumChokohi _
                             - _SumSyobunhi _
                             + _SumJigyoSon _
                             + _Expense(0).FreeLoanMachine _
                             + _Expense(0).SupplyCosts_General _
                             + _Expense(0).SupplyCosts_PipeMateria _
                             + _Expense(1).FreeLoanMachine _
                             + _Expense(1).SupplyCosts_General _
                             - _Expense(0).CommonTemporaryEx _
                             - _Expense(0).SiteManagementCostsEx _
                             - _Expense(0).ExpensesEx _
                             - _Expense(1).CommonTemporaryEx _
                             - _Expense(1).SiteManagementCostsEx _
                             - _Expense(1).ExpensesEx
            End If

            '処分経費
            If _Header.OrderOrgan = "11" Or _Header.OrderOrgan = "12" Then
                '機関区分が環境省の場合
                Dim TotalDC As Decimal = _SumChokohi _
                                       - _SumSyobunhi _
                                       + _Expense(0).FreeLoanMachine _
                                       + _Expense(0).SupplyCosts_General _
                                       + _Expense(0).SupplyCosts_PipeMateria _
                                       - _Expense(0).CommonTemporaryEx _
                                       - _Expense(0).SiteManagementCostsEx _
                                       - _Expense(0).ExpensesEx

                ' This is the 3% rule in cost form. S <= 3K/97 is the same as S/(K+S) <= 0.03.
                ' Example: K = 9,700,000 gives a limit of 300,000, so S = 200,000 is kept as is,
                ' while S = 500,000 is cut to 300,000.
                If _SumSyobunhi + DisposalCost_1_30 <= 3 * _KyotuSyobun / 97 Then
                    _SyobunKeihi = _SumSyobunhi + DisposalCost_1_30
                Else
                    ' `Int` drops the fraction from the capped amount, so the disposal expense is
                    ' a whole number whenever the cap applies.
                    _SyobunKeihi = Int(TC(3 * _KyotuSyobun / 97, 1))
                End If

            Else
                ' The ratio test gives the same result as the other branch, but it divides by K+S.
                ' If that sum is zero, the Decimal division throws, and the error is logged and
                ' rethrown below. Example: K = 9,700,000 and S = 500,000 give a ratio of about
                ' 0.049, so the cap 10,200,000 × 0.03 = 306,000 applies.
                If (_SumSyobunhi + DisposalCost_1_30) / (_KyotuSyobun + _SumSyobunhi + DisposalCost_1_30) <= 0.03 Then
                    _SyobunKeihi = _SumSyobunhi + DisposalCost_1_30
                Else
                    _SyobunKeihi = Int((_KyotuSyobun + _SumSyobunhi + DisposalCost_1_30) * 0.03)
                End If
            End If

            '上限
            If _SyobunKeihi > 30000000 Then
                ' The absolute ceiling is applied after either percentage rule, so it wins even
                ' when the raw disposal amount passed the 3% test.
                _SyobunKeihi = 30000000 ' 3000万
            End If

            ' These three selections are written into `condition` before it is passed to
            ' `GetSyukyuHosei` and `GetIctRate`, so those calls and every later rate call receive
            ' the current screen choices.
            condition.FirstOrChange = Parse.ToString(TosyoHenkoComboBoxEx.SelectedValue, False)
            condition.WeekCorrectionFirst = Parse.ToString(DayOffTouComboBoxEx.SelectedValue, False)
            condition.WeekCorrectionChange = Parse.ToString(DayOffHenComboBoxEx.SelectedValue, False)

            Call CommonDocumentPrint.GetSyukyuHosei(condition)
            Call CommonDocumentPrint.GetIctRate(condition)

            '共通仮設
            _KyotuKasetu = _KyotuSyobun + _SyobunKeihi

            '率分
#Region "率分"
            ' Each rate calculation uses a fresh entity. Its money and rate targets are the same
            ' amount and `FirstOrChange` is 1. The rate kind is selected by the string code, here
            ' "1", and the amount is read back from `Costs`.
            Dim kyotuKasetuRitsubun As New DocumentPrintEntity
            kyotuKasetuRitsubun.FirstOrChange = 1
            kyotuKasetuRitsubun.TargetAmountForMoney = _KyotuKasetu
            kyotuKasetuRitsubun.TargetAmountForRate = kyotuKasetuRitsubun.TargetAmountForMoney
            Call CommonDocumentPrint.CalcExpenseRatio(condition, kyotuKasetuRitsubun, "1", kyotuKasetuRitsubun.TargetAmountForRate, 0)
            _Kyotu_Ritubun = kyotuKasetuRitsubun.Costs
#End Region

            '現場環境
            If Parse.ToInteger(_Header.ImageUp, False) > 0 Then
                If _initData.WorkKubun = EstimateDivisions.HalfRad.ToString("D") AndAlso HalfRadioButtonEx.Checked Then
                    ' This mirrors the half-radius common cost for slot 0 only: half the
                    ' pipe-material cost is deducted and half the pipe-material supply is added.
                    ' The half-radius radio button must also be checked.
                    _GenbaKankyo = _SumChokohi - _Expense(0).DisposalCost - _Expense(0).CommonTemporaryEx - _Expense(0).SiteManagementCostsEx - _Expense(0).ExpensesEx - TC(_Expense(0).PipeMaterialCost / 2, 1) + _Expense(0).FreeLoanMachine + _Expense(0).SupplyCosts_General + TC(_Expense(0).SupplyCosts_PipeMateria / 2, 1)
                Else
                    _GenbaKankyo = _SumChokohi - _Expense(0).DisposalCost - _Expense(0).CommonTemporaryEx - _Expense(0).SiteManagementCostsEx - _Expense(0).ExpensesEx + _Expense(0).FreeLoanMachine + _Expense(0).SupplyCosts_General + _Expense(0).SupplyCosts_PipeMateria
                End If

                ' The 500,000,000 ceiling is skipped only for type number "5".
                If _initData.TypeNbr <> "5" Then
                    '種別コードが5以外
                    If _GenbaKankyo > 500000000 Then
                        _GenbaKankyo = 500000000
                    End If
                End If
            End If

            '率分
#Region "率分"
            Dim genbaKankyoRitsubun As New DocumentPrintEntity
            genbaKankyoRitsubun.FirstOrChange = 1
            genbaKankyoRitsubun.TargetAmountForMoney = _GenbaKankyo
            genbaKankyoRitsubun.TargetAmountForRate = genbaKankyoRitsubun.TargetAmountForMoney
            ' Rate kind "4" is used for the site-environment amount.
            Call CommonDocumentPrint.CalcExpenseRatio(condition, genbaKankyoRitsubun, "4", genbaKankyoRitsubun.TargetAmountForRate, 0)
            _Genba_Ritubun = genbaKankyoRitsubun.Costs
#End Region

            ' The common cost base comes only from `TotalExpense` values, so no rate amount is
            ' counted twice here.
            Dim gentenHitoorsu As Decimal = 0
            ' This is the total of slot 1 and the combined slot. It forms the base of the common
            ' cost.
            gentenHitoorsu = _Expense(1).TotalExpense + Me._Expense(CombinedSlot).TotalExpense

            '共通費
            If Me.ImageUpComboBoxEx.SelectedValue = "0" Then
                ' This branch depends on the `ImageUpComboBoxEx` selection, not on
                ' `_Header.ImageUp`. With "0", the site-environment rate amount is computed but
                ' left out of the common cost.
                _SumKyotuhi = gentenHitoorsu + Me._Kyotu_Ritubun
            Else
                _SumKyotuhi = gentenHitoorsu + Me._Kyotu_Ritubun + Me._Genba_Ritubun
            End If

            '純工事費
            _JunKojihi = _SumChokohi + _SumKyotuhi

            '現場管理
            Dim GenbaKanri_SiteManagementCostsEx As Decimal = 0
            Dim EneralAdministrativeEx As Decimal = 0
            Dim SumGenbakanri As Decimal = 0
            ' Slots 0 to 8 are summed here, and slot 9 is used separately in the adjustment call.
            ' `ExpensesEx` and `EneralAdministrativeEx` go into both deduction totals, because the
            ' site-management base and the general-administration base each exclude them.
            For i As Integer = 0 To 8
                GenbaKanri_SiteManagementCostsEx = GenbaKanri_SiteManagementCostsEx _
                 + _Expense(i).SiteManagementCostsEx _
                 + _Expense(i).ExpensesEx _
                 + _Expense(i).EneralAdministrativeEx

                EneralAdministrativeEx = EneralAdministrativeEx _
                 + _Expense(i).ExpensesEx _
                 + _Expense(i).EneralAdministrativeEx

                SumGenbakanri = SumGenbakanri _
                 + _Expense(i).FreeLoanMachine _
                 + _Expense(i).SupplyCosts_General _
                 + _Expense(i).SupplyCosts_Digits _
                 + _Expense(i).SupplyCosts_PipeMateria
            Next

            Dim SupplyCosts_PipeMateria As Decimal = 0

            If _initData.WorkKubun = EstimateDivisions.HalfRad.ToString("D") Then
                ' For half-radius work, half of slot 0's pipe-material cost plus its pipe-material
                ' supply is removed from the site-management base.
                SupplyCosts_PipeMateria += TC((_Expense(0).PipeMaterialCost + _Expense(0).SupplyCosts_PipeMateria) / 2, 1)

                ' The raw disposal amounts are replaced by the capped disposal expense. The
                ' excluded site-management items are removed and the loaned-equipment and supply
                ' amounts are added back before the rate is applied.
                _GenbaKanri = _JunKojihi _
                 - _SumSyobunhi _
                 - DisposalCost_1_30 _
                 + _SyobunKeihi _
                 - GenbaKanri_SiteManagementCostsEx _
                 + SumGenbakanri _
                 - SupplyCosts_PipeMateria
            Else
                ' Setting this to zero makes the non-half-radius formula below the same as the
                ' half-radius one without the pipe-material deduction.
                SupplyCosts_PipeMateria = 0

                _GenbaKanri = _JunKojihi _
                 - _SumSyobunhi _
                 - DisposalCost_1_30 _
                 + _SyobunKeihi _
                 - GenbaKanri_SiteManagementCostsEx _
                 + SumGenbakanri _
                 - SupplyCosts_PipeMateria
            End If

            '現場管理(率分)
            Dim genbaKanriRitsubun As New DocumentPrintEntity
            genbaKanriRitsubun.FirstOrChange = 1
            genbaKanriRitsubun.TargetAmountForMoney = _GenbaKanri
            genbaKanriRitsubun.TargetAmountForRate = genbaKanriRitsubun.TargetAmountForMoney
            ' Rate kind "2" is used for site management, and its result is added to the net
            ' construction cost to give the construction cost.
            Call CommonDocumentPrint.CalcExpenseRatio(condition, genbaKanriRitsubun, "2", genbaKanriRitsubun.TargetAmountForRate, 0)
            _GenKanri_Ritubun = genbaKanriRitsubun.Costs

            '工事原価
            _KojiGenka = _JunKojihi + _GenKanri_Ritubun

            '一般管理費等
            _IpanKanrihi = _KojiGenka _
                 - _SumSyobunhi _
                 - DisposalCost_1_30 _
                 + _SyobunKeihi _
                 - EneralAdministrativeEx

            '一般管理費(率分)
            Dim ipanRitsubun As New DocumentPrintEntity
            ipanRitsubun.FirstOrChange = 1
            ipanRitsubun.TargetAmountForMoney = _IpanKanrihi
            ipanRitsubun.TargetAmountForRate = ipanRitsubun.TargetAmountForMoney
            ' Rate kind "3" is used for general administration.
            Call CommonDocumentPrint.CalcExpenseRatio(condition, ipanRitsubun, "3", ipanRitsubun.TargetAmountForRate, 0)
            _Ipan_Ritubun = ipanRitsubun.Costs

            '保証費
            Dim KeiyakuKisochin_Cost As Decimal = 0
            Dim Nyuryoku_Day As String = String.Empty
            ' The guarantee amount is based on `_IpanKanrihi`, the base before the rate is
            ' applied. It is computed with the form's database connection name.
            _Keiyaku_Ritubun = CommonDocumentPrint.GetHosyohi(_Header, _IpanKanrihi, KeiyakuKisochin_Cost, Nyuryoku_Day, MyBase.DatabaseConnectionName)

            ' Empty text means a price of 0. Non-numeric text makes `CDec` throw, and the error is
            ' logged and rethrown.
            If KojiKakakuTouTextBoxEx.Text.Equals(String.Empty) = False Then
                _KojiKakaku = CDec(KojiKakakuTouTextBoxEx.Text)
            Else
                _KojiKakaku = 0
            End If

            '一般管理費等の調整額
            CommonDocumentPrint.IPankanrihikeisan(condition, _KojiGenka, _Ipan_Ritubun, _Keiyaku_Ritubun, _Ipan_Cyosei, _Kojihi_Marume, _KojiKakaku, _Expense(9).TotalExpense)

            '補正後一般管理費
            _Hosei_Ipan = _Ipan_Cyosei

        Catch e As Exception
            ' The error is logged and then rethrown to the caller. Fields assigned before the
            ' failure keep their new values.
            Logger.WriteError(e)
            Throw e

        End Try

    End Sub

    ''' <summary>
    ''' 種別／行Ｎｏエラーチェック</summary>
    ''' <remarks></remarks>
    Private Function CheckSyubetsuCode() As Boolean

        Try

            ' The estimate object is built from the work division, type number and construction
            ' number. `Using` disposes it on every exit, including the early `Return False`.
            Using pce As PrintConstructionEstimate = New PrintConstructionEstimate(_initData.WorkKubun, _initData.TypeNbr, _initData.ConstructionNumber, Nothing, 0, 0)

                Dim err1, err2 As List(Of Integer)
                err1 = Nothing
                err2 = Nothing

                ' A True result means problem rows were found. The two lists hold the row numbers
                ' for the direct construction cost section and the common temporary cost section.
                If pce.IsCheckCommonCodeInput(err1, err2) = True Then

                    Dim msglist As New List(Of String)

                    ' Each section gets its own message line listing its rows separated by commas.
                    ' A section with no problem rows adds nothing.
                    If err1.Count > 0 Then msglist.Add(String.Format("{0}の{1}行目の種別番号が未設定か未完了の単価表があります。", "直接工事費", String.Join(",", err1.ToArray)))
                    If err2.Count > 0 Then msglist.Add(String.Format("{0}の{1}行目の種別番号が未設定か未完了の単価表があります。", "共通仮設費", String.Join(",", err2.ToArray)))

                    ' The lines are joined with CRLF into one warning dialog, and the check then
                    ' reports failure.
                    Messenger.Show(Me, Messenger.MessageTypes.Warning, String.Join(vbCrLf, msglist.ToArray))

                    Return False

                End If

            End Using
        Catch e As Exception
            ' Errors are logged and rethrown, so the caller gets an exception rather than a False
            ' result.
            Logger.WriteError(e)
            Throw e

        End Try

        ' True is returned only when the estimate check flagged no problem rows.
        Return True
    End Function

End Class
End Namespace
