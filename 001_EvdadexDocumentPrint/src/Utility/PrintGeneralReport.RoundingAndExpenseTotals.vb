' Rounds the amounts in a comparison breakdown's detail rows, adds the rounded amounts up through
' the level hierarchy, then rounds, clears and fills the direct-cost and
' common-temporary-construction expense tables used for printing. _initData.ChangeTableOfCommon
' chooses the data: 1 means the KU_DETAILS table and the direct-cost hashtables, and any other
' value means KK_DETAILS and the Dic3 temporary-construction tables.
' RecalculationUchiwakeDetailData edits reportData in place, along with the shared
' _directConstructionCosts and _commonTemporaryConstruction fields. The Set...Data methods read
' rows at KousyuNbr 6 and add their amounts into those tables through CommonDocumentPrint. Every
' method logs an exception and rethrows it.
Imports Tortalix.Standard
Imports Tortalix.Standard.Logging
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Definition.DocumentPrintDefinition
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Operation

Namespace Utility

  Partial Public Class PrintGeneralReport
    Implements IDisposable

#Region " Field "
#Region " Member "

    '変更時一般共通仮設読込用 START ---------------------------------------------------------------------

    '365計算前データ(仮設)
    '365表 経費項目

    '365表品名リスト
    '365計算後データ(仮設)

    '365計算後データ(仮設)

    '年度更新時　153表
#End Region

#End Region
    '---------------------------------------------

    '変更時一般共通仮設読込用 END---------------------------------------------------------------------

    Private Sub RecalculationUchiwakeDetailData()
      '比較表の内訳書再計算

      Dim detailsTable As String = String.Empty

      Dim tableCode As String = String.Empty

      detailsTable = "{0}_DETAILS"

      ' The "{0}" in the format becomes KU when ChangeTableOfCommon is 1 and KK for any other
      ' value.
      If _initData.ChangeTableOfCommon = 1 Then
        tableCode = "KU" '工事
      Else
        tableCode = "KK" '工事環境整備工事
      End If

      detailsTable = String.Format(detailsTable, tableCode)

      Dim temp As New DataTable("WK_DETAILS")
      ' temp is a copy of the detail rows taken before any rounding. Later, a parent whose
      ' children sum to zero gets its own original amount back from this copy. The empty table
      ' created on the line above is replaced by this copy.
      temp = reportData.Tables(detailsTable).Copy
      temp.TableName = SetTableName(6)

      Dim kariageKbn As Integer = 0
      Dim kihonNbr As Integer = 0

      Try

        Dim kousyu As String = _entHeader.WorkKubun

        ' Only work kinds "2" and "3" are recalculated. Kind 3 sets kariageKbn 1 and starts at
        ' level 3. Kind 2 sets kariageKbn 0 and starts at KosyuSu for KU or 1 for KK. Any other
        ' kind leaves the table untouched.
        Select Case kousyu


          Case "3"
            kariageKbn = 1

            If _initData.ChangeTableOfCommon = 1 Then
              ' Both branches set level 3, so the first character of the first row's name does not
              ' change the result; an empty table or empty name still throws here.
              If reportData.Tables(detailsTable).Rows(0)("meisyo").ToString.Substring(0, 1) = "直" Then
                kihonNbr = 3
              Else
                kihonNbr = 3
              End If
            Else
              kihonNbr = 3
            End If


          Case "2"
            kariageKbn = 0
            If _initData.ChangeTableOfCommon = 1 Then
              kihonNbr = _entHeader.KosyuSu
            Else
              kihonNbr = 1
            End If
          Case Else
            Exit Sub
        End Select


        Dim condtion() As DataRow = Nothing

        Dim targetLevel As Integer = 0

        ' For KU the search starts one level above kihonNbr, and for KK at kihonNbr itself; e.g.
        ' KU with KosyuSu 4 first looks for rows at KousyuNbr 3.
        If _initData.ChangeTableOfCommon = 1 Then
          targetLevel = kihonNbr - 1
        Else
          targetLevel = kihonNbr
        End If
        condtion = reportData.Tables(detailsTable).Select("KousyuNbr=" & targetLevel)
        If condtion.Count > 0 Then
          kihonNbr = targetLevel
        End If

        ' Moves up one level at a time until some rows exist at that level. Once kihonNbr reaches
        ' 1 or less it shows a warning and stops, leaving condtion empty so the rounding block
        ' below is skipped.
        While True
          If condtion IsNot Nothing AndAlso condtion.Count > 0 Then
            Exit While
          Else
            kihonNbr -= 1
            If kihonNbr <= 1 Then
              MsgBox("工種位置を確認してください。", MsgBoxStyle.Exclamation, "工種位置チェック")
              Exit While
            End If
            condtion = reportData.Tables(detailsTable).Select("KousyuNbr=" & kihonNbr)
          End If
        End While

        ' From here targetLevel is the level that was found, and it bounds the roll-up below.
        targetLevel = kihonNbr
        ' For work kind 3, the level actually used is written back to _initData.KosyuSu.
        If _initData.WorkKubun = 3 Then
          _initData.KosyuSu = targetLevel
        End If


        Dim rKingaku As Decimal = Nothing

        If condtion IsNot Nothing AndAlso condtion.Count > 0 Then

          Dim calcEntity As New ConstructionDetailEntity
          Dim uKingaku As Decimal = Nothing
          Dim condiRows() As DataRow = Nothing
          Dim sourceRow As DataRow
          Dim targetRow As DataRow

          ' Rounds every row at the chosen level and totals them. A zero total means that level
          ' holds no amounts, so the next level up is tried; at level 1 a warning is shown and the
          ' method returns.
          While rKingaku = 0
            condiRows = condtion
            For Each sourceRow In condiRows

              uKingaku = CDec(sourceRow("SumKingaku1"))
              ' Only amounts that are not already a multiple of 1000 go through TC (kariageKbn 0)
              ' or RO (kariageKbn 1) with -2; e.g. 123000 is kept and 123456 is passed on.
              ' Negative amounts are kept too, because Mod keeps the sign.
              If uKingaku Mod 1000 > 0 Then
                If kariageKbn = 0 Then
                  uKingaku = OriginalFunctions.TC(uKingaku, -2)
                Else
                  uKingaku = OriginalFunctions.RO(uKingaku, -2)
                End If
              End If

              ' The amount goes through CLng into the entity, so Kingaku1 and SumKingaku1 both
              ' receive a whole number.
              calcEntity.CulcKingaku1 = CLng(uKingaku)
              calcEntity.KeihiKbn = sourceRow("KeihiKbn").ToString()

              rKingaku = rKingaku + uKingaku

              ' Rows.Find searches by primary key, so the table needs one on Nbr. condtion comes
              ' from the same table, so this finds the row just read.
              targetRow = reportData.Tables(detailsTable).Rows.Find(New Object() {sourceRow("Nbr").ToString()})
              If targetRow IsNot Nothing Then
                targetRow("Kingaku1") = calcEntity.CulcKingaku1
                targetRow("SumKingaku1") = calcEntity.CulcKingaku1
              End If

            Next
            If rKingaku = 0 Then
              If kihonNbr = 1 Then
                MsgBox("工種位置を確認してください。", MsgBoxStyle.Exclamation, "工種位置チェック")
                Exit While
              Else
                kihonNbr -= 1
                targetLevel = kihonNbr
                condtion = reportData.Tables(detailsTable).Select("KousyuNbr=" & kihonNbr)
              End If

            End If
          End While
          If rKingaku = 0 Then
            Exit Sub
          End If
        End If
        Console.WriteLine(" 指定した工種の丸め合計金額　= " & rKingaku)

        Dim rowNbr As Integer = 0
        Dim endNbr As Integer = reportData.Tables(detailsTable).Rows.Count

        Dim rowKousyuNbr As Integer = 0
        Dim sumKingaku As Object = Nothing

        ' Walking from the last row upward means the children below a heading are already added up
        ' by the time the heading is reached, provided Nbr rises with row position.
        For i As Integer = reportData.Tables(detailsTable).Rows.Count - 1 To 0 Step -1

          rowKousyuNbr = CInt(reportData.Tables(detailsTable).Rows(i)("KousyuNbr").ToString)
          rowNbr = Integer.Parse(reportData.Tables(detailsTable).Rows(i)("Nbr").ToString)

          Select Case rowKousyuNbr
            ' Rows at levels 6 and 9 are never rewritten by this pass.
            Case 6, 9
              Continue For
          End Select

          'レコード番号境界を得る
          If rowKousyuNbr < targetLevel Then
            ' The next row at the same level marks where this row's children end. E.g. a level-1
            ' row at Nbr 10 whose next level-1 sibling is at Nbr 25 sums the level-2 rows with Nbr
            ' 11 to 24. With no later sibling, the row count is the bound.
            Dim filCondtion() As DataRow = reportData.Tables(detailsTable).Select("KousyuNbr=" & rowKousyuNbr & " AND " & rowNbr & " < Nbr", "Nbr")

            If filCondtion.Count > 0 Then
              endNbr = CInt(filCondtion(0)("Nbr").ToString)
            Else
              endNbr = reportData.Tables(detailsTable).Rows.Count
            End If

            Dim filter As String = "KousyuNbr = " & rowKousyuNbr + 1 & " and " & rowNbr & " < Nbr and Nbr < " & endNbr
            sumKingaku = reportData.Tables(detailsTable).Compute("Sum(SumKingaku1)", filter)
            ' Compute returns DBNull when no rows match, and that is turned into 0 here.
            If CommonFunctions.IsNull(sumKingaku) Then
              sumKingaku = 0
            End If

            ' The level directly above targetLevel always takes the child sum, even when it is zero.
            If rowKousyuNbr = targetLevel - 1 Then  '３行目(31行目)
              reportData.Tables(detailsTable).Rows(i)("Kingaku1") = sumKingaku
              reportData.Tables(detailsTable).Rows(i)("SumKingaku1") = sumKingaku
            ElseIf sumKingaku = 0 Then
              ' Below the level just above targetLevel, a zero child sum does not overwrite the
              ' row. Instead, its SumKingaku1 from the pre-rounding copy goes through TC or RO
              ' with -2 and is written back, and Kingaku1 stays as it was. A zero original leaves
              ' the row unchanged.
              Dim originalRows() As DataRow = temp.Select("Nbr = " & reportData.Tables(detailsTable).Rows(i)("Nbr").ToString)
              Dim sumKing As Decimal = 0
              For Each irow As DataRow In originalRows
                sumKing = CDec(irow("SumKingaku1").ToString)
                If sumKing <> 0 Then
                  If kariageKbn = 0 Then
                    reportData.Tables(detailsTable).Rows(i)("SumKingaku1") = OriginalFunctions.TC(sumKing, -2)
                  Else
                    reportData.Tables(detailsTable).Rows(i)("SumKingaku1") = OriginalFunctions.RO(sumKing, -2)
                  End If
                End If
              Next

            Else
              reportData.Tables(detailsTable).Rows(i)("Kingaku1") = sumKingaku
              reportData.Tables(detailsTable).Rows(i)("SumKingaku1") = sumKingaku

            End If

          End If

        Next

        ' This total is used only for the console log.
        Dim sumKingaku2 As Object = reportData.Tables(detailsTable).Compute("Sum(SumKingaku1)", "KousyuNbr = " & targetLevel)

        Console.WriteLine(" 丸め後の１レベル合計金額　= " & sumKingaku2)

        ' The expense tables follow the same split. KU rounds both direct-cost hashtables at "D"
        ' plus each CalcKeihi key. KK rounds every himoku/keihi cell of both
        ' temporary-construction tables.
        If _initData.ChangeTableOfCommon = 1 Then
          If kariageKbn = 0 Then
            Dim roundDigit As Integer = 0
            For Each kv In _calckeihiList.CalcKeihi

              ' With TC, keys below 7 use 1 and keys 7 and above use -2; e.g. key "05" gets 1 and
              ' "11" gets -2. CInt needs every CalcKeihi key to be numeric.
              If CInt(kv.Key) < 7 Then
                roundDigit = 1
              Else
                roundDigit = -2
              End If
              _directConstructionCosts1("D" & kv.Key) = OriginalFunctions.TC(_directConstructionCosts1("D" & kv.Key), roundDigit)
              _directConstructionCosts2("D" & kv.Key) = OriginalFunctions.TC(_directConstructionCosts2("D" & kv.Key), roundDigit)
            Next

          Else
            For Each kv In _calckeihiList.CalcKeihi
              _directConstructionCosts1("D" & kv.Key) = OriginalFunctions.RO(_directConstructionCosts1("D" & kv.Key), RoundParam.Param_2)
              _directConstructionCosts2("D" & kv.Key) = OriginalFunctions.RO(_directConstructionCosts2("D" & kv.Key), RoundParam.Param_2)
            Next
          End If

        Else
          Dim himokuLists As New DocumentPrintDefinition.Himoku
          If kariageKbn = 0 Then
            For Each kh In himokuLists.n
              For Each kc In _calckeihiList.CalcKeihi
                _commonTemporaryConstruction1(kh.Key, kc.Key) = OriginalFunctions.TC(_commonTemporaryConstruction1(kh.Key, kc.Key), 1)
                _commonTemporaryConstruction2(kh.Key, kc.Key) = OriginalFunctions.TC(_commonTemporaryConstruction2(kh.Key, kc.Key), 1)
              Next
            Next
          Else
            For Each kh In himokuLists.n
              For Each kc In _calckeihiList.CalcKeihi
                _commonTemporaryConstruction1(kh.Key, kc.Key) = OriginalFunctions.RO(_commonTemporaryConstruction1(kh.Key, kc.Key), -2)
                _commonTemporaryConstruction2(kh.Key, kc.Key) = OriginalFunctions.RO(_commonTemporaryConstruction2(kh.Key, kc.Key), -2)
              Next
            Next

          End If


        End If


      Catch ex As Exception
        Logger.WriteError(ex)
        Throw ex
      End Try
    End Sub

    ''' <summary>
    ''' Zeroes the tables passed in before they are filled again. For ChangeTableOfCommon 1 it
    ''' clears the "D"+CalcKeihi entries and every Keihi key of the report hashtable. For 2 it
    ''' clears every himoku row of both temporary tables, including the extra "00" column of the
    ''' calculation table. Any other value clears nothing.
    ''' </summary>
    Private Sub ClearCommonTemporaryConstruction(ByRef directConstructionCosts As Hashtable _
                                                 , ByRef commonTemporaryConstruction As Dic3(Of String, String, Decimal) _
                                                 , ByRef reportDirectConstructionCosts As Hashtable _
                                                 , ByRef reportCommonTemporaryConstruction As Dic3(Of String, String, Decimal))
      Try

        '直接工事費クリア
        If _initData.ChangeTableOfCommon = 1 Then
          For Each v365 In _calckeihiList.CalcKeihi.Keys
            directConstructionCosts("D" & v365) = 0
          Next

          For Each vReport In _keihiList.Keihi.Keys
            reportDirectConstructionCosts(vReport) = 0
          Next

        End If

        '共通仮設費クリア
        If _initData.ChangeTableOfCommon = 2 Then
          For Each vRow1 In _himokuList.n
            For Each v365 In _calckeihiList.CalcKeihi.Keys
              commonTemporaryConstruction(vRow1.Key, v365) = 0
            Next
            commonTemporaryConstruction(vRow1.Key, "00") = 0
          Next

          '仮設工事
          For Each vRow1 In _himokuList.n
            For Each vKeihi In _keihiList.Keihi.Keys
              reportCommonTemporaryConstruction(vRow1.Key, vKeihi) = 0
            Next
          Next

        End If

      Catch ex As Exception
        Logger.WriteError(ex)
        Throw ex
      End Try
    End Sub


    ''' <summary>
    ''' Fills the direct-expense hashtables from the level-6 rows, once for the calculation tables
    ''' and once for the 153 report tables. First-time amounts always come from SumKingaku1; change
    ''' amounts come from SumKingaku2 only when FirstOrChange is 2.
    ''' </summary>
    Private Sub SetChokuKeihiData(ByVal data As DataTable)
      Try

        Dim totalCost1 As Object
        Dim totalCost2 As Object

        '直接経費
        SetChokuKeihiFirstOrChange(1, _directConstructionCosts1, data)
        If _entHeader.FirstOrChange = 2 Then
          SetChokuKeihiFirstOrChange(2, _directConstructionCosts2, data)
        End If

        '153
        SetReportChokuKeihiFirstOrChange(1, _reportDirectConstructionCosts1, data)
        If _entHeader.FirstOrChange = 2 Then
          SetReportChokuKeihiFirstOrChange(2, _reportDirectConstructionCosts2, data)
        End If

        '直接工事費計
        Dim filter As String = "KousyuNbr = " + "0"
        totalCost1 = data.Compute("Sum(SumKingaku1)", filter)
        totalCost2 = data.Compute("Sum(SumKingaku2)", filter)

      Catch ex As Exception
        Logger.WriteError(ex)
        Throw ex
      End Try
    End Sub

    ''' <summary>
    ''' kbn 1 reads SumKingaku1 and any other value reads SumKingaku2. Each level-6 row adds its
    ''' amount under its KeihiKbn through CalcDirectExpensesCosts. The amount is parsed from its
    ''' string form, so an empty or non-numeric cell throws and is logged and rethrown.
    ''' </summary>
    Private Sub SetChokuKeihiFirstOrChange(ByVal kbn As Integer, ByRef directConstructionCosts As Hashtable, ByVal data As DataTable)

      Dim sum As String
      Try

        sum = String.Empty
        If kbn = 1 Then
          sum = "SumKingaku1"
        Else
          sum = "SumKingaku2"
        End If

        For Each row As DataRow In data.Select("KousyuNbr=6")
          CommonDocumentPrint.CalcDirectExpensesCosts(directConstructionCosts, row("KeihiKbn").ToString, CType(row(sum).ToString(), Decimal))
          Console.WriteLine(row("SyubetsuNbr").ToString() + " " + row(sum).ToString() + " " & directConstructionCosts("D11"))
        Next

      Catch ex As Exception
        Logger.WriteError(ex)
        Throw ex
      End Try
    End Sub


    '153直接工事費
    Private Sub SetReportChokuKeihiFirstOrChange(ByVal kbn As Integer, ByRef reportDirectConstructionCosts As Hashtable, ByVal data As DataTable)
      Dim sum As String
      Try

        sum = String.Empty
        If kbn = 1 Then
          sum = "SumKingaku1"
        Else
          sum = "SumKingaku2"
        End If

        ' Accumulates the same way as SetChokuKeihiFirstOrChange, but into the 153 report
        ' hashtable through CalcReportDirectExpensesCosts.
        For Each row As DataRow In data.Select("KousyuNbr=6")
          CommonDocumentPrint.CalcReportDirectExpensesCosts(reportDirectConstructionCosts, row("KeihiKbn").ToString, CType(row(sum).ToString(), Decimal))
        Next

        ' Once all rows are added, keys 08 to 11 and then 12 are subtracted from "00". E.g. 00 =
        ' 1000, 08 to 11 = 100 each and 12 = 50 leaves 550. Doing this before the loop would
        ' subtract amounts not yet added.
        reportDirectConstructionCosts("00") = reportDirectConstructionCosts("00") - (reportDirectConstructionCosts("08") + reportDirectConstructionCosts("09") + reportDirectConstructionCosts("10") + reportDirectConstructionCosts("11"))

        reportDirectConstructionCosts("00") = CType(reportDirectConstructionCosts("00"), Decimal) - CType(reportDirectConstructionCosts("12"), Decimal)

        data.Select("KousyuNbr=0")

      Catch ex As Exception
        Logger.WriteError(ex)
        Throw ex
      End Try
    End Sub

    ''' <summary>
    ''' Walks the rows in table order and carries a himoku key KI from each level-1 heading to the
    ''' level-6 rows after it. Each level-6 amount is added into commonTemporaryConstruction under
    ''' that key and the row's KeihiKbn. kbn "1" reads SumKingaku1 and any other value reads
    ''' SumKingaku2.
    ''' </summary>
    Private Sub SetKasetuKeihiData(ByVal kbn As String, ByRef commonTemporaryConstruction As Dic3(Of String, String, Decimal), ByVal data As DataTable)

      Dim KI As String
      Dim sum As String
      Try

        KI = String.Empty
        sum = String.Empty

        If kbn = 1 Then
          sum = "SumKingaku1"
        Else
          sum = "SumKingaku2"
        End If

        For Each row As DataRow In data.Rows
          Select Case row("KousyuNbr").ToString()
            Case 1
              Dim hinmei As String = row("Himoku1").ToString
              ' KI changes only on a match, so a heading whose name is not in _himokuList keeps
              ' the previous heading's key. Rows before the first heading use an empty key.
              For Each v365 In _himokuList.n
                If v365.Value = hinmei Then
                  KI = v365.Key
                  Exit For
                End If
              Next
              '事業損失施設防止費を6に変換する
              If hinmei = "事業損失施設防止費" Or hinmei = "事業損失防止施設費" Then
                KI = "6"
              End If

              '業務委託料と諸官庁は同じ
              If hinmei = "業務委託料" Then
                KI = "8"
              End If

            Case 6
              Dim syubetsuNbr As String = CType(row("syubetsu_nbr"), String)
              Dim suryo1 As Double = CType(row("suryo1"), Double)
              Dim tanni1 As Double = CType(row("suryo1"), Double)

              ' Key "6" goes to the business-loss calculation, and every other key goes to the
              ' general temporary-construction calculation.
              If KI = "6" Then
                CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCosts(commonTemporaryConstruction, row("KeihiKbn").ToString, CType(row(sum).ToString, Decimal), KI)
              Else
                CommonDocumentPrint.CalcReportKasetsuExpensesCosts(commonTemporaryConstruction, row("KeihiKbn").ToString, CType(row(sum).ToString, Decimal), KI)
              End If

          End Select
        Next

      Catch ex As Exception
        Logger.WriteError(ex)
        Throw ex
      End Try
    End Sub

  End Class

End Namespace
