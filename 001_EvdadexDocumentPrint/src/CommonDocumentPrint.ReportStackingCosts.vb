' Builds zeroed cost-accumulation tables and fills them by walking construction breakdown detail
' rows. Each row's quantity and unit price give a truncated amount, which is added to the expense
' bucket chosen by JudgeExpensesCode and to the "00" total. A detail row whose common code starts
' with "T" is not priced directly: its cost breakdown header is fetched through the
' SekoUchiwakeDataOperator, and the same calculation recurses on it with a fresh table, so the
' returned per-unit total becomes that row's unit price. After all rows are summed, each bucket is
' divided by the header quantity and written into the caller's table, whose "00" entry is
' returned. The HiyoShubetsu 1 variant uses a flat Hashtable and the HiyoShubetsu 2 variant a
' two-key Dic3 whose first key is the item number, while a separate routine spreads one amount
' over several Dic3 buckets by character positions of an expense code.
Imports Tortalix.Standard.Logging
Imports Evdadex.Common.CommonEvdadexDefinition
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Definition.DocumentPrintDefinition
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Entities

Partial Public Class CommonDocumentPrint
    ''' <summary>
    ''' 精算見出し−経費(交通)を格納する容れ物の作成
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function MakeReportExpensesSaveTable() As System.Collections.Hashtable
        ' Each key of KeihiList.Keihi starts at the string "0" rather than a number;
        ' CalcReportStackingCosts adds to these entries through late-bound arithmetic or CDec.
        Dim exTable As New System.Collections.Hashtable
        Dim expenses As New KeihiList

        Try
            For Each key As String In expenses.Keihi.Keys
                exTable.Add(key, "0")
            Next
        Catch ex As Exception
            ' Failures are logged and then rethrown, so callers still receive the exception.
            Logger.WriteError(ex)
            Throw ex
        End Try

        Return exTable
    End Function

    ''' <summary>
    ''' 施工内訳−経費(仮設)を格納する容れ物の作成
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function MakeKasetsuExpensesSaveTable() As Dic3(Of String, String, Decimal)
        ' Every cell of the grid of Himoku keys by CalcKeihiList.CalcKeihi keys is set to 0, so a
        ' later += on any of them starts from zero.
        Dim exTable As New Dic3(Of String, String, Decimal)
        Dim himoku As New Himoku
        Dim expenses As New CalcKeihiList

        Try
            ' Only the Key of each pair in himoku.n is used; its Value is ignored.
            For Each himokuh As KeyValuePair(Of String, String) In himoku.n
                For Each key As String In expenses.CalcKeihi.Keys
                    exTable.Item(himokuh.Key, key) = 0
                Next
            Next
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

        Return exTable
    End Function

    ''' <summary>
    ''' 精算見出し−経費(仮設)を格納する容れ物の作成
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function MakeReportKasetsuExpensesSaveTable() As Dic3(Of String, String, Decimal)
        ' Same grid as MakeKasetsuExpensesSaveTable but with KeihiList.Keihi keys as the second
        ' key, matching the keys CalcReportKasetsuStackingCosts reads and writes.
        Dim exTable As New Dic3(Of String, String, Decimal)
        Dim himoku As New Himoku
        Dim expenses As New KeihiList

        Try
            For Each himokuh As KeyValuePair(Of String, String) In himoku.n
                For Each key As String In expenses.Keihi.Keys
                    exTable.Item(himokuh.Key, key) = 0
                Next
            Next
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

        Return exTable
    End Function

    ''' <summary>
    ''' 施工内訳−経費(交通)を計算したものを格納する
    ''' </summary>
    ''' <param name="entH"></param>
    ''' <param name="stackExpensesCosts"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CalcReportStackingCosts(ByVal entH As KjSekouchiwakeEditEntity, _
                                                   ByRef stackExpensesCosts As System.Collections.Hashtable, _
                                                   ByVal dop As SekoUchiwakeDataOperator) As Decimal
        Dim _itemResult As Decimal = 0
        Dim exList As New KeihiList
        Dim entD As New KjSekouchiwakeDEditEntity
        Dim _dtD As DataTable   '施工内訳明細
        Dim _dtIndH As DataTable '費用内訳
        Dim tmpStackExpensesCosts As New System.Collections.Hashtable
        tmpStackExpensesCosts = MakeReportExpensesSaveTable()
        ' saveData collects this call's own sums; the caller's stackExpensesCosts is written only
        ' once, after every detail row has been summed.
        Dim saveData = MakeReportExpensesSaveTable()

        Try

            ' The detail query is keyed by the header's WorkKbn, TypeNbr, KoujiNbr, CommonCode and
            ' UchiwakeId.
            With entD
                .WorkKbn = entH.WorkKbn
                .TypeNbr = entH.TypeNbr
                .KoujiNbr = entH.KoujiNbr
                .CommonCode = entH.CommonCode
                .UchiwakeId = entH.UchiwakeId
            End With

            _dtD = Nothing
            _dtD = dop.GetkjSekoUchiwakeDEditData(entD)
            ' With no detail rows stackExpensesCosts is left as the caller passed it, so the
            ' result is whatever its "00" entry already held, 0 for a fresh table.
            If Not _dtD Is Nothing AndAlso 0 < _dtD.Rows.Count Then
                For Each dr As DataRow In _dtD.Rows
                    ' entD is reused: the query entity is overwritten by each row's converted
                    ' entity.
                    entD = SaveSekoUchiwakeDEdit(dr)

                    'Tならば、費用内訳から取得し再計算
                    If entD.MeisaiCommonCode.ToString.StartsWith("T", StringComparison.Ordinal) Then

                        '費用内訳
                        entH.WorkKbn = entD.WorkKbn
                        ' entH is reused as the lookup key for the cost breakdown; its Suryo,
                        ' which the final division needs, is not changed here.
                        entH.TypeNbr = entD.TypeNbr
                        entH.KoujiNbr = entD.KoujiNbr
                        entH.CommonCode = entD.MeisaiCommonCode.ToString

                        entH.TaiwaKumiawase = entH.TaiwaKumiawase
                        ' Cost type 1 selects the breakdown read by this method;
                        ' CalcReportKasetsuStackingCosts uses 2.
                        entH.HiyoShubetsu = 1 '経費(交通)

                        _dtIndH = Nothing
                        _dtIndH = dop.GetKjSekoUchiwakeEditData(entH)

                        If Not _dtIndH Is Nothing AndAlso _dtIndH.Rows.Count > 0 Then
                            Dim _entIndH As New KjSekouchiwakeEditEntity
                            ' Only the first breakdown row is used as the nested header.
                            _entIndH = SaveSekoUchiwakeEdit(_dtIndH(0))

                            Dim _conDetailEnt As New ConstructionDetailEntity
                            _conDetailEnt.KeihiKbn = dr.Item("keihi_kbn").ToString
                            ' A fresh table for each nested row keeps one nested result from
                            ' mixing into the next.
                            tmpStackExpensesCosts = MakeReportExpensesSaveTable()
                            ' Recursion: the nested header's per-unit "00" total becomes this
                            ' row's unit price, and a chain of "T" codes keeps recursing until a
                            ' level has no "T" rows.
                            _conDetailEnt.Tanka1 = CalcReportStackingCosts(_entIndH, tmpStackExpensesCosts, dop)
                            _conDetailEnt.Volume1 = dr.Item("suryo").ToString
                            _conDetailEnt.Tani = dr.Item("tani_name").ToString

                            '取得した明細行の数量、単価の積をトランケートしてから加算する
                            Dim _kojiHimokuNbr As String = JudgeExpensesCode(entD.KeihiKbn)
                            ' The bucket is chosen from entD.KeihiKbn; TrancateNumber combines the
                            ' row's suryo column with the nested unit price, and the same amount
                            ' also goes into the "00" total.
                            saveData(_kojiHimokuNbr) += TrancateNumber(_conDetailEnt.Volume1, _conDetailEnt.Tanka1)
                            saveData("00") += TrancateNumber(_conDetailEnt.Volume1, _conDetailEnt.Tanka1)

                        End If
                    Else

                        '通常計算
                        '取得した明細行の数量、単価の積をトランケートしてから加算する
                        _itemResult = CType(Int(entD.Suryo * entD.Tanka), Decimal)

                        '経費区分コードの科目判定
                        '各科目に計算結果を加算する
                        Dim _kojiHimokuNbr As String = JudgeExpensesCode(entD.KeihiKbn)
                        ' Rows whose expense code maps to an empty bucket are dropped entirely,
                        ' even from the "00" total. Example: Suryo 2.5 and Tanka 333 give 832.5,
                        ' which Int floors to 832 before it is added.
                        If Not String.IsNullOrEmpty(_kojiHimokuNbr) Then
                            saveData(_kojiHimokuNbr) = CDec(saveData(_kojiHimokuNbr)) + _itemResult
                            saveData("00") += _itemResult
                        End If
                    End If
                Next

                'データのセットが終わったら精算見出し行で割る
                For Each key As String In exList.Keihi.Keys
                    ' Each bucket becomes a per-unit amount by dividing by the header quantity and
                    ' flooring with Int; a sum of 832 with entH.Suryo 4 stores 208, and 833 also
                    ' gives 208. Both tables are addressed through ChangeStrings(key, 2).
                    stackExpensesCosts(ChangeStrings(key, 2)) = Int(saveData(ChangeStrings(key, 2)) / entH.Suryo)
                Next
            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

        ' The "00" total is what a recursive caller takes as a unit price.
        Return stackExpensesCosts("00")

    End Function

    ''' <summary>
    ''' 精算見出し−経費(仮設)の額を取得する
    ''' </summary>
    ''' <param name="entH"></param>
    ''' <param name="stackExpensesCosts"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CalcReportKasetsuStackingCosts(ByVal entH As KjSekouchiwakeEditEntity, _
                                                          ByRef stackExpensesCosts As Dic3(Of String, String, Decimal), _
                                                          ByVal himokuNbr As String, _
                                                          ByVal dop As SekoUchiwakeDataOperator) As Decimal
        Dim _itemResult As Decimal = 0
        Dim entD As New KjSekouchiwakeDEditEntity
        Dim _dtD As DataTable   '施工内訳明細
        Dim _dtIndH As DataTable '費用内訳
        Dim tmpStackExpensesCosts As New Dic3(Of String, String, Decimal)
        tmpStackExpensesCosts = MakeReportKasetsuExpensesSaveTable()
        ' saveData is a full grid, but this call only touches the row keyed by himokuNbr.
        Dim saveData = MakeReportKasetsuExpensesSaveTable()

        Try

            With entD
                .WorkKbn = entH.WorkKbn
                .TypeNbr = entH.TypeNbr
                .KoujiNbr = entH.KoujiNbr
                .CommonCode = entH.CommonCode
                .UchiwakeId = entH.UchiwakeId
            End With

            _dtD = Nothing
            _dtD = dop.GetkjSekoUchiwakeDEditData(entD)
            If Not _dtD Is Nothing AndAlso 0 < _dtD.Rows.Count Then
                For Each dr As DataRow In _dtD.Rows
                    entD = SaveSekoUchiwakeDEdit(dr)

                    'Tならば、費用内訳から取得し再計算
                    If entD.MeisaiCommonCode.ToString.StartsWith("T", StringComparison.Ordinal) Then

                        '費用内訳
                        entH.WorkKbn = entD.WorkKbn
                        ' entH is reused as the lookup key for the cost breakdown; its Suryo is
                        ' left for the final division.
                        entH.TypeNbr = entD.TypeNbr
                        entH.KoujiNbr = entD.KoujiNbr
                        entH.CommonCode = entD.MeisaiCommonCode.ToString

                        entH.TaiwaKumiawase = entH.TaiwaKumiawase
                        ' Cost type 2 selects the breakdown read here; CalcReportStackingCosts
                        ' uses 1.
                        entH.HiyoShubetsu = 2

                        _dtIndH = Nothing
                        _dtIndH = dop.GetKjSekoUchiwakeEditData(entH)

                        If Not _dtIndH Is Nothing AndAlso _dtIndH.Rows.Count > 0 Then
                            Dim _entIndH As New KjSekouchiwakeEditEntity
                            _entIndH = SaveSekoUchiwakeEdit(_dtIndH(0))

                            Dim _conDetailEnt As New ConstructionDetailEntity
                            _conDetailEnt.KeihiKbn = dr.Item("keihi_kbn").ToString
                            tmpStackExpensesCosts = MakeReportKasetsuExpensesSaveTable()
                            ' The same himokuNbr is passed down, so nested levels fill the same
                            ' item row of their own fresh tables.
                            _conDetailEnt.Tanka1 = CalcReportKasetsuStackingCosts(_entIndH, tmpStackExpensesCosts, himokuNbr, dop)
                            _conDetailEnt.Volume1 = dr.Item("suryo").ToString
                            _conDetailEnt.Tani = dr.Item("tani_name").ToString

                            '取得した明細行の数量、単価の積をトランケートしてから加算する
                            Dim _kojiHimokuNbr As String = JudgeExpensesCode(_conDetailEnt.KeihiKbn)
                            ' Here the bucket comes from the row's keihi_kbn column rather than
                            ' the converted entity, and the amount is also added to the item's
                            ' "00" total.
                            saveData(himokuNbr, _kojiHimokuNbr) += TrancateNumber(_conDetailEnt.Volume1, _conDetailEnt.Tanka1)
                            saveData(himokuNbr, "00") += TrancateNumber(_conDetailEnt.Volume1, _conDetailEnt.Tanka1)

                        End If
                    Else

                        '通常計算
                        '取得した明細行の数量、単価の積をトランケートしてから加算する
                        _itemResult = CType(Int(entD.Suryo * entD.Tanka), Decimal)

                        '経費区分コードの科目判定
                        '各科目に計算結果を加算する
                        Dim _kojiHimokuNbr As String = String.Empty
                        _kojiHimokuNbr = JudgeExpensesCode(entD.KeihiKbn)
                        ' Rows whose expense code maps to an empty bucket are left out of both the
                        ' bucket and the "00" total.
                        If Not String.IsNullOrEmpty(_kojiHimokuNbr) Then
                            saveData(himokuNbr, _kojiHimokuNbr) += _itemResult
                            saveData(himokuNbr, "00") += _itemResult
                        End If

                    End If
                Next

                'データのセットが終わったら精算見出し行で割る
                Dim expenses As New KeihiList
                For Each key As String In expenses.Keihi.Keys
                    ' Unlike the Int flooring in CalcReportStackingCosts, CType to Integer rounds
                    ' half to even: 7 / 2 = 3.5 stores 4, while 5 / 2 = 2.5 stores 2.
                    stackExpensesCosts(himokuNbr, key) = CType(saveData(himokuNbr, key) / entH.Suryo, Integer)
                Next
            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

        ' Returns the per-unit "00" total for himokuNbr, which a recursive caller takes as a unit
        ' price.
        Return stackExpensesCosts(himokuNbr, "00")

    End Function

    ''' <summary>
    ''' 空見出しを考慮した仮設(共用−営業損失)を計算する
    ''' </summary>
    ''' <param name="commonTemporaryConstructionCosts"></param>
    ''' <param name="keihiKbn"></param>
    ''' <param name="kingaku"></param>
    ''' <remarks></remarks>
    Public Shared Sub CalcKasetsuBussinessLossExpensesCosts(ByRef commonTemporaryConstructionCosts As Dic3(Of String, String, Decimal), _
                                                            ByVal keihiKbn As String, _
                                                            ByVal kingaku As Decimal, _
                                                            ByVal himoku As String)
        Dim dori As Boolean = False
        Try
            ' The amount goes to the "00" total of both the given item row and the "E" row before
            ' any code check runs, so these two additions remain even if a later Substring throws.
            commonTemporaryConstructionCosts(himoku, "00") += kingaku
            commonTemporaryConstructionCosts("E", "00") += kingaku
            ' keihiKbn must be at least 8 characters: And and Or evaluate every operand, so
            ' Substring(2, 6) and Substring(7, 1) run on every call. And binds tighter than Or, so
            ' each line is one leading-character and position pair. Example: "10000000" matches
            ' the first pair and, below, only bucket "1", landing in "00", "11" and "1".
            If keihiKbn.Substring(0, 1) = "1" And keihiKbn.Substring(2, 6) = "000000" _
            Or keihiKbn.Substring(0, 1) = "3" And keihiKbn.Substring(7, 1) = "0" _
            Or keihiKbn.Substring(0, 1) = "4" And keihiKbn.Substring(7, 1) = "0" _
            Or keihiKbn.Substring(0, 1) = "7" And keihiKbn.Substring(7, 1) = "0" Then
                commonTemporaryConstructionCosts(himoku, "11") += kingaku
                commonTemporaryConstructionCosts("E", "11") += kingaku
                dori = True
            End If

            ' Bucket "1" takes codes starting with 1 or 7 whose characters 2 to 7 are all zero.
            If keihiKbn.Substring(0, 1) = "1" And keihiKbn.Substring(2, 6) = "000000" _
            Or keihiKbn.Substring(0, 1) = "7" And keihiKbn.Substring(2, 6) = "000000" Then
                commonTemporaryConstructionCosts(himoku, "1") += kingaku
                commonTemporaryConstructionCosts("E", "1") += kingaku
                dori = True
            End If

            ' Buckets are not exclusive: one code can add the same amount to several of them.
            If keihiKbn.Substring(0, 1) = "2" And keihiKbn.Substring(2, 6) = "000000" Then
                commonTemporaryConstructionCosts(himoku, "2") += kingaku
                commonTemporaryConstructionCosts("E", "2") += kingaku
                dori = True
            End If

            ' Buckets "3" to "6" each test one flag character at positions 2 to 5, regardless of
            ' the first character. Example: "30100010" adds to "00", "11" (leading 3 with position
            ' 7 being 0), "3" and, below, "7".
            If keihiKbn.Substring(2, 1) = "1" Then
                commonTemporaryConstructionCosts(himoku, "3") += kingaku
                commonTemporaryConstructionCosts("E", "3") += kingaku
                dori = True
            End If

            If keihiKbn.Substring(3, 1) = "1" Then
                commonTemporaryConstructionCosts(himoku, "4") += kingaku
                commonTemporaryConstructionCosts("E", "4") += kingaku
                dori = True
            End If

            If keihiKbn.Substring(4, 1) = "1" Then
                commonTemporaryConstructionCosts(himoku, "5") += kingaku
                commonTemporaryConstructionCosts("E", "5") += kingaku
                dori = True
            End If

            If keihiKbn.Substring(5, 1) = "1" Then
                commonTemporaryConstructionCosts(himoku, "6") += kingaku
                commonTemporaryConstructionCosts("E", "6") += kingaku
                dori = True
            End If

            ' Any code starting with 3 goes to bucket "7", whatever its flag characters.
            If keihiKbn.Substring(0, 1) = "3" Then
                commonTemporaryConstructionCosts(himoku, "7") += kingaku
                commonTemporaryConstructionCosts("E", "7") += kingaku
                dori = True
            End If

            ' Position 7 being 1 selects bucket "8", while every "11" condition above needs
            ' position 7 to be 0, so a code never lands in both "11" and "8".
            If keihiKbn.Substring(7, 1) = "1" Then
                commonTemporaryConstructionCosts(himoku, "8") += kingaku
                commonTemporaryConstructionCosts("E", "8") += kingaku
                dori = True
            End If

        Catch ex As Exception
            ' A code shorter than 8 characters makes Substring throw; the exception is logged here
            ' and rethrown.
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub


End Class
