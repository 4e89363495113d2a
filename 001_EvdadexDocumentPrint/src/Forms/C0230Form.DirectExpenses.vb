' Fills the print estimate's direct construction cost tables with either the first-time figures or
' the change figures of the work expense basics, and maps one saved construction breakdown row
' into an edit entity. SetChokuKeihiData reads the first-or-change flag from _workExpensesBasic
' and passes it to SetChokuKeihiFirstOrChange. That method reads the breakdown title and detail
' tables, walks the detail rows from GetDetailData, and adds amounts into
' PrintConstructionEstimate._reportDirectConstructionCosts1 or _reportDirectConstructionCosts2.
' Those two tables live outside these methods, so the amounts are added to whatever they already
' hold. SaveSekoUchiwakeDEdit stands apart and converts a DataRow column by column into a
' KjSekouchiwakeDEditEntity.
Imports Tortalix.Standard
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Forms
Imports Evdadex.DocumentPrint.Utility
Imports Evdadex.Operation
Imports Evdadex.Operation.OriginalFunctions

Namespace Forms
Partial Public Class C0230Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "プロパティ"

#End Region

#Region "メソッド"

    ''' <summary>
    ''' SetChokuKeihiData (２： 直接経費データセット)
    ''' </summary>
    ''' <param name="data">直接経費データセットテーブル一覧</param>
    ''' <remarks></remarks>
    Private Sub SetChokuKeihiData(data As DataTable)
        Try
            ' The flag is handed on as an Integer, where 1 selects the first-time figures and any
            ' other value selects the change figures, because the callee tests only for 1; a
            ' FirstOrChange value that CInt cannot convert throws here.
            SetChokuKeihiFirstOrChange(CInt(_workExpensesBasic.FirstOrChange))
        Catch ex As Exception
            ' Logs the error, then rethrows with Throw so the caller gets the original exception
            ' and stack trace.
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' SetChokuKeihiFirstOrChange (１： 直接経費初回or変更分データセット)
    ''' </summary>
    ''' <param name="kbn">初回or変更分 1:初回、2:変更分</param>
    ''' <remarks></remarks>
    Private Sub SetChokuKeihiFirstOrChange(kbn As Integer)
        Try
            Dim sekoTitleData As DataTable = Nothing
            Dim sekoDetailData As DataTable = Nothing
            ' The operator is disposed when the Using block ends, so both breakdown tables are
            ' read up front and the loop below works only on the in-memory tables.
            Using ope As DocumentPrintDataOperator = New DocumentPrintDataOperator("local")
                sekoTitleData = GetBreakdownTitleData(ope)
                sekoDetailData = GetBreakdownDetailData(ope)
            End Using
            ' sekoKbn is the kousyu_nbr whose rows count as the main construction amount; it is 1
            ' unless the fraction-adjustment case below changes it.
            Dim sekoKbn As Integer = 1

            ' keiKbn is the code passed to Function_TP; by default it comes from WorkKubun through
            ' ChangeStrings with the argument 2.
            Dim keiKbn As String = CommonDocumentPrint.ChangeStrings(CInt(_workExpensesBasic.WorkKubun), 2)

            ' The defaults are overridden only when HasuAdjustment is on and TankaHiritsu equals
            ' 1: conDetails gives keiKbn "13" and sekoKbn 3, concretePost gives "12" and 2, and
            ' any other work type keeps the defaults.
            If _workExpensesBasic.HasuAdjustment AndAlso _workExpensesBasic.TankaHiritsu = 1 Then
                If _workExpensesBasic.WorkKubun = EstimateDivisions.conDetails.ToString("D") Then
                    keiKbn = "13"
                    sekoKbn = 3
                ElseIf _workExpensesBasic.WorkKubun = EstimateDivisions.concretePost.ToString("D") Then
                    keiKbn = "12"
                    sekoKbn = 2
                End If
            End If

            Dim data As DataTable = GetDetailData()

            For Each row As DataRow In data.Rows
                ' Each row is classed by kousyu_nbr: rows of type sekoKbn add to key "00", type 6
                ' rows are expense items, and others are skipped. For example, with concretePost
                ' adjusted, a row with kousyu_nbr 2 and kingaku 1000 adds Function_TP("12", 1000)
                ' to key "00" of the first-time table. A non-numeric kousyu_nbr makes CInt throw.
                If CInt(row("kousyu_nbr").ToString) = sekoKbn Then
                    If kbn = 1 Then
                        ' Adds to the value already under "00" rather than replacing it.
                        PrintConstructionEstimate._reportDirectConstructionCosts1("00") += Function_TP(keiKbn, Parse.ToDouble(row("kingaku"), False))
                    Else
                        PrintConstructionEstimate._reportDirectConstructionCosts2("00") += Function_TP(keiKbn, Parse.ToDouble(row("kingaku2"), False))
                    End If
                ElseIf CInt(row("kousyu_nbr").ToString) = 6 Then    '経費項目が入力された場合
                    Dim expensesKbn As String = row("keihi_kbn").ToString
                    Dim expensesType As String = Parse.ToString(row("syubetsu_nbr"), False).Trim
                    Dim suryo1 As Double = 0
                    Dim suryo2 As Double = 0
                    ' Both amounts are read for every expense row, but only the one matching kbn
                    ' is used: kingaku for first-time figures, kingaku2 for change figures.
                    Dim kingaku1 As Double = Parse.ToDouble(row("kingaku"), False)
                    Dim kingaku2 As Double = Parse.ToDouble(row("kingaku2"), False)
                    '管理項目On
                    If kbn = 1 Then
                        CommonDocumentPrint.CalcReportDirectExpensesCosts(PrintConstructionEstimate._reportDirectConstructionCosts1, expensesKbn, CDec(kingaku1))
                    Else
                        CommonDocumentPrint.CalcReportDirectExpensesCosts(PrintConstructionEstimate._reportDirectConstructionCosts2, expensesKbn, CDec(kingaku2))
                    End If
                    ' Only labour entries go on to the breakdown sum, meaning keihi_kbn starts
                    ' with "1" and syubetsu_nbr starts with U or T. AndAlso skips the syubetsu
                    ' test for other codes, but an empty keihi_kbn, or an empty syubetsu_nbr under
                    ' a code starting with "1", makes Substring throw.
                    If expensesKbn.Substring(0, 1) = "1" AndAlso CommonFunctions.MatchingValues(expensesType.Substring(0, 1), {"U", "T"}) Then
                        '労務費の職種・種別を取得
                        Dim occupationsKind As String = expensesType
                        '集計
                        Dim taiwaKumiawase As String = Parse.ToString(row("taiwa_kumiawase"), False).Trim
                        ' Quantities in unit C1 are divided by 100 before summing, so a value of
                        ' 250 is summed as 2.5; quantities in other units pass through unchanged.
                        If row("tani_code").ToString = "C1" Then
                            suryo1 = Parse.ToDouble(row("suryo1") / 100, False)
                            suryo2 = Parse.ToDouble(row("suryo2") / 100, False)
                        Else
                            suryo1 = Parse.ToDouble(row("suryo1"), False)
                            suryo2 = Parse.ToDouble(row("suryo2"), False)
                        End If

                        If kbn = 1 Then
                            ' Every labour row receives the same title and detail tables read at
                            ' the start, and both quantities are passed whatever kbn is.
                            CommonDocumentPrint.SumConstructionBreakdownDirect(kbn, PrintConstructionEstimate._reportDirectConstructionCosts1, occupationsKind,
                                                   taiwaKumiawase, suryo1, suryo2, sekoTitleData, sekoDetailData)
                        Else
                            CommonDocumentPrint.SumConstructionBreakdownDirect(kbn, PrintConstructionEstimate._reportDirectConstructionCosts2, occupationsKind,
                                                   taiwaKumiawase, suryo1, suryo2, sekoTitleData, sekoDetailData)
                        End If

                    End If

                End If
            Next

            ' Runs after all rows have been added, so the land-improvement rounding applies to the
            ' final totals. Each of the 15 codes that ChangeStrings gives for 1 to 15 is replaced
            ' by its LandMarume result.
            If _workExpensesBasic.WorkKubun = DocumentPrintDefinition.WorkKbn.LandImprovement.ToString("D") AndAlso _workExpensesBasic.HasuAdjustment AndAlso _workExpensesBasic.TankaHiritsu = 1 Then
                Dim strCode As String = String.Empty
                For i As Integer = 1 To 15
                    strCode = CommonDocumentPrint.ChangeStrings(i, 2)
                    If kbn = 1 Then
                        PrintConstructionEstimate._reportDirectConstructionCosts1(strCode) = CommonDocumentPrint.LandMarume(_workExpensesBasic.WorkKubun, CDec(PrintConstructionEstimate._reportDirectConstructionCosts1(strCode)))
                    Else
                        PrintConstructionEstimate._reportDirectConstructionCosts2(strCode) = CommonDocumentPrint.LandMarume(_workExpensesBasic.WorkKubun, CDec(PrintConstructionEstimate._reportDirectConstructionCosts2(strCode)))
                    End If
                Next
            End If
        Catch ex As Exception
            ' The exception is logged and rethrown, so a failure partway through leaves whatever
            ' amounts were already added in the shared tables.
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' SaveSekoUchiwakeDEdit
    ''' </summary>
    ''' <param name="sekoDrow">Datarow</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SaveSekoUchiwakeDEdit(sekoDrow As DataRow) As KjSekouchiwakeDEditEntity
        ' The entity is created before Try, but any conversion failure is rethrown, so a partly
        ' filled entity is never returned.
        Dim entity As New KjSekouchiwakeDEditEntity
        Try
            entity.WorkKbn = sekoDrow("work_kbn").ToString
            entity.TypeNbr = sekoDrow("type_nbr").ToString
            entity.KoujiNbr = sekoDrow("kouji_nbr").ToString
            ' Numeric columns go through ToString and then CInt, CDec or CDbl; a DBNull column
            ' becomes an empty string, which these conversions reject with an exception rather
            ' than reading as zero.
            entity.UchiwakeId = CInt(sekoDrow("uchiwake_id").ToString)
            entity.UchiwakeShosaiId = CInt(sekoDrow("uchiwake_shosai_id").ToString)
            entity.CommonCode = sekoDrow("common_code").ToString
            entity.CommonCodeMasterKbn = sekoDrow("common_code_master_kbn").ToString
            entity.KouseiKbn = sekoDrow("kousei_kbn").ToString
            entity.KouseiKbnId = CInt(sekoDrow("kousei_kbn_id").ToString)
            entity.UchiwakeNbr = sekoDrow("uchiwake_nbr").ToString
            entity.MeisaiCommonCode = sekoDrow("meisai_common_code").ToString
            entity.MeisaiCommonCodeKbn = sekoDrow("meisai_common_code_kbn").ToString
            entity.MeisaiLocalCode = sekoDrow("meisai_local_code").ToString
            entity.Meisyo = sekoDrow("meisyo").ToString
            entity.kikaku = sekoDrow("kikaku").ToString
            entity.Tekiyo = sekoDrow("tekiyo").ToString
            entity.Suryo = CDec(sekoDrow("suryo").ToString)
            entity.TaniCode = sekoDrow("tani_code").ToString
            entity.TaniName = sekoDrow("tani_name").ToString
            entity.KijyunTanka = CDbl(sekoDrow("kijyun_tanka").ToString)
            entity.Tanka = CDbl(sekoDrow("tanka").ToString)
            entity.Kingaku = CDec(sekoDrow("kingaku").ToString)
            entity.Kouseihi = CDbl(sekoDrow("kouseihi").ToString)
            entity.MeisaiCommonCodeTokyo = sekoDrow("meisai_common_code_tokyo").ToString
            entity.MeisaiCommonCodeKbnTokyo = sekoDrow("meisai_common_code_kbn_tokyo").ToString
            entity.MeisyoTokyo = sekoDrow("meisyo_tokyo").ToString
            entity.KikakuTokyo = sekoDrow("kikaku_tokyo").ToString
            entity.TekiyoTokyo = sekoDrow("tekiyo_tokyo").ToString
            entity.TankaTokyo = CDec(sekoDrow("tanka_tokyo").ToString)
            entity.Bikou1 = sekoDrow("bikou1").ToString
            entity.Bikou2 = sekoDrow("bikou2").ToString
            entity.Bikou3 = sekoDrow("bikou3").ToString
            entity.Bikou4 = sekoDrow("bikou4").ToString
            entity.GaitouJyoken = sekoDrow("gaitou_jyoken").ToString
            entity.TaiwaSentakuJyoken = sekoDrow("taiwa_sentaku_jyoken").ToString
            entity.DenominatorRatio = CDbl(sekoDrow("denominator_ratio").ToString)
            entity.NumeratorRatio = CDbl(sekoDrow("numerator_ratio").ToString)
            entity.SetteiKbn = sekoDrow("settei_kbn").ToString
            entity.SetteiSushiki = sekoDrow("settei_sushiki").ToString
            entity.Setteichi = CDbl(sekoDrow("setteichi").ToString)
            entity.ShozappiFlag = sekoDrow("shozappi_flag").ToString
            entity.ShozappiKubun = sekoDrow("shozappi_kubun").ToString
            entity.HiatariSekoryo = sekoDrow("hiatari_sekoryo").ToString
            entity.KeijyoRitsu = CDec(sekoDrow("keijyo_ritsu").ToString)
            entity.KeihiKbn = sekoDrow("keihi_kbn").ToString
            ' KadouKbn1 is converted to Decimal while the other three are Integer; CInt rounds
            ' text such as "2.5" to 2 under banker's rounding.
            entity.KadouKbn1 = CDec(sekoDrow("kadou_kbn1").ToString)
            entity.KadouKbn2 = CInt(sekoDrow("kadou_kbn2").ToString)
            entity.KadouKbn3 = CInt(sekoDrow("kadou_kbn3").ToString)
            entity.KadouKbn4 = CInt(sekoDrow("kadou_kbn4").ToString)

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try

        ' Reached only when every column converted, so the returned entity always has all fields
        ' set from the row.
        Return entity

    End Function
#End Region

End Class
End Namespace
