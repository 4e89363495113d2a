' Builds the DataTables in reportData that feed the unit-price sheet and the package printout, and
' walks nested package structures recursively. SelectSekoPackage filters the in-memory work tables
' for one package header, writes its header row, then its detail and footer rows, and then sends
' each detail line, by master type, to SelectSekoReport or back into itself for a nested package.
' Shared class state links the steps: _dataKbn prefixes every table name, _detailCnt numbers the
' detail tables, _total carries the detail sum into the footer, and sekoNoList records the package
' numbers already written. MakeConstDetailData must run before MakeConstFooterData for the same
' data, because the footer reads _total. Each data-access helper opens its own short-lived "local"
' data operator per query.
Imports Tortalix.Standard
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.DocumentPrint.Utility
Imports Evdadex.Common
Imports Evdadex.Operation

Namespace Utility

    Partial Public Class PrintGeneralReport
        Implements IDisposable

        '固定（とりあえず）

        ''' <summary>
        ''' 明細部の帳票データ生成
        ''' </summary>
        ''' <param name="dt"></param>
        ''' <returns></returns>
        Private Function MakeConstDetailData(dt() As DataRow) As DataTable

            Dim dr As DataRow
            Dim MeisaiId As Integer
            Dim loadFlg As Boolean = False

            ' The table name joins the data class and the running detail counter. For example,
            ' _dataKbn "T" and _detailCnt 2 give "T_DETAILS2". The counter rises after every call,
            ' so each call normally gets a table of its own.
            Dim tblname As String = String.Format("{0}" & "_DETAILS", _dataKbn) & _detailCnt

            Dim tbl As DataTable

            Try
                ' Linear scan for a table of the same name. When one exists it is reused and rows
                ' are appended, instead of adding a second table under that name.
                For i As Integer = 0 To reportData.Tables.Count - 1
                    If reportData.Tables(i).TableName = tblname Then
                        loadFlg = True
                    End If
                Next

                If loadFlg = False Then
                    tbl = New DataTable(tblname)
                    reportData.Tables.Add(MakeConstDetailColumn(tbl))
                Else
                    tbl = reportData.Tables(tblname)
                End If

                ' Reset so that _total sums only this call's rows. MakeConstFooterData reads it
                ' afterwards as the footer Total.
                _total = 0

                ' One output row per input row. An empty array still records the table name and
                ' advances the counter.
                For Each data As DataRow In dt
                    dr = tbl.NewRow

                    dr("Indent") = "0"
                    MeisaiId = data("uchiwake_shosai_id")
                    ' "##0" prints no leading zeros, so 7 prints "7" and 123 prints "123".
                    dr("ItemNo") = MeisaiId.ToString("##0") 'ItemNo
                    dr("ItemName1") = data("meisyo") 'ItemName1
                    dr("ItemName2") = data("kikaku") 'ItemName2
                    ' A single space is prefixed to the description text.
                    dr("ItemName3") = " " & data("tekiyo") 'ItemName3
                    ' The fields are converted implicitly to Double, so DBNull in suryo, tanka or
                    ' kingaku throws; the Catch logs it and passes it on. Volume keeps three
                    ' decimals (1234.5 gives "1,234.500"), while Tanka and Kingaku keep two
                    ' (1234.5 gives "1,234.50").
                    Dim volume As Double = data("suryo") 'Volume
                    dr("Volume") = volume.ToString("#,##0.000")
                    dr("Unit") = data("tani_name") 'Unit
                    Dim tanka As Double = data("tanka") 'Tanka
                    dr("Tanka") = tanka.ToString("#,##0.00")
                    Dim kingaku As Double = data("kingaku") 'Kingaku
                    dr("Kingaku") = kingaku.ToString("#,##0.00")
                    dr("Tekiyo1") = data("bikou1") 'Tekiyo1
                    dr("Tekiyo2") = data("bikou2") 'Tekiyo2
                    ' The trimmed meisai_common_code goes ahead of bikou3, separated by a space,
                    ' and is also stored alone in SyubetsuNbr.
                    dr("Tekiyo3") = Parse.ToString(data("meisai_common_code"), False).Trim & " " & data("bikou3") 'Tekiyo3
                    dr("SyubetsuNbr") = Parse.ToString(data("meisai_common_code"), False).Trim() 'SyubetsuNbr

                    '詳細情報は出力対象
                    _total += kingaku  '当り単価

                    tbl.Rows.Add(dr)

                Next

                '繰り返し分の番号を記録する
                dList.Add(tblname)

                ' The counter advances only after the name has been recorded, so the next call
                ' builds a differently named table.
                _detailCnt += 1

            Catch ex As Exception
                ' Errors are written to the log and then passed on to the caller.
                Logger.WriteError(ex)
                Throw ex
            End Try

            Return tbl

        End Function

        ''' <summary>
        ''' 帳票中身データ部カラム設定
        ''' </summary>
        ''' <returns></returns>
        Private Function MakeConstDetailColumn(ByRef tbl As DataTable) As DataTable
            ' Every column is typed String, so the detail builder stores already formatted text.
            ' Only ArgumentException is logged here; other exceptions go straight to the caller.
            Try
                tbl.Columns.Add("Indent", GetType(String))
                tbl.Columns.Add("ItemNo", GetType(String))
                tbl.Columns.Add("ItemName1", GetType(String))
                tbl.Columns.Add("ItemName2", GetType(String))
                tbl.Columns.Add("ItemName3", GetType(String))
                tbl.Columns.Add("Volume", GetType(String))
                tbl.Columns.Add("Unit", GetType(String))
                tbl.Columns.Add("Tanka", GetType(String))
                tbl.Columns.Add("Kingaku", GetType(String))
                tbl.Columns.Add("Tekiyo1", GetType(String))
                tbl.Columns.Add("Tekiyo2", GetType(String))
                tbl.Columns.Add("Tekiyo3", GetType(String))
                tbl.Columns.Add("SyubetsuNbr", GetType(String))
            Catch ex As ArgumentException
                Logger.WriteError(ex)
                Throw ex
            End Try

            Return tbl

        End Function

        ''' <summary>
        ''' フッタデーターの生成
        ''' </summary>
        ''' <returns>DataTable</returns>
        Private Function MakeConstFooterData(dt() As DataRow) As DataTable

            Dim loadFlg As Boolean = False
            ' The footer name carries no counter, for example "T_BOTTOMS", so every footer of one
            ' data class shares one table, with one row per call.
            Dim tableName As String = String.Format("{0}" & "_BOTTOMS", _dataKbn)
            Dim tbl As New DataTable(tableName)

            Dim dr As DataRow

            Try
                For i As Integer = 0 To reportData.Tables.Count - 1
                    If reportData.Tables(i).TableName = tableName Then
                        loadFlg = True
                    End If
                Next

                If loadFlg = False Then
                    tbl = New DataTable(tableName)
                    reportData.Tables.Add(MakeConstFooterColumn(tbl))
                Else
                    tbl = reportData.Tables(tableName)
                End If

                ' Only dt(0) is read. An empty array throws, and the Catch logs and rethrows it.
                dr = tbl.NewRow()

                dr("Tani1") = 1
                ' The unit name is looked up from code master kind "2" for tani_code at the
                ' unit-price date, then "当たり" is appended.
                dr("Tani2") = GetCodeMasterDataName("2", CStr(dt(0)("tani_code")), CStr(dt(0)("tan_tek_ymd"))) & "当たり" 'Tani2
                ' Total comes from _total, as summed by the latest MakeConstDetailData call.
                dr("Total") = _total.ToString("#,##0.00") 'Total
                Dim volume As Double = dt(0)("suryo")
                ' TaniTotal shows the first row's tanka with two decimals.
                Dim tanka As Double = dt(0)("tanka") 'TaniTotal
                dr("TaniTotal") = tanka.ToString("#,##0.00")
                If Not CommonFunctions.IsNull(dt(0)("taiwa_sentaku_jyoken_meisyo")) Then
                    ' "[@SP]" markers become spaces before the text is measured.
                    Dim sentakuJoken As String = Replace(dt(0)("taiwa_sentaku_jyoken_meisyo").ToString(), "[@SP]", " ")
                    ' Length is measured in Shift_JIS bytes, where full-width characters count as
                    ' two, so up to 140 bytes (for example 70 full-width characters) fit on one
                    ' line. Text that fits goes on the middle line of the three.
                    If System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(sentakuJoken) <= 140 Then
                        dr("SentakuJoken1") = "" 'SentakuJoken1 (1行目) 
                        dr("SentakuJoken2") = sentakuJoken 'SentakuJoken2 (2行目)
                        dr("SentakuJoken3") = "" 'SentakuJoken3 (3行目 ) 
                    Else
                        ' Longer text is split at ";" and packed greedily into three lines. Each
                        ' piece gets its ";" back.
                        Dim arr As String() = Split(sentakuJoken, ";")
                        Dim ST_Array As String() = New String() {String.Empty, String.Empty, String.Empty}
                        Dim index As Integer = 0 '配列添字
                        For i As Integer = 0 To arr.Length - 1
                            ' Example: pieces of 100 and 60 bytes become 101 and 61 bytes with
                            ' their ";". Since 101+61 exceeds 140, the second piece starts the
                            ' next line. A single piece over 140 bytes is still placed whole, so
                            ' one line can run past the limit.
                            If System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(ST_Array(index)) + System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(arr(i) & ";") > 140 Then
                                index += 1
                                ' Once a third line has overflowed, all remaining pieces are
                                ' dropped.
                                If index > 2 Then
                                    Exit For
                                End If
                            End If
                            ST_Array(index) &= arr(i) & ";"
                        Next
                        dr("SentakuJoken1") = ST_Array(0) 'SentakuJoken1 (1行目) 
                        dr("SentakuJoken2") = ST_Array(1) 'SentakuJoken2 (2行目)
                        dr("SentakuJoken3") = ST_Array(2) 'SentakuJoken3 (3行目 ) 
                    End If
                Else
                    ' A null condition leaves all three lines empty.
                    dr("SentakuJoken1") = "" 'SentakuJoken1 (1行目) 
                    dr("SentakuJoken2") = "" 'SentakuJoken2 (2行目)
                    dr("SentakuJoken3") = "" 'SentakuJoken3 (3行目 ) 
                End If

                tbl.Rows.Add(dr)

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

            Return tbl

        End Function

        ''' <summary>
        ''' フッタ部カラム設定
        ''' </summary>
        ''' <returns>DataTable フッタ部カラム設定</returns>
        Private Function MakeConstFooterColumn(ByRef tbl As DataTable) As DataTable

            ' Same pattern as the detail columns: all String, so the footer stores formatted text.
            Try
                tbl.Columns.Add("Tani1", GetType(String)) '単位1
                tbl.Columns.Add("Tani2", GetType(String)) '単位2
                tbl.Columns.Add("Total", GetType(String)) '合計
                tbl.Columns.Add("TaniTotal", GetType(String)) '単位当り単価
                tbl.Columns.Add("SentakuJoken1", GetType(String)) '選択条件（1行目）
                tbl.Columns.Add("SentakuJoken2", GetType(String)) '選択条件（2行目）
                tbl.Columns.Add("SentakuJoken3", GetType(String)) '選択条件（3行目）
            Catch ex As ArgumentException
                Logger.WriteError(ex)
                Throw ex
            End Try

            Return tbl

        End Function

        ''' <summary>
        ''' フッタ左部（単価適用日・価格適用日）のデータテーブル生成
        ''' </summary>
        ''' <param name="dt">DataTable</param>
        ''' <returns>DataTable</returns>
        Private Function MakeReportDataFooterLeft(ByVal dt As DataTable) As DataTable

            ' A new table is built on every call and is not added to reportData here.
            Dim dtReportDataLeft As New DataTable("ST_FOOTERLEFT")

            Try
                'データテーブルのカラムを定義して作成
                dtReportDataLeft.Columns.Add("font", GetType(String))
                dtReportDataLeft.Columns.Add("fontSize", GetType(String))
                dtReportDataLeft.Columns.Add("tankaYmd", GetType(String))
                dtReportDataLeft.Columns.Add("kakakuYmd", GetType(String))
                dtReportDataLeft.Columns.Add("hiRitu", GetType(String))

                'データテーブル定義にあわせた行を作成して追加する
                Dim dr As DataRow = dtReportDataLeft.NewRow

                Dim tankaYmd As String = String.Empty
                Dim kakakuYmd As String = String.Empty

                ' Only the first row is read. ToString of DBNull is empty, so the empty-string
                ' test leaves a missing date blank instead of calling CDate on it.
                If dt.Rows(0).Item("tan_tek_ymd").ToString IsNot Nothing AndAlso dt.Rows(0).Item("tan_tek_ymd").ToString <> String.Empty Then
                    ' The date is converted to a Japanese era date by ChangeWareki.
                    tankaYmd = CommonDocumentPrint.ChangeWareki(CDate(dt.Rows(0).Item("tan_tek_ymd")))
                End If
                If dt.Rows(0).Item("tan_tek_ymd2").ToString IsNot Nothing AndAlso dt.Rows(0).Item("tan_tek_ymd2").ToString <> String.Empty Then
                    ' The price date keeps only the first 8 characters of the converted text, so
                    ' the converted string must be at least 8 characters long.
                    kakakuYmd = CommonDocumentPrint.ChangeWareki(CDate(dt.Rows(0).Item("tan_tek_ymd2").ToString)).ToString.Substring(0, 8)
                End If

                'Font名
                dr("font") = FontName
                'Fontサイズ
                dr("fontSize") = FontSize
                dr("tankaYmd") = tankaYmd
                dr("kakakuYmd") = kakakuYmd
                ' hiRitu is always written empty.
                dr("hiRitu") = ""

                dtReportDataLeft.Rows.Add(dr)
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

            Return dtReportDataLeft

        End Function

        ''' <summary>
        ''' 工事別出力項目取得後、比較項目を設定
        ''' </summary>
        ''' <param name="data"></param>
        ''' <returns></returns>
        Private Function SetSekoUchiwakeDEntity(ByVal data As DataRow) As Entities.KjSekouchiwakeDEditEntity
            ' Copies the key fields of a header row. CInt on the uchiwake_id text throws for empty
            ' or non-numeric values; the error is logged and rethrown.
            Dim ent As New Entities.KjSekouchiwakeDEditEntity
            Try
                ent.WorkKbn = data("work_kbn").ToString
                ent.TypeNbr = data("type_nbr").ToString
                ent.KoujiNbr = data("kouji_nbr").ToString
                ' Only common_code is trimmed; the other keys keep their raw text.
                ent.CommonCode = data("common_code").ToString.Trim
                ent.UchiwakeId = CInt(data("uchiwake_id").ToString)
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

            Return ent
        End Function

        ''' <summary>
        ''' 工事別項目Header部の取得
        ''' </summary>
        ''' <param name="ent"></param>
        ''' <returns></returns>
        Private Function GetBreakDownHeaderData(ent As Entities.KjSekouchiwakeEditEntity) As DataTable
            Dim rtnData As DataTable = Nothing
            ' Each call opens its own "local" operator, and Using disposes it even when the query
            ' throws. Because the exception is rethrown, a failed query never returns Nothing to
            ' the caller.
            Using sekoUchiDa As New DataOperators.SekoUchiwakeDataOperator("local")
                Try
                    rtnData = sekoUchiDa.GetKjSekoUchiwakeEditData(ent)

                Catch ex As Exception
                    Logger.WriteError(ex)
                    Throw ex
                End Try

            End Using

            Return rtnData
        End Function

        ''' <summary>
        ''' Detail情報(最小単位)の取得
        ''' </summary>
        ''' <param name="entD"></param>
        ''' <returns></returns>
        Private Function GetBreakDownDetailData(entD As Entities.KjSekouchiwakeDEditEntity) As DataTable
            Dim rtnData As DataTable = Nothing
            ' Same pattern as the header query, but for the detail rows.
            Using sekoUchiDa As New DataOperators.SekoUchiwakeDataOperator("local")
                Try
                    rtnData = sekoUchiDa.GetkjSekoUchiwakeDEditData(entD)

                Catch ex As Exception
                    Logger.WriteError(ex)
                    Throw ex
                End Try

            End Using

            Return rtnData
        End Function

        ''' <summary>
        ''' 工事別Header情報を全て取得(2列表示用）
        ''' </summary>
        ''' <param name="ent"></param>
        ''' <returns></returns>
        Private Function AllGetBreakDownHeaderData(ent As Entities.KjSekouchiwakeEditEntity) As DataTable
            Dim rtnData As DataTable = Nothing
            ' Same pattern, calling the All variant of the header query.
            Using sekoUchiDa As New DataOperators.SekoUchiwakeDataOperator("local")
                Try
                    rtnData = sekoUchiDa.AllGetKjSekoUchiwakeEditData(ent)

                Catch ex As Exception
                    Logger.WriteError(ex)
                    Throw ex
                End Try

            End Using

            Return rtnData
        End Function

        ''' <summary>
        ''' 工事別Detail(最下層）の取得（2列表示用）
        ''' </summary>
        ''' <param name="entD"></param>
        ''' <returns></returns>
        Private Function AllGetBreakDownDetailData(entD As Entities.KjSekouchiwakeDEditEntity) As DataTable
            Dim rtnData As DataTable = Nothing
            ' Same pattern, calling the All variant of the detail query.
            Using sekoUchiDa As New DataOperators.SekoUchiwakeDataOperator("local")
                Try
                    rtnData = sekoUchiDa.AllGetkjSekoUchiwakeDEditData(entD)

                Catch ex As Exception
                    Logger.WriteError(ex)
                    Throw ex
                End Try

            End Using

            Return rtnData
        End Function

        Private Sub SelectSekoPackage(ByVal ent As Entities.KjSekouchiwakeEditEntity)

            ' Trace output to the console only.
            Console.WriteLine("Write SyubetuNbr = " & ent.CommonCode.Trim)
            'ユニークキーに該当するRecordがなければ、何もしない（Exitする）。
            Try


                ' The filter matches the package code, its combination and its cost type, and
                ' keeps only rows with tokyo_tanka_flag 0. HiyoShubetsu is inserted unquoted, as a
                ' number.
                Dim selstr As String = "common_code = '" & ent.CommonCode & "'" &
                    " AND taiwa_kumiawase = '" & ent.TaiwaKumiawase & "'" &
                    " AND hiyo_shubetsu = " & ent.HiyoShubetsu & " AND tokyo_tanka_flag = 0"

                ' Select runs against the in-memory work table and returns an empty array when
                ' nothing matches.
                Dim rowsHeader As DataRow() = wk_sekouchiwake_edit.Select(selstr)

                '該当する行が無ければ、Exitする。
                If rowsHeader Is Nothing OrElse rowsHeader.Count <= 0 Then
                    Exit Sub
                End If

                '同じ行がすでにあるか、調べる.
                If ("," & sekoNoList & ",").Contains("," & Trim(ent.Biko) & ",") = True Then
                    Exit Sub
                End If

                ' Writes the header row and appends its uchiwake_nbr to sekoNoList before any
                ' nested call, so nested calls already see it.
                MakePackageHeadData(rowsHeader)

                SetSekoUchiwakeDEntity(rowsHeader(0))

                'DETAILの取得
                selstr = "common_code = '" & Parse.ToString(rowsHeader(0)("common_code"), False).Trim & "'" &
                    " AND uchiwake_id = " & rowsHeader(0)("uchiwake_id")

                ' Detail rows are matched by the trimmed common_code and the uchiwake_id of the
                ' first header row.
                Dim rowsDetail As DataRow() = wk_sekouchiwake_d_edit.Select(selstr)

                'Detailが無ければ無視する。
                If rowsDetail Is Nothing OrElse rowsDetail.Count <= 0 Then
                    ' With no detail rows, the header row already written stays, but no detail or
                    ' footer rows are added.
                    Exit Sub
                End If

                'Detailが有る時のみFooterを作る。
                MakePackageDetailData(rowsDetail)
                MakePackageFooterData(rowsHeader)

                '残りの処理
                '内訳Detailの繰り返し
                For Each data As DataRow In rowsDetail
                    ' Trace output for each detail line.
                    Console.WriteLine("Read syubetuNbr = " & data("common_code").ToString + " " & data("meisai_common_code").ToString)
                    'ここで内訳明細が読まれるようだ。
                    If Parse.ToString(data("meisai_common_code"), False).Trim = "" Then
                        Console.WriteLine("種別番号が設定されていません。uchiwake_id = " & CStr(data("uchiwake_id").ToString & "  uchiwake_shosai_id = " & data("uchiwake_shosai_id").ToString))
                    Else

                        ' The master type derived from the detail code decides how the line is
                        ' expanded.
                        Dim masterType As String = Evdadex.Common.Utilities.GetMasterTypeOfCommonCode(Parse.ToString(data("meisai_common_code"), False).Trim, True)

                        Dim ent2 As New Entities.KjSekouchiwakeEditEntity
                        ent2.WorkKbn = data("work_kbn").ToString
                        ent2.TypeNbr = data("type_nbr").ToString
                        ent2.KoujiNbr = data("kouji_nbr").ToString
                        ent2.CommonCode = Parse.ToString(data("meisai_common_code"), False).Trim
                        ent2.TaiwaKumiawase = data("taiwa_kumiawase").ToString
                        ' The cost type comes from _initData, not from the detail row.
                        ent2.HiyoShubetsu = _initData.ChangeTableOfCommon
                        ' Biko is taken from bikou2. A nested SelectSekoPackage checks it against
                        ' sekoNoList.
                        ent2.Biko = data("bikou2").ToString

                        ' M, R and Z are skipped. T, C, U, S and P are expanded only when a
                        ' unit-price structure exists. N is expanded, as "H", only when a
                        ' structure exists. Any other type is ignored.
                        Select Case masterType
                            Case "M", "R", "Z"
                                Continue For

                            Case "T", "C", "U"
                                If Not HasUnitPriceStructureOfDetail(ent2) Then Continue For

                                ' _dataKbn is shared state and names the tables the nested call
                                ' writes, so it is set just before each call.
                                _dataKbn = "T"
                                SelectSekoReport(ent2)
                            Case "P"
                                If Not HasUnitPriceStructureOfDetail(ent2) Then Continue For

                                _dataKbn = "P"
                                ' Recursion for a nested package. Its depth is bounded by the data
                                ' and by the sekoNoList check.
                                SelectSekoPackage(ent2)
                            Case "S"    '見積種別のコード
                                If Not HasUnitPriceStructureOfDetail(ent2) Then Continue For

                                _dataKbn = "S"
                                SelectSekoReport(ent2)
                            Case "N"    'NETで合併した項目かどうか調べる
                                If HasUnitPriceStructureOfDetail(ent2) Then

                                    ' A merged N item is written under the data class "H".
                                    _dataKbn = "H"
                                    SelectSekoReport(ent2)

                                End If


                        End Select

                    End If

                Next

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

        End Sub

        ''' <summary>
        ''' Header columns, all typed String.
        ''' </summary>
        Private Function MakePackageHeadColumn(ByRef tbl As DataTable) As DataTable

            Try
                tbl.Columns.Add("SekouNo", GetType(String)) '施工No
                tbl.Columns.Add("PacNo", GetType(String)) 'PACNo
                tbl.Columns.Add("Hacchu", GetType(String)) '発注
                tbl.Columns.Add("AreaName", GetType(String)) 'エリア名
                tbl.Columns.Add("Warimasi", GetType(String)) '割増
                tbl.Columns.Add("Meisho", GetType(String)) '名称
                tbl.Columns.Add("Kikaku", GetType(String)) '規格
                tbl.Columns.Add("Tekiyo", GetType(String)) '適用
                tbl.Columns.Add("Atari", GetType(String)) '当り
            Catch ex As ArgumentException
                Logger.WriteError(ex)
                Throw ex
            End Try

            Return tbl

        End Function

        Private Function MakePackageHeadData(ByVal sekouchiwakeEditRows As DataRow()) As DataTable

            ' Example: _dataKbn "P" gives "P_HEADER". All headers of one class share this table,
            ' one row per call.
            Dim tableName As String = String.Format("{0}" & "_HEADER", _dataKbn)
            Dim loadFlg As Boolean = False
            Dim tbl As DataTable = Nothing

            Try

                ' For empty input tbl stays Nothing. SelectSekoPackage calls this only after
                ' confirming there are matching rows.
                If Not (sekouchiwakeEditRows Is Nothing) AndAlso sekouchiwakeEditRows.Count > 0 Then

                    For i As Integer = 0 To reportData.Tables.Count - 1
                        If reportData.Tables(i).TableName = tableName Then
                            loadFlg = True
                        End If
                    Next

                    If loadFlg = False Then
                        tbl = New DataTable(tableName)
                        reportData.Tables.Add(MakePackageHeadColumn(tbl))
                    Else
                        tbl = reportData.Tables(tableName)
                    End If

                End If

                Dim dr As DataRow

                ' One row per call, filled only from the first header row.
                dr = tbl.NewRow()

                dr("SekouNo") = sekouchiwakeEditRows(0)("uchiwake_nbr")
                dr("PacNo") = Parse.ToString(sekouchiwakeEditRows(0)("common_code"), False).Trim
                ' The order text comes from code master kind "1" for hatyu at the unit-price date.
                dr("Hacchu") = GetCodeMasterDataName("1", CStr(sekouchiwakeEditRows(0)("hatyu")), CStr(sekouchiwakeEditRows(0)("tan_tek_ymd")))
                ' The area name is resolved for the base prefecture code and the row's tiku_code
                ' at the unit-price date.
                dr("AreaName") = GetAreaName(EvdadexEnvironment.BasePrefecturesCode, CStr(sekouchiwakeEditRows(0)("tan_tek_ymd")), CStr(sekouchiwakeEditRows(0)("tiku_code")))
                ' The increase text is derived from the roumu value by SetLaborChargeIncrease.
                dr("Warimasi") = SetLaborChargeIncrease(CDec(sekouchiwakeEditRows(0)("roumu")))
                dr("Meisho") = sekouchiwakeEditRows(0)("meisyo")
                dr("Kikaku") = sekouchiwakeEditRows(0)("kikaku")
                dr("Tekiyo") = sekouchiwakeEditRows(0)("tekiyo")
                dr("Atari") = GetCodeMasterDataName("2", CStr(sekouchiwakeEditRows(0)("tani_code")), CStr(sekouchiwakeEditRows(0)("tan_tek_ymd"))) & "当たり"

                tbl.Rows.Add(dr)

                ' The first entry is added without a comma, and later ones are appended after one.
                ' For example, "" becomes "12", then "12,3". SelectSekoPackage relies on this
                ' format in its duplicate check.
                sekoNoList = If(sekoNoList = "", Trim(CStr(sekouchiwakeEditRows(0)("uchiwake_nbr"))), sekoNoList & "," & Trim(CStr(sekouchiwakeEditRows(0)("uchiwake_nbr"))))

            Catch ex As ArgumentException
                ' Only ArgumentException is logged here; other exceptions reach the caller
                ' unlogged.
                Logger.WriteError(ex)
                Throw ex
            End Try

            Return tbl

        End Function

    End Class

End Namespace
