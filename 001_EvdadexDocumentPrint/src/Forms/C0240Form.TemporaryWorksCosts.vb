' Totals temporary-works expense amounts for each expense category of the construction breakdown
' print. SetReportKasetuKeihiData walks a flat detail table in row order: a category row
' (KousyuNbr 1) sets the current category number, and each later expense row (KousyuNbr 6) is
' added into the shared report table under that number. CulcKasetsuStackingCosts expands a
' breakdown recursively: detail rows whose common code starts with "T" refer to another breakdown,
' which is totalled first and then scaled by the row quantity, while other rows add quantity times
' unit price directly. Both routines log any exception before rethrowing it.
Option Explicit On

Imports Tortalix.Standard.Logging
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Definition.DocumentPrintDefinition
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Operation
Imports Status1 = Evdadex.Common.ComDefine.StatusCode

Namespace Forms

    ''' <summary>
    ''' C0240_工事内訳書受付一覧画面クラス
    ''' </summary>
    ''' <remarks></remarks>
    Partial Public Class C0240Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "定数 工事内訳書の転記用"

#End Region

#Region "工事工種別材料費項目帳票転記（単価・数量）"

        ''' <summary>
        ''' kbn 1 reads the SumKingaku1 column and any other value reads SumKingaku2. Results are
        ''' added into reportCommonTemporaryConstruction, and workArea is not read.
        ''' </summary>
        Private Sub SetReportKasetuKeihiData(kbn As Integer, data As DataTable, ByRef reportCommonTemporaryConstruction As Dic3(Of String, String, Decimal), workArea As Integer)
            Try
                ' Declared outside the loop so that the category found on a KousyuNbr 1 row
                ' carries over to every following KousyuNbr 6 row. Type 6 rows that come before
                ' any type 1 row use an empty category.
                Dim himokuNo As String = String.Empty
                Dim sumKingaku As String = String.Empty
                If kbn = 1 Then
                    sumKingaku = "SumKingaku1"
                Else
                    sumKingaku = "SumKingaku2"
                End If
                For Each rowChildDetail As DataRow In data.Rows
                    Dim kousyu As String = rowChildDetail("KousyuNbr").ToString
                    If kousyu = CStr(1) Then
                        Dim itemKeihi = rowChildDetail("Himoku1").ToString
                        ' The first list entry whose value equals the row's Himoku1 text wins, and
                        ' key "8" also matches the text 業務委託料. If nothing matches, himokuNo keeps
                        ' the previous category's number.
                        For Each item In _himokuList.n
                            If item.Value = itemKeihi OrElse
                               (item.Key = "8" And itemKeihi = "業務委託料") Then
                                himokuNo = item.Key
                                Exit For
                            End If

                        Next
                        ' Both spellings of the business-loss prevention facility cost are forced
                        ' to category 6, overriding any list match.
                        If itemKeihi = "事業損失施設防止費" Or itemKeihi = "事業損失防止施設費" Then
                            himokuNo = "6"
                        End If
                    ElseIf kousyu = CStr(6) Then

                        ' Category 6 goes through the business-loss calculation and every other
                        ' category through the regular one. CDec throws if the amount column does
                        ' not hold numeric text.
                        If himokuNo = "6" Then
                            CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCosts(reportCommonTemporaryConstruction,
                                                                                            rowChildDetail("KeihiKbn").ToString,
                                                                                            CDec(rowChildDetail(sumKingaku).ToString),
                                                                                            himokuNo)
                        Else
                            CommonDocumentPrint.CalcReportKasetsuExpensesCosts(reportCommonTemporaryConstruction,
                                                                               rowChildDetail("KeihiKbn").ToString,
                                                                               CDec(rowChildDetail(sumKingaku).ToString),
                                                                               himokuNo)
                        End If
                    End If
                Next

            Catch ex As Exception
                'ログに出力してからスロー
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Returns the per-unit amount in column "11" of category himokuNbr, and fills
        ''' stackExpensesCosts with per-unit amounts for every category and expense key. It recurses
        ''' once for each nesting level of "T" codes.
        ''' </summary>
        Private Function CulcKasetsuStackingCosts(entH As KjSekouchiwakeEditEntity,
                                                  ByRef stackExpensesCosts As Dic3(Of String, String, Decimal),
                                                  himokuNbr As String,
                                                  dop As SekoUchiwakeDataOperator) As Decimal
            Dim detailTotal As Decimal = Nothing
            Dim temporaryConstruct As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)
            temporaryConstruct = CommonDocumentPrint.MakeKasetsuExpensesSaveTable()
            Dim reportTemporaryConstruct As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)
            reportTemporaryConstruct = CommonDocumentPrint.MakeKasetsuExpensesSaveTable()
            Try
                'データの取得
                Dim initD As New KjSekouchiwakeDEditEntity
                initD.WorkKbn = entH.WorkKbn
                initD.TypeNbr = entH.TypeNbr
                initD.KoujiNbr = entH.KoujiNbr
                initD.CommonCode = entH.CommonCode
                initD.UchiwakeId = entH.UchiwakeId
                Console.WriteLine("CalcKasetsuStackingCosts d_CommonCode = " & entH.CommonCode)

                Dim workKasetsuD As DataTable = Nothing
                ' Details are looked up by the header's work kind, type, construction number,
                ' common code and breakdown id.
                workKasetsuD = dop.GetkjSekoUchiwakeDEditData(initD)
                If workKasetsuD IsNot Nothing AndAlso workKasetsuD.Rows.Count > 0 Then
                    For Each checkRow As DataRow In workKasetsuD.Rows
                        Dim db = CommonDocumentPrint.SaveSekoUchiwakeDEdit(checkRow)
                        ' A code starting with "T" (ordinal, case-sensitive comparison) points to
                        ' a nested breakdown, whose header is read with cost type 2.
                        If db.MeisaiCommonCode.ToString.StartsWith("T", StringComparison.Ordinal) Then

                            'データの取得
                            entH.WorkKbn = _initData.WorkKubun
                            entH.TypeNbr = _initData.TypeNbr
                            entH.KoujiNbr = _initData.ConstructionNumber
                            entH.CommonCode = db.MeisaiCommonCode.ToString
                            entH.TaiwaKumiawase = entH.TaiwaKumiawase
                            entH.HiyoShubetsu = 2
                            Console.WriteLine(" d_MeisaiCommonCode = " & entH.CommonCode)

                            Dim workKasetsuH As DataTable = Nothing
                            workKasetsuH = dop.GetKjSekoUchiwakeEditData(entH)

                            If workKasetsuH IsNot Nothing AndAlso workKasetsuH.Rows.Count > 0 Then

                                Dim dh = New KjSekouchiwakeEditEntity
                                'DEditEntityの格納
                                dh = CommonDocumentPrint.SaveSekoUchiwakeEdit(workKasetsuH(0))

                                Dim dataEdit As New ConstructionDetailEntity
                                dataEdit.KeihiKbn = checkRow("keihi_kbn").ToString
                                ' A fresh table for each nested row keeps the recursive call's
                                ' per-unit values from mixing with values from earlier rows.
                                temporaryConstruct = CommonDocumentPrint.MakeKasetsuExpensesSaveTable()
                                dataEdit.Tanka1 = CulcKasetsuStackingCosts(dh, temporaryConstruct, himokuNbr, dop)
                                dataEdit.Volume1 = checkRow("suryo").ToString
                                dataEdit.Tani = checkRow("tani_name").ToString
                                For Each itemHimoku In _himokuList.n
                                    For Each itemCalckeihi In _calckeihiList.CalcKeihi.Keys
                                        ' Each nested per-unit value is combined with this row's
                                        ' quantity through TrancateNumber and accumulated, so the
                                        ' nested breakdown is counted once per unit used.
                                        reportTemporaryConstruct(itemHimoku.Key, itemCalckeihi) +=
                                     CommonDocumentPrint.TrancateNumber(dataEdit.Volume1, CStr(temporaryConstruct(itemHimoku.Key, itemCalckeihi)))
                                    Next
                                Next
                            End If

                        Else
                            ' Leaf rows contribute quantity times unit price. For example,
                            ' quantity 2.5 at 400 adds 1000 under the row's expense class.
                            detailTotal = Convert.ToDouble(db.Suryo) * db.Tanka
                            If himokuNbr = "6" Then
                                CommonDocumentPrint.CalcKasetsuBussinessLossExpensesCosts(reportTemporaryConstruct, db.KeihiKbn, detailTotal, himokuNbr)
                            Else
                                CommonDocumentPrint.CalcKasetsuExpensesCosts(reportTemporaryConstruct, db.KeihiKbn, detailTotal, himokuNbr)
                            End If
                        End If
                    Next

                    For Each item In _himokuList.n
                        For Each itemCalckeihi In _calckeihiList.CalcKeihi.Keys
                            ' Totals are turned back into per-unit amounts for this breakdown.
                            ' CInt rounds halves to even and throws OverflowException beyond the
                            ' Int32 range, so 1250 over quantity 4 gives 312.5 and stores 312.
                            stackExpensesCosts(item.Key, itemCalckeihi) =
                                CInt(reportTemporaryConstruct(item.Key, itemCalckeihi) / entH.Suryo)
                        Next
                    Next
                End If

            Catch ex As Exception
                'ログに出力してからスロー
                Logger.WriteError(ex)
                Throw ex
            End Try

            ' When no detail rows are found, the table is left unchanged and this returns whatever
            ' it already held for that cell.
            Return stackExpensesCosts(himokuNbr, "11")
        End Function

#End Region

    End Class

End Namespace
