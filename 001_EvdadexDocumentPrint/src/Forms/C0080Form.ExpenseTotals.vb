Option Explicit On

Imports System.Data.SqlClient
Imports Tortalix.Standard.Data
Imports Evdadex.Common
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Entities

Namespace Forms
  Partial Public Class C0080Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "プライベート定数"

#End Region

#Region "プライベート変数"

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' コスト内訳書向け処分費集計
    ''' </summary>
    ''' <param name="DetailData"></param>
    ''' <param name="ConstData"></param>
    ''' <param name="KyotuKbn">工種区分</param>
    ''' <remarks></remarks>
    Private Sub SumDisposalCost(ByVal DetailData As DataTable, ByVal ConstData As DataTable, ByVal KyotuKbn As Integer)

      ' Slot index for the current row. It is set only by kousyu_nbr 1 rows and carries over to
      ' later rows, so material and overhead rows land in the slot of the last work row read
      ' before them, or 0 until one is read. A work-row name not in the list below also leaves the
      ' previous slot in place.
      Dim miKoshu As Integer = 0 '工種

      ' Any exception, such as a DBNull kingaku that CDec or the += cannot convert, is caught and
      ' dropped at the end. This leaves _Expense holding whatever had been accumulated up to that
      ' row and gives the caller no error.
      Try
        ' KyotuKbn 0 is the direct-cost pass and touches only slot 0; any other value takes the
        ' indirect path over slots 1 to CombinedSlot.
        If (KyotuKbn = 0) Then
          _Expense(0).KoshuName = "直接工事費"

          For Index As Integer = 0 To 0 Step +1

            _Expense(Index).TotalExpense = 0
            _Expense(Index).Standard = 0
            _Expense(Index).DisposalCost = 0
            _Expense(Index).CommonTemporaryEx = 0
            _Expense(Index).SiteManagementCostsEx = 0
            _Expense(Index).ExpensesEx = 0
            _Expense(Index).OnSiteCosts = 0
            _Expense(Index).PipeMaterialCost = 0
            _Expense(Index).EneralAdministrativeEx = 0
            _Expense(Index).FreeLoanMachine = 0
            _Expense(Index).SupplyCosts_General = 0
            _Expense(Index).SupplyCosts_Digits = 0
            _Expense(Index).SupplyCosts_PipeMateria = 0

          Next

        Else
          ' These names follow the slot numbers chosen by the Select Case on meisyo further down,
          ' so reordering one without the other files amounts under the wrong name.
          _Expense(1).KoshuName = "事業損失防止施設費"
          _Expense(2).KoshuName = "運搬費"
          _Expense(3).KoshuName = "準備費"
          _Expense(4).KoshuName = "技術管理費"
          _Expense(5).KoshuName = "役務費"
          _Expense(6).KoshuName = "安全費"
          _Expense(7).KoshuName = "営繕費"
          _Expense(8).KoshuName = "現場環境改善費"
          _Expense(9).KoshuName = "一括計上価格"
          ' CombinedSlot is 10, so this is the eleventh slot, which holds the roll-up of slots 2 to 8.
          ' _Expense must cover indices 0 to 10.
          _Expense(CombinedSlot).KoshuName = "準備費～現場環境改善費"

          ' OnSiteCosts and Standard are zeroed here too. Nothing in this method adds to
          ' OnSiteCosts, and Standard is recomputed only in the land-improvement step, so for
          ' other work types Standard stays 0 after this call.
          For Index As Integer = 1 To CombinedSlot Step +1

            _Expense(Index).TotalExpense = 0
            _Expense(Index).Standard = 0
            _Expense(Index).DisposalCost = 0
            _Expense(Index).CommonTemporaryEx = 0
            _Expense(Index).SiteManagementCostsEx = 0
            _Expense(Index).ExpensesEx = 0
            _Expense(Index).OnSiteCosts = 0
            _Expense(Index).PipeMaterialCost = 0
            _Expense(Index).EneralAdministrativeEx = 0
            _Expense(Index).FreeLoanMachine = 0
            _Expense(Index).SupplyCosts_General = 0
            _Expense(Index).SupplyCosts_Digits = 0
            _Expense(Index).SupplyCosts_PipeMateria = 0

          Next

        End If

        ' Both stay -1 for any WorkKubun other than general construction and pavement. With -1,
        ' work rows take the Int branch and no material row is ever added.
        Dim iStartKk As Integer = -1
        Dim iEndKk As Integer = -1
        Dim strTaiwa As String = "11"

        ' ToString("D") formats the enum as its decimal number, which is the form WorkKubun is
        ' compared in.
        If (_initData.WorkKubun = EstimateDivisions.GeneralConstruction.ToString("D")) Then '工事区分(一般構造物)
          '対話組合せコード変更 2015/05/11
          strTaiwa = "13" '一般構造物用電工指定
          iStartKk = 3
          iEndKk = 3
        ElseIf (_initData.WorkKubun = EstimateDivisions.Pavement.ToString("D")) Then '工事区分(舗装)
          '対話組合せコード変更 2015/05/11
          strTaiwa = "12" '舗装指定
          ' For pavement the direct pass takes kousyu_nbr 2 rows and the indirect pass takes
          ' kousyu_nbr 1 rows; for general construction both passes take kousyu_nbr 3.
          iStartKk = 2
          iEndKk = 1
        End If

        '旧見積書内訳書からの流用
        For Each DRow As DataRow In DetailData.Rows

          Dim strKeihiKbn As String '内訳書の費目区分
          ' CStr throws on a DBNull keihi_kbn, which ends the whole pass through the empty Catch.
          strKeihiKbn = CStr(DRow.Item("keihi_kbn"))
          Dim strKousyu As String = DRow.Item("kousyu_nbr").ToString

          ' Rows are routed by kousyu_nbr: 1 is work, 2 and 3 are materials, 6 is overhead, and
          ' any other value is skipped. Material amounts are added only when kousyu_nbr equals the
          ' pass's target: for general construction kousyu_nbr 3 counts in both passes, for
          ' pavement kousyu_nbr 2 counts only when KyotuKbn is 0, and with no target nothing is
          ' added.
          If (strKousyu = "1") Then
            '工事
            Dim strMeisyo As String = String.Empty

            ' The direct pass puts every work row into slot 0 whatever its name; the indirect pass
            ' picks the slot from meisyo and accepts three spellings for slot 1.
            If (KyotuKbn = 0) Then
              strMeisyo = "直接工事費"
              miKoshu = 0
            Else

              strMeisyo = DRow.Item("meisyo").ToString

              Select Case strMeisyo
                Case "事業損失防止費", "事業損失防止施設費", "事業損失施設防止費"
                  miKoshu = 1
                Case "運搬費"
                  miKoshu = 2
                Case "準備費"
                  miKoshu = 3
                Case "技術管理費"
                  miKoshu = 4
                Case "役務費"
                  miKoshu = 5
                Case "安全費"
                  miKoshu = 6
                Case "営繕費"
                  miKoshu = 7
                Case "現場環境改善費"
                  miKoshu = 8
                Case "一括計上価格"
                  miKoshu = 9

              End Select

            End If


            ' With no target, each work amount is floored by Int before it is added, e.g. 1234.9
            ' adds 1234 and -0.5 adds -1. With a target, kousyu_nbr is always 1 here, so only the
            ' pavement indirect pass (iEndKk 1) adds, through Function_TP; the other comparisons
            ' are against 2 or 3 and never hold.
            If (iStartKk = -1) Then
              '工事区分によらない場合
              _Expense(miKoshu).TotalExpense += Int(CDec(DRow.Item("kingaku")))
            Else
              '工事区分による場合
              If (KyotuKbn = 0 AndAlso CInt(DRow.Item("kousyu_nbr")) = iStartKk) Then

                '直接工事費
                _Expense(miKoshu).TotalExpense +=
                                                Evdadex.Operation.OriginalFunctions.Function_TP(
                                                strTaiwa, CDec(DRow.Item("kingaku")))

              ElseIf (KyotuKbn = 1 AndAlso CInt(DRow.Item("kousyu_nbr")) = iEndKk) Then

                '間接工事費
                _Expense(miKoshu).TotalExpense +=
                                                Evdadex.Operation.OriginalFunctions.Function_TP(
                                                strTaiwa, CDec(DRow.Item("kingaku")))
              End If

            End If


          ElseIf strKousyu = "2" OrElse strKousyu = "3" Then
            '材料

            If (KyotuKbn = 0 AndAlso CInt(DRow.Item("kousyu_nbr")) = iStartKk) Then

              '直接工事費
              _Expense(miKoshu).TotalExpense +=
                                              Evdadex.Operation.OriginalFunctions.Function_TP(
                                              strTaiwa, CDec(DRow.Item("kingaku")))

            ElseIf (KyotuKbn = 1 AndAlso CInt(DRow.Item("kousyu_nbr")) = iEndKk) Then

              '間接工事費
              _Expense(miKoshu).TotalExpense +=
                                              Evdadex.Operation.OriginalFunctions.Function_TP(
                                              strTaiwa, CDec(DRow.Item("kingaku")))
            End If

          ElseIf strKousyu = "6" Then
            '諸経費

            Dim bukken_nbr1 As String = Tortalix.Standard.CommonFunctions.Substring(strKeihiKbn, 0, 1) '施工条件用コード1
            ' Together with the line above, keihi_kbn is read as single characters at offsets 0 to
            ' 7. The first two characters (bukken) choose the breakdown field below.
            Dim bukken_nbr2 As String = Tortalix.Standard.CommonFunctions.Substring(strKeihiKbn, 1, 1) '施工条件用コード2
            Dim dotyu_nbr1 As String = Tortalix.Standard.CommonFunctions.Substring(strKeihiKbn, 2, 1) '動力消費割増用コード1
            Dim dotyu_nbr2 As String = Tortalix.Standard.CommonFunctions.Substring(strKeihiKbn, 3, 1) '動力消費割増用コード2
            Dim houshu_nbr1 As String = Tortalix.Standard.CommonFunctions.Substring(strKeihiKbn, 4, 1) '法手当割増用コード1
            Dim houshu_nbr2 As String = Tortalix.Standard.CommonFunctions.Substring(strKeihiKbn, 5, 1) '法手当割増用コード2
            Dim hiyokeijyou_nbr1 As String = Tortalix.Standard.CommonFunctions.Substring(strKeihiKbn, 6, 1) '費用計上用コード1
            Dim hiyokeijyou_nbr2 As String = Tortalix.Standard.CommonFunctions.Substring(strKeihiKbn, 7, 1) '費用計上用コード2


            ' Amounts go to the slot chosen by the last work row. Each overhead row adds to at
            ' most one field here, except code 7, which can add to two. A first code of 1, or any
            ' code not listed, adds nothing in this Select.
            Select Case bukken_nbr1
              Case "2"
                '処分費
                _Expense(miKoshu).DisposalCost += DRow.Item("kingaku")

              Case "3"
                'パイプ材料費
                _Expense(miKoshu).PipeMaterialCost += DRow.Item("kingaku")

              ' Code 4 is split by the second character: 1 goes to common temporary, 2 to site
              ' management and 3 to ExpensesEx; any other second character adds nothing.
              Case "4"

                Select Case bukken_nbr2

                  Case "1"
                    '共通仮設費
                    _Expense(miKoshu).CommonTemporaryEx += DRow.Item("kingaku")

                  Case "2"
                    '現場管理費
                    _Expense(miKoshu).SiteManagementCostsEx += DRow.Item("kingaku")

                  Case "3"
                    '事業損失防止
                    _Expense(miKoshu).ExpensesEx += DRow.Item("kingaku")

                End Select

              Case "5"
                _Expense(miKoshu).FreeLoanMachine += DRow.Item("kingaku")

              ' Code 6 is split by the second character: 5 goes to general supply and 6 to
              ' pipe-material supply; other values add nothing.
              Case "6"

                Select Case bukken_nbr2
                  Case "5"
                    '汎用
                    _Expense(miKoshu).SupplyCosts_General += DRow.Item("kingaku")
                  Case "6"
                    'パイプ材料
                    _Expense(miKoshu).SupplyCosts_PipeMateria += DRow.Item("kingaku")
                End Select

              ' The two tests under code 7 are independent, e.g. keihi_kbn 70001101 adds its
              ' amount to both SupplyCosts_Digits and EneralAdministrativeEx.
              Case "7"

                If hiyokeijyou_nbr2 = "1" Then
                  _Expense(miKoshu).SupplyCosts_Digits += DRow.Item("kingaku")
                End If

                If bukken_nbr2 = "0" And houshu_nbr1 = "1" And houshu_nbr2 = "1" Then
                  _Expense(miKoshu).EneralAdministrativeEx += DRow.Item("kingaku")
                End If

            End Select

            ' Rows with first code 1 add nothing above. They are expanded through ConstData
            ' instead when syubetsu_nbr starts with U or T after trimming, and their suryo1
            ' quantity is passed on.
            If bukken_nbr1 = "1" Then
              Dim strSyubetsu As String = CStr(DRow.Item("syubetsu_nbr"))
              ' CDbl runs before the syubetsu test, so a null or non-numeric suryo1 ends the pass
              ' through the Catch even on a row that would otherwise be skipped.
              Dim dblSuryo As Double = CDbl(DRow.Item("suryo1"))

              If Not strSyubetsu.Trim().Equals(String.Empty) AndAlso
                 Tortalix.Standard.CommonFunctions.MatchingValues(strSyubetsu.Trim().Substring(0, 1), New String() {"U", "T"}) Then

                ' Single quotes are doubled so the values sit inside RowFilter string literals.
                ' The common_code side uses the untrimmed syubetsu_nbr, so surrounding spaces must
                ' match the stored code, e.g. "U1 " matches only "U1 ".
                Dim ConstTable As DataTable = (New DataView(ConstData) With {
                  .RowFilter = "common_code = '" & Replace(strSyubetsu, "'", "''") &
                               "' AND hed_taiwa_kumiawase = '" & Replace(DRow.Item("taiwa_kumiawase").ToString(), "'", "''") & "'"
                }).ToTable()

                If ConstTable.Rows.Count > 0 Then
                  ' SumConstructionBreakdown2 is called only when the filter finds at least one
                  ' row. It receives the current slot, the full ConstData and the filtered rows.
                  SumConstructionBreakdown2(miKoshu, ConstData, CDec(dblSuryo), ConstTable)
                End If
              End If
            End If

          End If
        Next

        ' Slots 2 to 8 are summed into CombinedSlot field by field, leaving out Standard and
        ' OnSiteCosts. Slots 2 to 8 are never rounded, so CombinedSlot gets their raw sum, e.g.
        ' 120 + 130 gives 250, and RO later treats that sum as one figure.
        If (KyotuKbn = 1) Then

          '間接工事費準備費～現場環境改善費
          For Index As Integer = 2 To 8
            _Expense(CombinedSlot).TotalExpense += _Expense(Index).TotalExpense
            _Expense(CombinedSlot).DisposalCost += _Expense(Index).DisposalCost
            _Expense(CombinedSlot).PipeMaterialCost += _Expense(Index).PipeMaterialCost
            _Expense(CombinedSlot).CommonTemporaryEx += _Expense(Index).CommonTemporaryEx
            _Expense(CombinedSlot).SiteManagementCostsEx += _Expense(Index).SiteManagementCostsEx
            _Expense(CombinedSlot).ExpensesEx += _Expense(Index).ExpensesEx
            _Expense(CombinedSlot).EneralAdministrativeEx += _Expense(Index).EneralAdministrativeEx
            _Expense(CombinedSlot).FreeLoanMachine += _Expense(Index).FreeLoanMachine
            _Expense(CombinedSlot).SupplyCosts_General += _Expense(Index).SupplyCosts_General
            _Expense(CombinedSlot).SupplyCosts_PipeMateria += _Expense(Index).SupplyCosts_PipeMateria
            _Expense(CombinedSlot).SupplyCosts_Digits += _Expense(Index).SupplyCosts_Digits


          Next

        End If

        ' Only land-improvement work gets rounded figures and a Standard. The loop runs from 0 to
        ' CombinedSlot whatever KyotuKbn was, so slots not reset by this call are also passed
        ' through RO and recomputed from the values they already hold.
        If (_initData.WorkKubun = DocumentPrintDefinition.WorkKbn.LandImprovement.ToString("D")) Then

          For Index As Integer = 0 To CombinedSlot Step +1

            ' Slots 2 to 8 are left as accumulated, because their sum already lives in
            ' CombinedSlot.
            If (Index >= 2 AndAlso Index <= 8) Then

            Else
              ' Every field goes through RO before Standard is computed, so Standard uses the
              ' rounded values. For example, TotalExpense 1000 less DisposalCost 200,
              ' PipeMaterialCost 100, CommonTemporaryEx 50, SiteManagementCostsEx 150 and
              ' ExpensesEx 0 leaves 500. FreeLoanMachine, EneralAdministrativeEx and the supply
              ' fields are not subtracted.
              _Expense(Index).TotalExpense =
                        Evdadex.Operation.OriginalFunctions.RO(_Expense(Index).TotalExpense, -2)
              _Expense(Index).DisposalCost =
                        Evdadex.Operation.OriginalFunctions.RO(_Expense(Index).DisposalCost, -2)
              _Expense(Index).PipeMaterialCost =
                        Evdadex.Operation.OriginalFunctions.RO(_Expense(Index).PipeMaterialCost, -2)
              _Expense(Index).CommonTemporaryEx =
                        Evdadex.Operation.OriginalFunctions.RO(_Expense(Index).CommonTemporaryEx, -2)
              _Expense(Index).SiteManagementCostsEx =
                        Evdadex.Operation.OriginalFunctions.RO(_Expense(Index).SiteManagementCostsEx, -2)
              _Expense(Index).ExpensesEx =
                        Evdadex.Operation.OriginalFunctions.RO(_Expense(Index).ExpensesEx, -2)
              _Expense(Index).EneralAdministrativeEx =
                        Evdadex.Operation.OriginalFunctions.RO(_Expense(Index).EneralAdministrativeEx, -2)
              _Expense(Index).FreeLoanMachine =
                        Evdadex.Operation.OriginalFunctions.RO(_Expense(Index).FreeLoanMachine, -2)
              _Expense(Index).SupplyCosts_General =
                        Evdadex.Operation.OriginalFunctions.RO(_Expense(Index).SupplyCosts_General, -2)
              _Expense(Index).SupplyCosts_PipeMateria =
                        Evdadex.Operation.OriginalFunctions.RO(_Expense(Index).SupplyCosts_PipeMateria, -2)
              _Expense(Index).SupplyCosts_Digits =
                        Evdadex.Operation.OriginalFunctions.RO(_Expense(Index).SupplyCosts_Digits, -2)

              '基準額 = 計 - (処分費 + パイプ材料費 + 共通仮設費 + 現場管理費 + 一般経費)
              _Expense(Index).Standard = _Expense(Index).TotalExpense - _Expense(Index).DisposalCost -
                                                                      _Expense(Index).PipeMaterialCost -
                                                                      _Expense(Index).CommonTemporaryEx -
                                                                      _Expense(Index).SiteManagementCostsEx -
                                                                      _Expense(Index).ExpensesEx
            End If

          Next

        End If


      Catch ex As Exception

      End Try

    End Sub

#End Region

  End Class
End Namespace
