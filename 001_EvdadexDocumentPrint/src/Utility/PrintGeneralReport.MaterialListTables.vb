' Collects priced detail rows into a work table and then turns them into per-category report
' tables. OutputReportDataToWork turns one detail entity into a row of _tempDetail. It picks the
' unit price, the signed amount, the unit and remark text, and a sort number and DKbn category
' from the master type of the common code. SearchShareSet walks a construction breakdown, scales
' each detail quantity, recurses into nested breakdowns or passes rows to SearchTsumiage and
' SearchPackage, and outputs the rest. ChangeTableNameOutputReport then sorts the collected rows,
' merges rows that share keys within each category, and adds detail, total and breakdown tables to
' reportData.
Imports Evdadex.Common
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Entities
Imports Tortalix.Standard
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports System.ComponentModel
Imports System.Drawing.Printing

Namespace Utility
Partial Public Class PrintGeneralReport
    Implements IDisposable

    '通常経費コードすべてを設定

#Region " *** 定数の宣言 *** "

#End Region

#Region " *** 全体処理 *** "

    ''' <summary>
    ''' データセットに明細データを出力する
    ''' </summary>
    ''' <param name="detail">明細情報</param>
    ''' <param name="keihiSupply">経費＆支給品:True</param>
    ''' <param name="keihiGeneratedProduct">経費＆発生品:True</param>
    ''' <remarks></remarks>
    Private Sub OutputReportDataToWork(ByVal detail As DirectConstructionDataEditEntity, ByVal keihiSupply As Boolean, ByVal keihiGeneratedProduct As Boolean)
        Dim entFDA0201 As DocumentPrintEntity = New DocumentPrintEntity()
        Try
            Dim unitPrice As Decimal = 0.0
            Dim amount As Decimal = 0
            Dim unit As String
            Dim tekiyo1 As String = String.Empty
            Dim tekiyo2 As String = String.Empty
            Dim resultRow As DataRow

            ' The header flag picks the price column: a FirstOrChange of 1 uses Tanka, and any
            ' other value uses Tanka2.
            If CDbl(_entHeader.FirstOrChange) = 1 Then
                unitPrice = CDec(detail.Tanka)
            Else
                unitPrice = CDec(detail.Tanka2)
            End If

            ' The amount comes from quantity, the chosen unit price and the unit code. A
            ' generated-product row is then negated, so 1200 becomes -1200 and lowers the category
            ' total.
            amount = CommonDocumentPrint.CalcKingaku(detail.Suryo1, unitPrice, detail.TaniCode)
            If keihiGeneratedProduct Then
                amount = amount * -1
            End If

            unit = detail.TaniName
            ' The master type of the common code sets the sort number and the DKbn category that
            ' later group the rows. M rows go to category K, R rows to R, and Z, U, D, H and
            ' '#'-prefixed rows all go to Z with different sort numbers. Any other type leaves
            ' _dataSortNo and _dataKbn at whatever the previous call stored, because both are
            ' fields.
            Select Case GetMasterTypeOfCommonCode(detail.SyubetsuNbr, True)
                Case "M"
                    _dataSortNo = 4
                    _dataKbn = "K"

                    ' The default remark is standard time. A non-zero KadouKbn1 replaces it with
                    ' "t = n ". For example, KadouKbn1 5 and KadouKbn3 1 give "t = 5 岩１作業".
                    tekiyo2 = "標準時間 "

                    If detail.KadouKbn1 <> 0 Then
                        tekiyo2 = "t = " & detail.KadouKbn1 & Space(1)
                    End If

                    Select Case detail.KadouKbn3
                        Case 0
                            tekiyo2 = tekiyo2 & "標準作業"
                        Case 1
                            tekiyo2 = tekiyo2 & "岩１作業"
                        Case 2
                            tekiyo2 = tekiyo2 & "岩２作業"
                        ' A KadouKbn3 above 2 is read as a surcharge percentage. For example, 20
                        ' gives "標準時間 20％割増", but only when the row is not an expense-with-supply
                        ' row.
                        Case Else
                            ' 経費＆手間があるか
                            If keihiSupply = False Then
                                tekiyo2 = tekiyo2 & detail.KadouKbn3 & "％割増"
                            End If
                    End Select

                    ' 日[恒久(33)]
                    If detail.KadouKbn2 = 1 _
                        Or detail.KadouKbn2 = 3 _
                        Or detail.KadouKbn2 = 6 Then

                        unit = "供用日"

                        ' 経費＆手間があるか
                        If keihiSupply = True Then
                            tekiyo1 = "供用日当たり"
                        End If

                        '日[随時(2)][損料 臨時(34)]
                    ElseIf detail.KadouKbn2 = 4 _
                        Or detail.KadouKbn2 = 7 Then

                        unit = "日"
                        ' 経費＆手間があるか
                        If keihiSupply = True Then
                            tekiyo1 = "日当たり"
                        End If

                    End If

                Case "Z"
                    _dataSortNo = 1
                    _dataKbn = "Z"
                Case "R"
                    _dataSortNo = 3
                    _dataKbn = "R"
                    tekiyo2 = "労務割増 " + detail.Roumu.ToString("0.000")
                Case "U"
                    _dataSortNo = 10
                    _dataKbn = "Z"
                Case "D"
                    _dataSortNo = 2
                    _dataKbn = "Z"
                Case "H"
                    _dataSortNo = 9
                    _dataKbn = "Z"
                Case Else
                    If detail.SyubetsuNbr.StartsWith("#") Then

                        _dataSortNo = 1
                        _dataKbn = "Z"

                    End If
            End Select
            ' Expense-with-supply rows always end up in category SK with sort number 5, whatever
            ' their master type decided above.
            If keihiSupply = True Then
                _dataSortNo = 5
                _dataKbn = "SK"
            End If

            ' SortNo and DKbn drive the sort order and the category split in
            ' ChangeTableNameOutputReport. SumVolume and SumKingaku, set below, are the columns it
            ' adds up.
            entFDA0201.ReportD0003SortNo = _dataSortNo
            entFDA0201.ReportD0003DKbn = _dataKbn

            entFDA0201.ReportD0003Indent = 0
            entFDA0201.ReportD0003Nbr = detail.Nbr
            entFDA0201.ReportD0003KousyuNbr = detail.KousyuNbr
            entFDA0201.ReportD0003ItemName1 = detail.Meisyo
            entFDA0201.ReportD0003ItemName2 = detail.Kikaku
            entFDA0201.ReportD0003ItemName3 = ""
            entFDA0201.ReportD0003Volume = detail.Suryo1.ToString()
            entFDA0201.ReportD0003Unit = unit
            entFDA0201.ReportD0003Tanka = unitPrice
            entFDA0201.ReportD0003Kingaku = amount
            entFDA0201.ReportD0003Tekiyo1 = tekiyo1
            entFDA0201.ReportD0003Tekiyo2 = tekiyo2
            entFDA0201.ReportD0003Tekiyo3 = detail.SyubetsuNbr
            entFDA0201.ReportD0003CommonCode = detail.SyubetsuNbr
            entFDA0201.ReportD0003SumVolume = detail.Suryo1
            entFDA0201.ReportD0003SumKingaku = amount
            entFDA0201.ReportD0003Roumu = detail.Roumu
            entFDA0201.ReportD0003KadouKbn1 = detail.KadouKbn1
            entFDA0201.ReportD0003KadouKbn2 = detail.KadouKbn2
            entFDA0201.ReportD0003KadouKbn3 = detail.KadouKbn3
            entFDA0201.ReportD0003KadouKbn4 = detail.KadouKbn4
            entFDA0201.ReportD0003TeikyomotoCode = detail.TeikyomotoCode

            ' SetReportTableItem only builds the row from the entity. It must still be added to
            ' _tempDetail to be kept.
            resultRow = SetReportTableItem(entFDA0201, _tempDetail)
            _tempDetail.Rows.Add(resultRow)

        Catch ex As Exception
            ' Log
            Logger.WriteError(ex)
            ' Throw without an argument rethrows the logged exception with its original stack
            ' trace.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' 歩掛設計值
    ''' </summary>
    ''' <param name="sekoUchiwake"></param>
    ''' <param name="suryo"></param>
    ''' <param name="dop"></param>
    ''' <remarks></remarks>
    Private Sub SearchShareSet(ByVal sekoUchiwake As KjSekouchiwakeEditEntity, _
                               ByVal suryo As Decimal, _
                               ByVal dop As SekoUchiwakeDataOperator, _
                               ByVal detailNbr As Integer)

        ' kizon holds the stored quantity of the breakdown, and juryo holds the ratio that every
        ' detail quantity is multiplied by.
        Dim dt As DataTable = Nothing
        Dim kizon As Decimal = 0 '既存数量 
        Dim juryo As Decimal = 0 '換算後の数量 
        Dim dtD As DataTable = Nothing

        Try

            '施工内訳データを取得
            dt = dop.GetKjSekoUchiwakeEditData(sekoUchiwake)

            ' If the breakdown is not found, nothing is output for it and no recursion happens.
            If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then

                '既存数量 + 換算後の数量所得
                kizon = Parse.ToDecimal(dt.Rows(0)("suryo"), False)

                ' The ratio is the requested quantity over the stored one. For example, 6 over 4
                ' gives 1.5. A stored quantity of 0 sets the ratio to 0, so every detail quantity
                ' becomes 0 instead of raising a divide error.
                If kizon <> 0 Then
                    juryo = suryo / kizon
                Else
                    juryo = 0
                End If

                dtD = Nothing
                Dim sekouchiwakeDEditEntity = New KjSekouchiwakeDEditEntity()
                sekouchiwakeDEditEntity.WorkKbn = sekoUchiwake.WorkKbn
                sekouchiwakeDEditEntity.TypeNbr = sekoUchiwake.TypeNbr
                sekouchiwakeDEditEntity.KoujiNbr = sekoUchiwake.KoujiNbr
                sekouchiwakeDEditEntity.CommonCode = sekoUchiwake.CommonCode
                ' The detail lookup uses the keys of the requested breakdown plus the uchiwake_id
                ' of the first matching breakdown row.
                sekouchiwakeDEditEntity.UchiwakeId = Parse.ToInteger(dt.Rows(0).Item("uchiwake_id"), False)
                '施工内訳詳細データを取得
                dtD = dop.GetkjSekoUchiwakeDEditData(sekouchiwakeDEditEntity)

                If dtD IsNot Nothing AndAlso dtD.Rows.Count > 0 Then

                    dtD.Select()
                    ' Rows for this level are gathered here and output only after the loop. Rows
                    ' from nested breakdowns handled with recursion are therefore added to the
                    ' work table before this level's own rows.
                    Dim ListDetail As New List(Of DirectConstructionDataEditEntity)
                    For Each dRowD As DataRow In dtD.Rows


                        ' Each detail row's rounded quantity is scaled by juryo, as SearchTsumiage
                        ' scales by its ratio.
                        Dim kakuteichosuD = juryo * CommonDocumentPrint.RoundingUchiwakeSuryo(_initData.WorkKubun,
                                                                           _initData.OrderOrgan,
                                                                           dRowD("suryo"))

                        ' Detail rows with an empty common code are skipped entirely.
                        If Not dRowD("meisai_common_code").ToString() = "" Then

                            Dim commonCode As String = Parse.ToString(dRowD("meisai_common_code"), False).Trim()
                            Dim masterType As String = GetMasterTypeOfCommonCode(commonCode, True)
                            Dim unitpricetype As UserCommonCodeDataTypes = Nothing
                            ' A user code (U) needs its unit price type looked up, because that
                            ' type decides which branch below handles it.
                            If (masterType.Equals("U")) Then
                                unitpricetype = GetUserUnitPriceType(dop, sekoUchiwake.WorkKbn, sekoUchiwake.KoujiNbr, commonCode)

                            End If
                            '機械[2],労務[3],経費[4]の場合
                            If CommonFunctions.MatchingValues(masterType, {"M", "R", "D", "H"}) OrElse
                            (masterType = "U" AndAlso CommonFunctions.MatchingValues(unitpricetype, {UserCommonCodeDataTypes.System, UserCommonCodeDataTypes.Labor})) Then

                                ListDetail.Add(SetSekoUchiwakeDetailData(kakuteichosuD,
                                                     dt(0),
                                                     dRowD,
                                                     "C",
                                                     detailNbr))


                            ElseIf masterType.Equals("Z") Then
                                ' Material codes listed in SundryExpensesCodeALL are left out of
                                ' the output.
                                If Not CommonFunctions.MatchingValues(commonCode, SundryExpensesCodeALL) Then
                                    ListDetail.Add(SetSekoUchiwakeDetailData(kakuteichosuD,
                                                         dt(0),
                                                         dRowD,
                                                         "C",
                                                         detailNbr))
                                End If

                            ElseIf CommonFunctions.MatchingValues(masterType, {"T", "N", "S"}) OrElse (masterType = "U" AndAlso unitpricetype = UserCommonCodeDataTypes.MarketUnitPrice) Then

                                Dim entity As New KjSekouchiwakeEditEntity()
                                entity.WorkKbn = dRowD("work_kbn").ToString()
                                entity.TypeNbr = dRowD("type_nbr").ToString()
                                entity.KoujiNbr = dRowD("kouji_nbr").ToString()
                                entity.CommonCode = dRowD("meisai_common_code").ToString()
                                entity.TaiwaKumiawase = Parse.ToString(dRowD("taiwa_kumiawase"), False)
                                ' HiyoShubetsu takes the current ChangeTableOfCommon.
                                ' ChangeTableNameOutputReport sets that value to 9 for each
                                ' category it processes.
                                entity.HiyoShubetsu = _initData.ChangeTableOfCommon

                                SearchTsumiage(entity, kakuteichosuD, dop, detailNbr)

                            ElseIf masterType = "P" Then
                                Dim sdata As DirectConstructionDataEditEntity = New DirectConstructionDataEditEntity()
                                sdata = SetSekoUchiwakeDetailData(kakuteichosuD,
                                                dt(0),
                                                dRowD,
                                                "C",
                                                detailNbr)
                                SearchPackage(sdata, kakuteichosuD)

                            ElseIf (masterType.Equals("C")) Then


                                Dim entity As New KjSekouchiwakeEditEntity()
                                entity.WorkKbn = dRowD("work_kbn").ToString()
                                entity.TypeNbr = dRowD("type_nbr").ToString()
                                entity.KoujiNbr = dRowD("kouji_nbr").ToString()
                                entity.CommonCode = dRowD("meisai_common_code").ToString()
                                entity.TaiwaKumiawase = Parse.ToString(dRowD("taiwa_kumiawase"), False)
                                entity.HiyoShubetsu = _initData.ChangeTableOfCommon

                                ' A nested breakdown recurses with the scaled quantity. Its own
                                ' ratio is then that quantity divided by its stored quantity. For
                                ' example, 3 over 2 gives 1.5.
                                SearchShareSet(entity, kakuteichosuD, dop, detailNbr)

                            ElseIf Parse.ToString(dRowD("meisai_common_code"), False).StartsWith("#") Then

                                ListDetail.Add(SetSekoUchiwakeDetailData(kakuteichosuD,
                                                     dt(0),
                                                     dRowD,
                                                     "C",
                                                     detailNbr))
                            End If

                        End If

                    Next
                    ' Both flags are False here, so breakdown rows are never negated and never
                    ' placed in category SK.
                    For i As Integer = 0 To ListDetail.Count - 1

                        OutputReportDataToWork(ListDetail(i), False, False)

                    Next
                End If
            End If
        Catch ex As Exception
            ' Log
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' 帳票データのテーブル名設定と出力を行う
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ChangeTableNameOutputReport()
        Dim strSemyuKbn As String = String.Empty     '施主区分
        Dim strTatesyouKbn As String = String.Empty  '建将区分
        Dim resultData As String = String.Empty      '参照データテーブル名
        Dim SortColList As String = String.Empty
        Dim FilterList As String = String.Empty
        Dim selectData As String = String.Empty      '参照データ定義
        Dim lastMasterData As String = String.Empty
        Dim SortCol() As String

        Try
            'Create sorted table 
            Dim dvSort As DataView = New DataView(_tempData.Tables(TempDetail))
            ' The sort brings rows with equal merge keys together, with SortNo first so that the
            ' categories keep their numbered order. Nbr breaks ties last.
            dvSort.Sort = "SortNo , CommonCode , Roumu , KadouKbn1 , KadouKbn2 , KadouKbn3 , KadouKbn4 , TeikyomotoCode , Nbr"

            ' Clone copies only the columns, so dtSort starts empty and receives the rows in
            ' sorted order.
            Dim dtSort As DataTable = _tempData.Tables(TempDetail).Clone

            For Each rowView As DataRowView In dvSort
                dtSort.ImportRow(rowView.Row)
            Next

            'Categorise tempData
            Dim Distinct As Boolean = True
            SortCol = New String() {"DKbn"}
            ' The distinct table has one row for each DKbn value. Each of these rows produces one
            ' set of header, detail, bottom and breakdown tables.
            Dim dt As DataTable = dvSort.ToTable(Distinct, SortCol)

            resultData = String.Empty
            strSemyuKbn = String.Empty
            strTatesyouKbn = String.Empty
            Dim lastCommonCode As String = String.Empty
            Dim lastRoumu As String = String.Empty
            Dim lastKadouKbn1 As String = String.Empty
            Dim lastKadouKbn2 As String = String.Empty
            Dim lastKadouKbn3 As String = String.Empty
            Dim lastKadouKbn4 As String = String.Empty
            Dim lastTeikyomotoCode As String = String.Empty

            '下段
            CType(CommonDocumentPrint.KirouzaiXProgressBar, ProgressBar).Maximum = dt.Rows.Count

            For Each dr As DataRow In dt.Rows

                CommonDocumentPrint.UpdateProgressbarValue(CommonDocumentPrint.KirouzaiXProgressBar, 1)

                reportData.Tables.Add(MakeHeaderDataMain(dr("DKbn").ToString))

                '連番
                Dim i As Integer = 1
                ' Each group starts with no last kept row, so its first row is never taken for the
                ' last kept row of the previous group (Roumu always holds a number, never "").
                lastRoumu = String.Empty
                ' Each category's detail table is named after its DKbn. For example, K gives
                ' "K_DETAILS".
                resultData = String.Format("{0}_DETAILS", dr("DKbn"))
                Dim dtReport As DataTable = _tempData.Tables(TempDetail).Clone
                dtReport.TableName = resultData
                ' Every sorted row is scanned for each category, and only the rows whose DKbn
                ' matches are used.
                For Each row As DataRow In dtSort.Rows

                    If dr("DKbn") = row("DKbn") Then

                        ' K rows merge only when the common code, Roumu, all four KadouKbn values
                        ' and TeikyomotoCode all equal those of the last kept row. Other
                        ' categories compare only the common code, Roumu and TeikyomotoCode. A row
                        ' that matches is skipped, because the first row of its run already
                        ' carries the summed totals.
                        If Parse.ToString(row("DKbn"), False).Trim.Equals("K") Then
                            If row("CommonCode").ToString = lastCommonCode AndAlso
                                row("Roumu").ToString = lastRoumu AndAlso
                                row("KadouKbn1").ToString = lastKadouKbn1 AndAlso
                                row("KadouKbn2").ToString = lastKadouKbn2 AndAlso
                                row("KadouKbn3").ToString = lastKadouKbn3 AndAlso
                                row("KadouKbn4").ToString = lastKadouKbn4 AndAlso
                                row("TeikyomotoCode").ToString = lastTeikyomotoCode Then
                                Continue For
                            End If
                        Else

                            If row("CommonCode").ToString = lastCommonCode AndAlso
                               row("Roumu").ToString = lastRoumu AndAlso row("TeikyomotoCode").ToString = lastTeikyomotoCode Then
                                Continue For
                            End If

                        End If

                        Dim drReport As DataRow = dtReport.NewRow

                        ' From here drReport refers to the dtSort row itself. The values written
                        ' below go onto that row before ImportRow copies it into dtReport.
                        drReport = row
                        Dim masterName As String = String.Empty

                        ' TeikyomotoCode may hold several comma-separated codes. Each code is
                        ' looked up as code master type "3" at the header date, and the names are
                        ' joined with single spaces. For example, two codes give "name1 name2".
                        If Not row("TeikyomotoCode").ToString = String.Empty Then
                            Dim mCode() As String = row("TeikyomotoCode").ToString.Split(","c)
                            For ii As Integer = 0 To mCode.Count - 1
                                If ii = 0 Then
                                    masterName = GetCodeMasterDataName("3", mCode(ii), _entHeader.TanTekYmd)
                                Else
                                    masterName = masterName + " " + GetCodeMasterDataName("3", mCode(ii), _entHeader.TanTekYmd)
                                End If
                            Next
                        End If

                        drReport("Tekiyo1") = masterName
                        ' The filter picks out every sorted row that shares the merge keys of the
                        ' kept row. All values are compared as quoted strings in the DataTable
                        ' expression syntax.
                        FilterList = "CommonCode = '" & row("CommonCode").ToString & "' and "
                        If Parse.ToString(row("DKbn"), False).Trim.Equals("K") Then
                            FilterList = FilterList & "Roumu = '" & row("Roumu").ToString & "' and KadouKbn1 = '" & row("KadouKbn1").ToString & _
                                                     "' and KadouKbn2 = '" & row("KadouKbn2").ToString & "' and KadouKbn3 = '" & row("KadouKbn3").ToString & _
                                                     "' and KadouKbn4 = '" & row("KadouKbn4").ToString & "' and TeikyomotoCode = '" & row("TeikyomotoCode").ToString & "' "

                        Else
                            FilterList = FilterList & "Roumu = '" & row("Roumu").ToString & "' and TeikyomotoCode = '" & row("TeikyomotoCode").ToString & "' "

                            ' SK and Z add DKbn to the filter, so supplied rows stay out of the bought line.
                            If {"SK", "Z"}.Contains(Parse.ToString(row("DKbn"), False).Trim) Then
                                FilterList = FilterList & " and DKbn = '" & Parse.ToString(row("DKbn"), False).Trim & "' "
                            End If


                        End If

                        ' The running number restarts at 1 in each category and counts only kept
                        ' rows.
                        drReport("Nbr") = i '連番
                        ' Compute adds up the matching rows across the whole sorted table. For
                        ' example, three rows with SumKingaku 100, 200 and 300 give 600. The same
                        ' sums are stored as both Volume1/Kingaku1 and sumVolume/sumKingaku.
                        drReport("Volume1") = dtSort.Compute("SUM(SumVolume)", FilterList)
                        drReport("Kingaku1") = dtSort.Compute("SUM(SumKingaku)", FilterList)

                        drReport("sumVolume") = dtSort.Compute("SUM(SumVolume)", FilterList)
                        drReport("sumKingaku") = dtSort.Compute("SUM(SumKingaku)", FilterList)

                        dtReport.ImportRow(drReport)
                        ' Only kept rows update the last-key values. The values other than Roumu
                        ' carry over into the next category until a row there is kept.
                        lastCommonCode = row("CommonCode").ToString
                        lastRoumu = row("Roumu").ToString
                        lastKadouKbn1 = row("KadouKbn1").ToString
                        lastKadouKbn2 = row("KadouKbn2").ToString
                        lastKadouKbn3 = row("KadouKbn3").ToString
                        lastKadouKbn4 = row("KadouKbn4").ToString
                        lastTeikyomotoCode = row("TeikyomotoCode").ToString
                        i = i + 1
                    End If
                Next


                reportData.Tables.Add(dtReport)

                Dim resultName As String = String.Empty
                resultName = String.Format("{0}_BOTTOMS", dr("DKbn"))
                Dim dtReportBottom As DataTable = _tempData.Tables(TempDetail).Clone
                dtReportBottom.TableName = resultName

                Dim result As DocumentPrintEntity = New DocumentPrintEntity()

                ' The category total adds SumKingaku over this category's merged rows. The count
                ' check avoids Compute on an empty table, where the result would not convert to
                ' Decimal.
                FilterList = "DKbn = '" & dr("DKbn").ToString & "'"
                Dim rowSum As Decimal = 0
                If dtReport.Rows.Count > 0 Then
                    rowSum = dtReport.Compute("SUM(SumKingaku)", FilterList)
                Else
                    rowSum = 0
                End If

                Dim dataName As String = String.Empty
                ' The label names the category total. For example, K gives "機械費合計". A DKbn with no
                ' case here gives just "費合計".
                Select Case dr("DKbn").ToString
                    Case "K"
                        dataName = "機械"
                    Case "Z"
                        dataName = "材料"
                    Case "R"
                        dataName = "労務"
                    Case "S"
                        dataName = "市場単価"
                    Case "SK"
                        dataName = "支給品"
                End Select
                dataName = String.Format("{0}費合計", dataName)
                ' The total row uses sort number 9 and an empty DKbn, so it carries no category of
                ' its own in its bottom table.
                result.ReportD0003SortNo = 9
                result.ReportD0003DKbn = String.Empty
                result.ReportD0003Indent = 0
                result.ReportD0003Nbr = 0
                result.ReportD0003ItemName1 = dataName
                result.ReportD0003ItemName2 = String.Empty
                result.ReportD0003ItemName3 = String.Empty
                result.ReportD0003Volume = String.Empty
                result.ReportD0003Unit = String.Empty
                result.ReportD0003Tanka = String.Empty
                result.ReportD0003Kingaku = rowSum
                result.ReportD0003Tekiyo1 = String.Empty
                result.ReportD0003Tekiyo2 = String.Empty
                result.ReportD0003Tekiyo3 = String.Empty
                result.ReportD0003CommonCode = String.Empty
                result.ReportD0003SumVolume = 0
                result.ReportD0003SumKingaku = rowSum

                Dim resultRow As DataRow
                resultRow = SetReportTableItem(result, dtReportBottom)
                dtReportBottom.Rows.Add(resultRow)
                reportData.Tables.Add(dtReportBottom)

                ' Both values are set before the breakdown header and footer for this category are
                ' built. The header is built by SetUchiwakeDataHeader, and the footer is added to
                ' reportData by SetUchiwakeDataFooter.
                _initData.ChangeTableOfCommon = 9
                _dataKbn = dr("DKbn").ToString

                '内訳データの処理
                reportData.Tables.Add(SetUchiwakeDataHeader())


                SetUchiwakeDataFooter(reportData, _entHeader)

            Next

        Catch ex As Exception
            ' Log
            Logger.WriteError(ex)
            Throw
        End Try

    End Sub

#End Region

End Class
End Namespace
