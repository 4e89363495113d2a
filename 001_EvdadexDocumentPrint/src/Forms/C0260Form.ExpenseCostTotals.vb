' Computes expense totals for the document print form: direct construction costs in a Hashtable
' keyed by code strings, and temporary-construction costs in three-key Dic3 tables indexed by item
' number and expense category. Rows of a breakdown DataTable are filtered by KousyuNbr, KeihiKbn
' and the nbr range, and their amounts are passed to CommonDocumentPrint helpers that accumulate
' them per category. The methods share form state: _minDataNbr/_maxDataNbr, _initData.WorkKubun,
' _himokuList, _calckeihiList and _saveDirectTotal. CulcKasetsuStackingCosts calls itself to fold
' nested breakdowns into per-unit costs. Each method logs any exception and rethrows it.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports Tortalix.Standard
Imports Tortalix.Standard.Attributes
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Entities
Imports System.Math

Namespace Forms
Partial Public Class C0260Form
	Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "変数"

    '初期表示時に取得したデータ

#End Region

    ''' <summary>
    ''' 直接工事費の計算
    ''' </summary>
    Private Sub SetReportChokuKeihiFirstOrChange(ByVal kbn As Integer, ByRef reportDirectConstructionCosts As Hashtable, ByVal data As DataTable)
        ' Updates the caller's Hashtable in place. kbn 1 reads SumKingaku1 and any other value
        ' reads SumKingaku2. Only KousyuNbr 6 rows feed the main loop.
        Try
            Dim lc_strColumnName As String = String.Empty
            If kbn = 1 Then
                lc_strColumnName = "SumKingaku1"
            Else
                lc_strColumnName = "SumKingaku2"
            End If

            Dim findChokuRows As DataRow() = Nothing
            findChokuRows = data.Select("KousyuNbr=6")

            Dim commonDC As New Hashtable
            commonDC = CommonDocumentPrint.MakeReportExpensesSaveTable()

            ' Snapshot of "00" taken before the loop, so that work category 3 can rebuild "00"
            ' from this value and drop whatever the loop added to it.
            _saveDirectTotal = reportDirectConstructionCosts("00")

            For Each expRow In findChokuRows 'expense rows foreach 
                ' The nbr range filter applies only to these two KeihiKbn codes. Rows with other
                ' codes skip the range check and go through the _calcReprtFlag test.
                If expRow.Item("KeihiKbn") = "10000000" OrElse expRow.Item("KeihiKbn") = "70000000" Then '費用区分が人件費または間接人件費 

                    If expRow.Item("nbr") >= _minDataNbr And expRow.Item("nbr") <= _maxDataNbr Then '内訳ナンバーが範囲内
                        Call CommonDocumentPrint.CalcReportDirectExpensesCosts(reportDirectConstructionCosts, Parse.ToString(expRow.Item("KeihiKbn"), False), Parse.ToDecimal(expRow.Item(lc_strColumnName), False), Parse.ToInteger(expRow.Item("BreakdownDetailDataFlag"), False))
                    End If
                Else '費用区分が人件費または間接人件費以外
                    If _calcReprtFlag Then '消費税を計算の場合

                    Else
                        Call CommonDocumentPrint.CalcReportDirectExpensesCosts(reportDirectConstructionCosts, Parse.ToString(expRow.Item("KeihiKbn"), False), Parse.ToDecimal(expRow.Item(lc_strColumnName), False), Parse.ToInteger(expRow.Item("BreakdownDetailDataFlag"), False))
                    End If
                End If
            Next expRow

            ' For work category 3, "01" is rebuilt from the in-range KousyuNbr 3 rows, always
            ' using SumKingaku1 and rounding each value with LandMarume. Example: a saved "00" of
            ' 1000 and rounded rows of 200 and 300 give "01" = 500 and "00" = 1500.
            If _initData.WorkKubun = 3 Then
                findChokuRows = data.Select("KousyuNbr=3")

                reportDirectConstructionCosts("01") = 0
                reportDirectConstructionCosts("00") = _saveDirectTotal

                For Each expRow In findChokuRows 'expense rows foreach 
                    If expRow.Item("nbr") >= _minDataNbr And expRow.Item("nbr") <= _maxDataNbr Then '内訳ナンバーが範囲内
                        reportDirectConstructionCosts("01") += CommonDocumentPrint.LandMarume(_initData.WorkKubun, CType(expRow.Item("SumKingaku1"), Decimal))
                    End If
                Next expRow
                reportDirectConstructionCosts("00") += reportDirectConstructionCosts("01")
                ' Every combined key is the item key followed by the expense key, and each of
                ' those cells is rounded again with LandMarume.
                For Each x In _himokuList.n
                    For Each str As String In _calckeihiList.CalcKeihi.Keys
                        reportDirectConstructionCosts(x.Key & str) = CommonDocumentPrint.LandMarume(_initData.WorkKubun, reportDirectConstructionCosts(x.Key & str))
                    Next
                Next
            End If

            '工種No--
            Dim lc_minkousyu As Integer = 0

            ' On an empty table, or one where KousyuNbr is all null, Compute returns DBNull.
            ' lc_minkousyu then stays 0, and the select finds only rows whose KousyuNbr is 0.
            Dim lc_minVal = data.Compute(String.Format("Min({0})", "KousyuNbr"), String.Empty)
            If Not Tortalix.Standard.CommonFunctions.IsNull(lc_minVal) Then
                lc_minkousyu = CInt(lc_minVal)
            End If
            findChokuRows = data.Select("KousyuNbr = " & lc_minkousyu.ToString)

            ' "99" copies "01" for work category 3. Otherwise the chosen column of the
            ' lowest-KousyuNbr rows is added to the existing "99" value, which is not reset first.
            ' Example: a starting value of 0 and rows of 40 and 60 give 100.
            If _initData.WorkKubun = 3 Then
                reportDirectConstructionCosts("99") = reportDirectConstructionCosts("01")
            Else
                For Each expRow In findChokuRows
                    reportDirectConstructionCosts("99") += CDec(expRow.Item(lc_strColumnName).ToString())
                Next expRow
            End If

        Catch ex As Exception
            ' Logging before rethrowing keeps a record while the caller still sees the failure.
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' 仮設1設定
    ''' </summary>
    Private Sub SetKasetuKeihiData(ByVal koujiKbn As String, ByVal data As DataTable, ByRef commonTemporaryConstruction As Dic3(Of String, String, Decimal), ByVal workArea As Integer)


        ' Walks rows in table order. Each KousyuNbr 1 row acts as a header that sets the current
        ' item number, and the KousyuNbr 6 rows after it are booked under that number. Rows with
        ' any other KousyuNbr are ignored, so the order of the table decides which item each
        ' amount lands in.
        Try
            '費用項目NO.--
            Dim expItem As New DocumentPrintDefinition.Himoku

            Dim lc_strHimokuNo1 As String = String.Empty
            Dim lc_SekoNo As String = String.Empty
            Dim keisenKasetuRow As DataRow
            If koujiKbn = "1" Then
                lc_SekoNo = "SumKingaku1"
            Else
                lc_SekoNo = "SumKingaku2"
            End If
            For Each keisenKasetuRow In data.Rows()
                If keisenKasetuRow("KousyuNbr").ToString = "1" Then
                    Dim lc_strHimoku1 As String = keisenKasetuRow("Himoku1").ToString
                    ' The first definition whose text equals Himoku1 wins, and key 8 also matches
                    ' when the text contains 業務委託料. If nothing matches, the number from the
                    ' previous header is kept, and it is empty before the first header.
                    For Each lc_strHimokuNo In expItem.n
                        If lc_strHimokuNo.Value = lc_strHimoku1 Or (lc_strHimokuNo.Key = "8" And lc_strHimoku1.Contains("業務委託料")) Then
                            lc_strHimokuNo1 = lc_strHimokuNo.Key
                            Exit For
                        End If
                    Next lc_strHimokuNo
                    ' Either spelling forces item 6, even when the lookup above matched another
                    ' key.
                    If lc_strHimoku1 = "事業損失施設防止費" Or lc_strHimoku1 = "事業損失防止施設費" Then '項目に”事業損失施設防止費”があれば
                        lc_strHimokuNo1 = "6"
                    End If
                ElseIf keisenKasetuRow("KousyuNbr").ToString = "6" Then
                    ' Item 6 goes to the business-loss calculator. Every other item, including an
                    ' empty number, goes to the general temporary-cost calculator.
                    If lc_strHimokuNo1 = "6" Then
                        Call CommonDocumentPrint.CalcKasetsuBussinessLossExpensesCosts(commonTemporaryConstruction, keisenKasetuRow("KeihiKbn").ToString, CType(keisenKasetuRow.Item(lc_SekoNo).ToString, Decimal), lc_strHimokuNo1, Parse.ToInteger(keisenKasetuRow.Item("BreakdownDetailDataFlag"), False))
                    Else
                        Call CommonDocumentPrint.CalcKasetsuExpensesCosts(commonTemporaryConstruction, keisenKasetuRow("KeihiKbn").ToString, CType(keisenKasetuRow.Item(lc_SekoNo).ToString, Decimal), lc_strHimokuNo1, Parse.ToInteger(keisenKasetuRow.Item("BreakdownDetailDataFlag"), False))
                    End If
                End If
            Next
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' 仮設1設定
    ''' </summary>
    Private Sub SetReportKasetuKeihiData(ByVal kbn As Integer, ByVal data As DataTable, ByVal areaCnt As Integer)

        ' Calls ChangeStrings with areaCnt and 2. It then classifies KousyuNbr 1 rows with the
        ' same lookup as SetKasetuKeihiData, but against _himokuList instead of a new Himoku
        ' definition.
        Try
            '費用項目NO.--
            Dim lc_strHimokuNo1 As String = String.Empty, lc_strHimokuNo3 As String = String.Empty

            CommonDocumentPrint.ChangeStrings(areaCnt, 2)

            Dim lc_chinNaienSum1 As Decimal = 0
            Dim lc_chinGaicyuRyoSum1 As Decimal = 0
            Dim lc_NaiHutuKeiSum1 As Decimal = 0
            Dim lc_GaiHutuKeiSum1 As Decimal = 0
            Dim keisenKasetuRow As DataRow
            For Each keisenKasetuRow In data.Rows()
                '④工種='1'（計画工種）'
                If keisenKasetuRow("KousyuNbr").ToString = "1" Then
                    Dim lc_strHimoku1 As String = keisenKasetuRow("Himoku1").ToString
                    For Each lc_strHimokuNo In _himokuList.n

                        If lc_strHimokuNo.Value = lc_strHimoku1 Or (lc_strHimokuNo.Key = "8" And lc_strHimoku1.Contains("業務委託料")) Then
                            lc_strHimokuNo1 = lc_strHimokuNo.Key
                            Exit For
                        End If

                    Next lc_strHimokuNo
                    '②項目＝"事業損失施設防止費"の時
                    If lc_strHimoku1 = "事業損失施設防止費" Or lc_strHimoku1 = "事業損失防止施設費" Then '項目に”事業損失施設防止費”があれば
                        lc_strHimokuNo1 = "6"
                    End If
                    '①処理区分:計画工事(1)の時計画仮設工事区分　<>'6' 仮設・内内
                    If kbn = 1 Then
                        If lc_strHimokuNo1 <> "6" Then
                            If lc_strHimokuNo1 = "8" Then Continue For
                        Else
                            lc_chinNaienSum1 += Parse.ToDecimal(keisenKasetuRow("SumKingaku2"), False)
                            Continue For
                        End If
                        lc_chinGaicyuRyoSum1 += Parse.ToDecimal(keisenKasetuRow("SumKingaku2"), False)
                    Else
                        If lc_strHimokuNo1 <> "6" Then
                            If lc_strHimokuNo1 = "8" Then Continue For
                        Else
                            lc_chinNaienSum1 += Parse.ToDecimal(keisenKasetuRow("SumKingaku1"), False)
                            lc_NaiHutuKeiSum1 += Parse.ToDecimal(keisenKasetuRow("SumKingaku2"), False)
                            Continue For
                        End If
                        lc_chinGaicyuRyoSum1 += Parse.ToDecimal(keisenKasetuRow("SumKingaku1"), False)
                        lc_GaiHutuKeiSum1 += Parse.ToDecimal(keisenKasetuRow("SumKingaku2"), False)
                    End If

                End If

            Next keisenKasetuRow

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' 仮設数量明細の作成
    ''' </summary>
    ''' <returns></returns>
    Private Function CulcKasetsuStackingCosts(ByVal entH As KjSekouchiwakeEditEntity, ByRef stackExpensesCosts As Dic3(Of String, String, Decimal), ByVal himokuNbr As String, ByVal dop As SekoUchiwakeDataOperator) As Decimal
        ' Recursively costs one breakdown header. Leaf detail rows add quantity × unit price into
        ' a local table by KeihiKbn. Detail rows whose code starts with T are costed by recursion
        ' and scaled by their quantity. The totals are divided by the header quantity and written
        ' into stackExpensesCosts, and the "11" cell for himokuNbr is returned.
        Dim subSekoUchiwakeDEdit As KjSekouchiwakeDEditEntity
        Dim sekoUchiwakeDEditRows As DataTable
        Dim subSekoUchiwakeEdit As KjSekouchiwakeEditEntity
        Dim sekoUchiwakeEditRows As DataTable
        Dim culcStackExpensesCosts As Dic3(Of String, String, Decimal)

        CulcKasetsuStackingCosts = 0

        culcStackExpensesCosts = New Dic3(Of String, String, Decimal)
        culcStackExpensesCosts = CommonDocumentPrint.MakeKasetsuExpensesSaveTable()
        Dim BtanKasetsuStackE As New Dic3(Of String, String, Decimal)
        BtanKasetsuStackE = CommonDocumentPrint.MakeKasetsuExpensesSaveTable()

        Try
            ' Only these five key fields are copied from the header to build the detail query.
            subSekoUchiwakeDEdit = New KjSekouchiwakeDEditEntity
            subSekoUchiwakeDEdit.WorkKbn = entH.WorkKbn
            subSekoUchiwakeDEdit.TypeNbr = entH.TypeNbr
            subSekoUchiwakeDEdit.KoujiNbr = entH.KoujiNbr
            subSekoUchiwakeDEdit.CommonCode = entH.CommonCode
            subSekoUchiwakeDEdit.UchiwakeId = entH.UchiwakeId

            Console.WriteLine("CalcKasetsuStackingCosts d_CommonCode = " & entH.CommonCode)

            'データを取得します。
            sekoUchiwakeDEditRows = Nothing
            sekoUchiwakeDEditRows = dop.GetkjSekoUchiwakeDEditData(subSekoUchiwakeDEdit)

            If sekoUchiwakeDEditRows IsNot Nothing AndAlso (sekoUchiwakeDEditRows.Rows.Count > 0) Then
                For Each sekoUchiwakeDEditRow As DataRow In sekoUchiwakeDEditRows.Rows

                    subSekoUchiwakeDEdit = CommonDocumentPrint.SaveSekoUchiwakeDEdit(sekoUchiwakeDEditRow)

                    ' A code beginning with T refers to a nested breakdown, which is costed
                    ' recursively instead of read as a priced line.
                    If subSekoUchiwakeDEdit.MeisaiCommonCode.StartsWith("T", StringComparison.Ordinal) Then 't列共通コードがTで始まる工事内訳詳細を呼びもど

                        ' entH is reused as the query for the nested header. Its keys are
                        ' overwritten with form-wide values and HiyoShubetsu 2, while its Suryo is
                        ' not touched here, so the final division still uses the header quantity.
                        entH.WorkKbn = _initData.WorkKubun      '処理区分
                        entH.TypeNbr = _initData.TypeNbr        '種別No
                        entH.KoujiNbr = _initData.ConstructionNumber    '工事No
                        entH.CommonCode = subSekoUchiwakeDEdit.MeisaiCommonCode  '内訳共通コード
                        entH.TaiwaKumiawase = entH.TaiwaKumiawase
                        entH.HiyoShubetsu = 2 '費用種別＝2(計画仮設費用)

                        Console.WriteLine(" d_MeisaiCommonCode = " & entH.CommonCode)

                        '内訳データより存在チェックします。
                        sekoUchiwakeEditRows = Nothing
                        sekoUchiwakeEditRows = dop.GetKjSekoUchiwakeEditData(entH)
                        If sekoUchiwakeEditRows IsNot Nothing AndAlso (sekoUchiwakeEditRows.Rows.Count > 0) Then

                            subSekoUchiwakeEdit = New KjSekouchiwakeEditEntity
                            ' Only the first matching header row is used.
                            subSekoUchiwakeEdit = CommonDocumentPrint.SaveSekoUchiwakeEdit(CType(sekoUchiwakeEditRows(0), DataRow))

                            Dim entExp As New ConstructionDetailEntity

                            entExp.KeihiKbn = sekoUchiwakeDEditRow("keihi_kbn").ToString
                            ' A fresh table for each nested code stops results from earlier nested
                            ' rows leaking into this one.
                            culcStackExpensesCosts = CommonDocumentPrint.MakeKasetsuExpensesSaveTable()
                            ' The recursive result, the nested "11" cell for himokuNbr, serves as
                            ' this row's unit price.
                            entExp.Tanka1 = CulcKasetsuStackingCosts(subSekoUchiwakeEdit, culcStackExpensesCosts, himokuNbr, dop)
                            entExp.Volume1 = sekoUchiwakeDEditRow("suryo").ToString
                            entExp.Tani = sekoUchiwakeDEditRow("tani_name").ToString

                            For Each hmk In _himokuList.n
                                For Each keihi In _calckeihiList.CalcKeihi.Keys
                                    ' Each nested per-unit cost is combined with this row's
                                    ' quantity through TrancateNumber and added to the running
                                    ' totals.
                                    BtanKasetsuStackE(hmk.Key, keihi) += CDec(CommonDocumentPrint.TrancateNumber(entExp.Volume1, culcStackExpensesCosts(hmk.Key, keihi)))
                                Next keihi
                            Next hmk

                        End If

                    Else
                        ' Leaf line: quantity × unit price, for example 3 × 100 = 300, booked
                        ' under the row's KeihiKbn. Item 6 uses the business-loss calculator.
                        CulcKasetsuStackingCosts = CType(subSekoUchiwakeDEdit.Suryo * subSekoUchiwakeDEdit.Tanka, Decimal)
                        If himokuNbr = "6" Then

                            Call CommonDocumentPrint.CalcKasetsuBussinessLossExpensesCosts(BtanKasetsuStackE, subSekoUchiwakeDEdit.KeihiKbn, CulcKasetsuStackingCosts, himokuNbr)
                        Else

                            Call CommonDocumentPrint.CalcKasetsuExpensesCosts(BtanKasetsuStackE, subSekoUchiwakeDEdit.KeihiKbn, CulcKasetsuStackingCosts, himokuNbr)
                        End If

                    End If
                Next sekoUchiwakeDEditRow

                For Each hmk In _himokuList.n
                    For Each keihi In _calckeihiList.CalcKeihi.Keys
                        ' Converts totals to per-unit costs rounded by CInt, which rounds halves
                        ' to even. For example, 300 / 2 = 150 and 301 / 2 = 150.5, which becomes
                        ' 150. A zero header quantity raises an exception, which is logged and
                        ' rethrown.
                        stackExpensesCosts(hmk.Key, keihi) = CInt(BtanKasetsuStackE(hmk.Key, keihi) / entH.Suryo)
                    Next keihi
                Next hmk
            End If
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

        ' This return replaces any value assigned to the function name above. When no detail rows
        ' exist, stackExpensesCosts is left unchanged and its existing cell is returned.
        Return stackExpensesCosts(himokuNbr, "11")

    End Function

End Class
End Namespace
