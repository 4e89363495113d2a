' Computes cost totals for direct construction and for temporary works from breakdown data, keyed
' by himoku and by expense or calculation keys. ClearCommonTemporaryConstruction sets every entry
' of four total tables to 0 before a pass. The two kasetsu setters read a data table in row order:
' a KousyuNbr "1" row picks the current himoku, and the KousyuNbr "6" rows after it are filed
' under that himoku. The direct setter reads only KousyuNbr 6 rows. CulcKasetsuStackingCosts walks
' a breakdown's detail rows and recurses into nested breakdowns to turn their totals into per-unit
' costs. Each routine logs any exception and rethrows it.
Imports System.Diagnostics.CodeAnalysis
Imports Tortalix.Standard.BaseClass.Forms
Imports Tortalix.Standard.Controls.EditControl
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Common.Exceptions
Imports Evdadex.Common.UserInformationManagement
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Properties
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Entities
Imports RBCN = Evdadex.Common.DataAccessCommon.EvdadexDBCommandFactory
Imports Evdadex.Operation

Namespace Forms
    Partial Public Class C0290Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

        '初期データ

        '計算項目名リスト
        '経費名リスト
        '費目リスト
#Region "関数"

        ''' <summary>
        ''' 表示と再度実行摘要単位のデータを時に使う
        ''' 各集計項目を0で初期化する
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub ClearCommonTemporaryConstruction(ByRef directConstructionCosts As Hashtable, _
                                                     ByRef commonTemporaryConstruction As Dic3(Of String, String, Decimal), _
                                                     ByRef reportDirectConstructionCosts As Hashtable, _
                                                     ByRef reportCommonTemporaryConstruction As Dic3(Of String, String, Decimal))
            ' The tables are keyed differently. directConstructionCosts uses "D" plus each
            ' calculation key and also "99". reportDirectConstructionCosts uses the plain expense
            ' keys and also "99". For the Hashtables, assignment adds a missing key, so every
            ' listed key exists with value 0 after this loop.
            Try
                For Each key As String In _calckeihiList.CalcKeihi.Keys
                    directConstructionCosts("D" + key) = 0
                Next
                directConstructionCosts("99") = 0
                For Each keihi As String In _keihiList.Keihi.Keys
                    reportDirectConstructionCosts(keihi) = 0
                Next
                reportDirectConstructionCosts("99") = 0

                ' Each himoku gets the calculation keys plus a "00" column in the working table,
                ' but only the expense keys in the report table, so the two Dic3 tables do not
                ' share a key set.
                For Each himoku In _himokuList.n
                    For Each key As String In _calckeihiList.CalcKeihi.Keys
                        commonTemporaryConstruction(himoku.Key, key) = 0
                    Next
                    commonTemporaryConstruction(himoku.Key, "00") = 0
                Next
                For Each himoku In _himokuList.n
                    For Each keihi As String In _keihiList.Keihi.Keys
                        reportCommonTemporaryConstruction(himoku.Key, keihi) = 0
                    Next
                Next


            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub
        ''' <summary>
        ''' 直接工事費データセット
        ''' </summary>
        ''' <param name="kbn">1:工期１２２以外　２:工期１２２の場合かつ費用区分が "21","22","23"</param>
        ''' <param name="directConstructionCosts"></param>
        ''' <param name="data"></param>
        ''' <remarks></remarks>
        Private Sub SetChokuKeihiFirstOrChange(ByVal kbn As Integer, ByRef directConstructionCosts As Dic3(Of String, String, Decimal), ByVal data As DataTable, ByVal workArea As String)
            Try
                Dim gKingaku As String = String.Empty
                ' A kbn of 1 reads the SumKingaku1 column, and any other value reads SumKingaku2,
                ' so the value 2 named in the doc comment selects the second amount.
                If (kbn = 1) Then
                    gKingaku = "SumKingaku1"
                Else
                    gKingaku = "SumKingaku2"
                End If

                ' Only KousyuNbr 6 rows feed the direct totals. No himoku is tracked here, so the
                ' header rows the kasetsu setters rely on are not needed.
                Dim rows As DataRow() = data.Select("KousyuNbr=" & 6)

                Dim directcost As New Hashtable
                CommonDocumentPrint.MakeExpensesSaveTable()

                ' Each row passes its expense kind, the chosen amount, its breakdown-detail flag
                ' and workArea to CalcDirectExpensesCosts, which writes into
                ' directConstructionCosts.
                For Each row In rows
                    CommonDocumentPrint.CalcDirectExpensesCosts(directConstructionCosts, _
                                                                Parse.ToString(row("KeihiKbn"), False), _
                                                                Parse.ToDecimal(row(gKingaku), False), _
                                                                Parse.ToInteger(row("BreakdownDetailDataFlag"), False), workArea)

                Next

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
        End Sub
        ''' <summary>
        ''' 仮設費データセット
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetKasetuKeihiData(ByVal koujiKbn As String, ByVal data As DataTable, ByRef commonTemporaryConstruction As Dic4(Of String, String, String, Decimal), ByVal areaCnt As Integer)
            ' work is built from areaCnt once, before the loop, and the same value is passed to
            ' every cost call.
            Dim work As String = CommonDocumentPrint.ChangeStrings(areaCnt, 2)
            Try
                ' This local definition shadows the form's _himokuList field, so the name lookup
                ' below does not use that field.
                Dim _himokuList As New DocumentPrintDefinition.Himoku
                ' himoku lives outside the row loop, so it keeps the key chosen by the latest
                ' KousyuNbr "1" row. It stays empty until such a row appears.
                Dim himoku As String = String.Empty
                Dim sumKingaku As String = String.Empty
                ' koujiKbn "1" selects SumKingaku1, and any other string selects SumKingaku2.
                If (koujiKbn = "1") Then
                    sumKingaku = "SumKingaku1"
                Else
                    sumKingaku = "SumKingaku2"
                End If
                ' Row order matters. A KousyuNbr "1" row sets the himoku for the "6" rows that
                ' follow it, up to the next "1" row. Rows with any other KousyuNbr are skipped.
                For Each row As DataRow In data.Rows
                    Dim kousyu As String = row("KousyuNbr").ToString()
                    If kousyu = "1" Then
                        Dim gotoko As String = row("Himoku1").ToString
                        ' The first definition whose name equals the row's Himoku1 text wins. Key
                        ' "8" also matches any Himoku1 text that contains the given phrase. If
                        ' nothing matches, himoku keeps the value from the previous header row.
                        For Each himoku1 In _himokuList.n
                            If himoku1.Value = gotoko Or (himoku1.Key = "8" And gotoko.Contains("業務委託料")) Then   '2016/04/07
                                himoku = himoku1.Key
                                Exit For
                            End If
                        Next
                        ' Both spellings of this item force key "6", overriding any match found in
                        ' the loop above.
                        If gotoko = "事業損失施設防止費" Or gotoko = "事業損失防止施設費" Then
                            himoku = "6"
                        End If
                    ElseIf kousyu = "6" Then
                        ' Rows under himoku "6" go to the business-loss calculation. Every other
                        ' himoku goes to the general kasetsu calculation, including an empty one
                        ' before any header row.
                        If himoku = "6" Then
                            CommonDocumentPrint.CalcKasetsuBussinessLossExpensesCosts(commonTemporaryConstruction, _
                                                                             row("KeihiKbn").ToString(), _
                                                                             row(sumKingaku).ToString(), _
                                                                             himoku, _
                                                                             Parse.ToInteger(row("BreakdownDetailDataFlag"), False), work)
                        Else
                            CommonDocumentPrint.CalcKasetsuExpensesCosts(commonTemporaryConstruction, _
                                                                             row("KeihiKbn").ToString(), _
                                                                             row(sumKingaku).ToString(), _
                                                                             himoku, _
                                                                             Parse.ToInteger(row("BreakdownDetailDataFlag"), False), work)

                        End If

                    End If

                Next
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' 報告書用仮設費データセット
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetReportKasetuKeihiData(ByVal kbn As Integer, ByVal data As DataTable, ByRef reportCommonTemporaryConstruction As Dic4(Of String, String, String, Decimal), ByVal areaCnt As Integer)
            ' Mirrors SetKasetuKeihiData but fills the report table with the report variants of
            ' the calculations. It uses the form's _himokuList field for the name lookup.
            Dim work As String = CommonDocumentPrint.ChangeStrings(areaCnt, 2)
            Try
                Dim himoku As String = String.Empty
                Dim sumKingaku As String = String.Empty
                ' A kbn of 1 selects SumKingaku1, and any other value selects SumKingaku2.
                If (kbn = 1) Then
                    sumKingaku = "SumKingaku1"
                Else
                    sumKingaku = "SumKingaku2"
                End If
                ' gotoko is assigned only on header rows. himoku carries over between rows exactly
                ' as in SetKasetuKeihiData.
                Dim gotoko As String
                For Each row As DataRow In data.Rows
                    Dim kousyu As String = row("KousyuNbr").ToString()
                    If kousyu = "1" Then
                        gotoko = row("Himoku1").ToString
                        For Each himoku1 In _himokuList.n
                            If himoku1.Value = gotoko Or (himoku1.Key = "8" And gotoko.Contains("業務委託料")) Then   '2016/04/07
                                himoku = himoku1.Key
                                Exit For
                            End If
                        Next
                        If gotoko = "事業損失施設防止費" Or gotoko = "事業損失防止施設費" Then
                            himoku = "6"
                        End If
                    ElseIf kousyu = "6" Then
                        If himoku = "6" Then
                            CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCosts(reportCommonTemporaryConstruction, _
                                                                             row("KeihiKbn").ToString(), _
                                                                             row(sumKingaku).ToString(), _
                                                                             himoku, _
                                                                             Parse.ToInteger(row("BreakdownDetailDataFlag"), False), work)
                        Else
                            ' The report routine takes the breakdown flag as a Boolean, so any
                            ' nonzero flag becomes True and 0 becomes False.
                            CommonDocumentPrint.CalcReportKasetsuExpensesCosts(reportCommonTemporaryConstruction, _
                                                                             row("KeihiKbn").ToString(), _
                                                                             row(sumKingaku).ToString(), _
                                                                             himoku, _
                                                                             CBool(Parse.ToInteger(row("BreakdownDetailDataFlag"), False)), work)

                        End If

                    End If

                Next
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

        End Sub


        ''' <summary>
        ''' 仮設計算
        ''' </summary>
        ''' <remarks></remarks>
        Private Function CulcKasetsuStackingCosts(ByVal entH As KjSekouchiwakeEditEntity, ByRef stackExpensesCosts As Dic3(Of String, String, Decimal), ByVal himokuNbr As String, ByVal dop As SekoUchiwakeDataOperator) As Decimal
            Dim meisai As KjSekouchiwakeDEditEntity
            Dim amonut As Decimal = 0
            ' directcost receives the per-unit costs from a nested call. directExpensesCosts
            ' collects this breakdown's totals before they are divided by entH.Suryo.
            Dim directcost As New Dic3(Of String, String, Decimal)

            directcost = CommonDocumentPrint.MakeKasetsuExpensesSaveTable()

            Dim directExpensesCosts As New Dic3(Of String, String, Decimal)
            directExpensesCosts = CommonDocumentPrint.MakeKasetsuExpensesSaveTable()

            Try
                ' The detail query key is copied from the header entity, so the rows fetched
                ' belong to this breakdown.
                meisai = New KjSekouchiwakeDEditEntity
                meisai.WorkKbn = entH.WorkKbn
                meisai.TypeNbr = entH.TypeNbr
                meisai.KoujiNbr = entH.KoujiNbr
                meisai.CommonCode = entH.CommonCode
                meisai.UchiwakeId = entH.UchiwakeId
                Console.WriteLine("CalcKasetsuStackingCosts d_CommonCode = " + entH.CommonCode)
                Dim dtm As DataTable = Nothing
                dtm = dop.GetkjSekoUchiwakeDEditData(meisai)
                ' With no detail table or no rows, stackExpensesCosts is not written. The method
                ' then returns whatever its (himokuNbr, "11") entry already held.
                If Not dtm Is Nothing Then
                    If (dtm.Rows.Count > 0) Then
                        For Each rowM As DataRow In dtm.Rows
                            meisai = CommonDocumentPrint.SaveSekoUchiwakeDEdit(rowM)
                            ' A detail code starting with "T" is a nested breakdown, so its
                            ' per-unit costs come from a recursive call rather than from its own
                            ' quantity and unit price. An empty code counts as a plain row.
                            If meisai.MeisaiCommonCode.ToString.StartsWith("T", StringComparison.Ordinal) Then
                                ' entH is reused as the lookup key for the nested header. The
                                ' work, type and construction numbers come from _initData, the
                                ' code comes from the detail row, and HiyoShubetsu becomes 2.
                                ' Suryo is not changed, so the divisor used at the end still
                                ' belongs to this breakdown.
                                entH.WorkKbn = _initData.WorkKubun
                                entH.TypeNbr = _initData.TypeNbr
                                entH.KoujiNbr = _initData.ConstructionNumber
                                entH.CommonCode = meisai.MeisaiCommonCode.ToString()
                                entH.TaiwaKumiawase = entH.TaiwaKumiawase
                                entH.HiyoShubetsu = 2
                                Console.WriteLine(" d_MeisaiCommonCode = " + entH.CommonCode)
                                Dim dt_w As DataTable = Nothing
                                dt_w = dop.GetKjSekoUchiwakeEditData(entH)
                                If Not dt_w Is Nothing Then
                                    If (dt_w.Rows.Count > 0) Then
                                        Dim ent1 As New KjSekouchiwakeEditEntity
                                        ' Only the first header row returned is used. If none
                                        ' comes back, this nested detail row adds nothing to the
                                        ' totals.
                                        ent1 = CommonDocumentPrint.SaveSekoUchiwakeEdit(dt_w(0))

                                        Dim expensesCostsI = New ConstructionDetailEntity
                                        expensesCostsI.KeihiKbn = rowM("keihi_kbn").ToString()
                                        ' The recursion writes per-unit costs for every himoku and
                                        ' cost key into directcost and returns the "11" entry.
                                        ' directcost is cleared before each nested row, so a
                                        ' nested breakdown with no detail rows adds nothing.
                                        directcost = CommonDocumentPrint.MakeKasetsuExpensesSaveTable()
                                        ' Inside the nested call, the nested header's own Suryo is
                                        ' the divisor, so Tanka1 is a per-unit amount of the
                                        ' nested breakdown.
                                        expensesCostsI.Tanka1 = CulcKasetsuStackingCosts(ent1, directcost, himokuNbr, dop)
                                        expensesCostsI.Volume1 = rowM("suryo").ToString()
                                        expensesCostsI.Tani = rowM("tani_name").ToString()

                                        For Each himoku1 In _himokuList.n
                                            For Each key As String In _calckeihiList.CalcKeihi.Keys
                                                ' Each per-unit cost from the nested call is
                                                ' combined with this detail row's quantity through
                                                ' TrancateNumber and added. This covers every
                                                ' himoku, not only himokuNbr.
                                                directExpensesCosts(himoku1.Key, key) += CDec(CommonDocumentPrint.TrancateNumber(expensesCostsI.Volume1, directcost(himoku1.Key, key)))
                                            Next
                                        Next
                                    End If
                                End If

                            Else
                                ' A plain row's amount is its quantity times its unit price, for
                                ' example 3 × 1200 = 3600. It is filed under himokuNbr by the same
                                ' business-loss or general routine as the setters, called here
                                ' without the flag and work arguments.
                                amonut = meisai.Suryo * meisai.Tanka
                                If himokuNbr = "6" Then
                                    CommonDocumentPrint.CalcKasetsuBussinessLossExpensesCosts(directExpensesCosts, _
                                                                        meisai.KeihiKbn, _
                                                                        amonut, _
                                                                        himokuNbr)
                                Else
                                    CommonDocumentPrint.CalcKasetsuExpensesCosts(directExpensesCosts, _
                                                                        meisai.KeihiKbn, _
                                                                        amonut, _
                                                                        himokuNbr)
                                End If

                            End If
                        Next

                        ' Totals become per-unit values by dividing by the header's Suryo and
                        ' converting with CInt, which rounds halves to even. For example, 1500 / 4
                        ' gives 375, and 10 / 4 = 2.5 gives 2. Every himoku and calculation key in
                        ' stackExpensesCosts is overwritten. A zero Suryo makes this step throw,
                        ' and the exception is logged and rethrown.
                        For Each himoku In _himokuList.n
                            For Each keihi As String In _calckeihiList.CalcKeihi.Keys
                                stackExpensesCosts(himoku.Key, keihi) = CInt(directExpensesCosts(himoku.Key, keihi) / entH.Suryo)

                            Next
                        Next
                    End If
                End If

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
            ' Only the (himokuNbr, "11") entry is returned, and the recursive call above stores it
            ' as Tanka1. The other entries reach the caller through stackExpensesCosts.
            Return (stackExpensesCosts(himokuNbr, "11"))
        End Function

#End Region

    End Class
End Namespace
