' Builds the unit-price breakdown sheets of a general report into the shared reportData DataSet.
' SelectSekoReportMain drives the run: MakeWorkTable loads every breakdown header row into
' wk_sekouchiwake_edit and every detail row into wk_sekouchiwake_d_edit, and MakeWorkTable1 walks
' the nesting between them to give unnumbered breakdowns a sequential number. The report loop then
' classifies each quantity row whose kousyu_nbr equals HeadKojiDataKbn.Syokei by the master type
' of its code and calls SelectSekoReport or SelectSekoPackage, which recurse through nested codes
' while sekoNoList stops a breakdown from being written twice. Header rows go into one table per
' _dataKbn value, and header and footer tables are appended for T, H, S and P at the end.
Imports Tortalix.Standard.BaseClass
Imports Evdadex.Common
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Entities
Imports Tortalix.Standard
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Logging
Imports Evdadex.Operation
Imports Tortalix.Standard.Utilities

Namespace Utility
  Partial Public Class PrintGeneralReport
    Implements IDisposable

#Region "Declare"

#End Region


    ''' <summary>
    ''' Adds the footer tables for the current pass: the left table, named from
    ''' HeadKojiDataKbn.KjSekou, is added only when MakeReportDataFooterLeft reports True, and the
    ''' right table, named from HeadKojiDataKbn.Kanryo, only when MakeReportDataFooterRight reports
    ''' True.
    ''' </summary>
    Private Sub SetUchiwakeDataFooter(ByRef data As DataSet, ByVal entHeader As DocumentPrintEntity)

        Try
            '左側
            Dim sekoUchiwakeTable1 As New DataTable(SetTableName(HeadKojiDataKbn.KjSekou))
            If MakeReportDataFooterLeft(sekoUchiwakeTable1, entHeader) Then
                data.Tables.Add(sekoUchiwakeTable1)
            End If

            ''単価表D前日のデータには右側がない
            If _initData.ChangeTableOfCommon = 9 Then
                Return
            End If

            '右側
            Dim sekoUchiwakeTable As New DataTable(SetTableName(HeadKojiDataKbn.Kanryo))
            If MakeReportDataFooterRight(sekoUchiwakeTable) Then
                data.Tables.Add(sekoUchiwakeTable)
            End If
        Catch ex As Exception
            ' Errors are logged here and rethrown, so a caller such as SelectSekoReportMain logs
            ' the same exception again on the way up.
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Reads the user master rows for the current header entity _entHeader through a
    ''' DocumentPrintDataOperator on the "local" connection; the Using block disposes the operator
    ''' even when the query throws, and the exception is logged once in the outer handler before
    ''' being rethrown.
    ''' </summary>
    Private Function GetUserMasterData() As DataTable
        Dim result As DataTable = Nothing
        Dim dao As DocumentPrintDataOperator
        Try
            '初期値設定
            dao = New DocumentPrintDataOperator("local")
            Using dao
                Try
                    result = dao.GetUserMasterData(_entHeader)
                Catch ex As Exception
                    Throw ex
                End Try
            End Using
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Entry point for the sheets. Order matters: MakeWorkTable must run first because it fills the
    ''' two work tables and assigns the breakdown numbers that the header rows print, and
    ''' ChangeTableOfCommon is switched to 9 only after the loop because every entity built in the
    ''' loop filters on it as hiyo_shubetsu. Returns without adding any tables when GetDetailData
    ''' yields no rows.
    ''' </summary>
    Private Sub SelectSekoReportMain()
        Dim progressbar As ProgressBarEx
        Dim detailDataTable As DataTable = Nothing
        Dim sekouchiwakeEditRow As DataRow
        Try
            ' 作業テーブル作成
            MakeWorkTable()

            ' GetDetailData is read again here after MakeWorkTable has already used it; an empty
            ' result ends the method before any report table is added.
            detailDataTable = GetDetailData()
            If detailDataTable Is Nothing OrElse detailDataTable.Rows.Count <= 0 Then
                ' 数量データがない場合
                Return
            End If


            ' The progress bar is picked from _baseParameter.ChangeTableOfCommon, 1 for the D bar
            ' and 2 for the C bar; any other value runs without progress updates, while the
            ' hiyo_shubetsu filter further down comes from _initData instead.
            Select Case _baseParameter.ChangeTableOfCommon

                Case 1 : progressbar = CommonDocumentPrint.TankahyoDProgressBar
                Case 2 : progressbar = CommonDocumentPrint.TankahyoCProgressBar
                Case Else : progressbar = Nothing
            End Select

            If progressbar IsNot Nothing Then
                progressbar.Value = 0
                progressbar.Maximum = detailDataTable.Rows.Count
            End If
            CommonDocumentPrint.TankahyoDProgressBar.Maximum = detailDataTable.Rows.Count
            For Each sekouchiwakeEditRow In detailDataTable.Rows      ''使う数量のデータ分ループ
                ' Each detail row advances the bar by one whether or not it is processed; only
                ' rows whose kousyu_nbr equals HeadKojiDataKbn.Syokei go on to be reported.
                If progressbar IsNot Nothing Then CommonDocumentPrint.UpdateProgressbarValue(progressbar, 1)

                '工種番号
                If sekouchiwakeEditRow("kousyu_nbr").ToString() = HeadKojiDataKbn.Syokei Then
                    ' 内訳エンティティを作成
                    Dim sekouchiwakeEditEntity As New KjSekouchiwakeEditEntity()

                    ' 内訳エンティティに内訳テーブルの項目をセット
                    sekouchiwakeEditEntity.WorkKbn = sekouchiwakeEditRow("work_kbn").ToString()               ' 作業区分
                    sekouchiwakeEditEntity.TypeNbr = sekouchiwakeEditRow("type_nbr").ToString()               ' 型式番号
                    sekouchiwakeEditEntity.KoujiNbr = sekouchiwakeEditRow("kouji_nbr").ToString()              ' 工事番号
                    ' syubetsu_nbr is trimmed before it becomes CommonCode, because it is matched
                    ' by equality against common_code in every work-table filter built from this
                    ' entity.
                    sekouchiwakeEditEntity.CommonCode = Parse.ToString(sekouchiwakeEditRow("syubetsu_nbr"), False).Trim() ' 種別番号
                    sekouchiwakeEditEntity.TaiwaKumiawase = sekouchiwakeEditRow("taiwa_kumiawase").ToString() ' 対話組合せ
                    ' HiyoShubetsu takes the value of _initData.ChangeTableOfCommon as it stands
                    ' during the loop, before it is changed to 9 afterwards.
                    sekouchiwakeEditEntity.HiyoShubetsu = _initData.ChangeTableOfCommon                      ' 費用種別
                    sekouchiwakeEditEntity.Biko = sekouchiwakeEditRow("bikou2").ToString()                    ' 工事　備考2

                    ' Trace output to the console only; it does not affect the report.
                    System.Console.WriteLine("Main SyubetuNbr = " + sekouchiwakeEditEntity.CommonCode.ToString())
                    ' The master type letter of the code decides the route: T, N, S, C and U go to
                    ' SelectSekoReport, P goes to SelectSekoPackage, and any other letter leaves
                    ' the row unreported.
                    Dim masterType As String = Evdadex.Common.Utilities.GetMasterTypeOfCommonCode(Parse.ToString(sekouchiwakeEditRow("syubetsu_nbr"), False).Trim(), True)
                    Select Case masterType
                        Case "T", "N", "S", "C", "U" '通常見積
                            ' 単価明細中にデータが存在し、且つ単価明細の単価のオプションがない場合に出力
                            If HasUnitPriceStructureOfDetail(sekouchiwakeEditEntity) = True Then

                                ' _dataKbn is set before the report call because MakeConstHeadData
                                ' names its header table after it; for example N writes into
                                ' H_HEADER, while T, C and U all share T_HEADER.
                                Select Case masterType
                                    Case "T", "C", "U"
                                        _dataKbn = "T"
                                    Case "N"
                                        _dataKbn = "H"
                                    Case "S"
                                        _dataKbn = "S"
                                End Select

                                SelectSekoReport(sekouchiwakeEditEntity)
                            End If
                        Case "P" '注文パッケージ
                            ' パッケージの内訳を出力します。
                            If HasUnitPriceStructureOfDetail(sekouchiwakeEditEntity) = True Then
                                _dataKbn = "P"
                                SelectSekoPackage(sekouchiwakeEditEntity)
                            End If
                    End Select
                End If
            Next
            ' From here on ChangeTableOfCommon is 9, which SetUchiwakeDataFooter reads to stop
            ' after its left-side table.
            _initData.ChangeTableOfCommon = 9

            ''種別ごとに変更を開始する

            _dataKbn = "T"
            ' Each of the four groups gets its header table and footer tables in the fixed order
            ' T, H, S, P, with _dataKbn set before each pair so the group value is in place when
            ' SetUchiwakeDataHeader and SetUchiwakeDataFooter run.
            reportData.Tables.Add(SetUchiwakeDataHeader())
            SetUchiwakeDataFooter(reportData, _entHeader)

            _dataKbn = "H"
            reportData.Tables.Add(SetUchiwakeDataHeader())
            SetUchiwakeDataFooter(reportData, _entHeader)

            _dataKbn = "S"
            reportData.Tables.Add(SetUchiwakeDataHeader())
            SetUchiwakeDataFooter(reportData, _entHeader)

            _dataKbn = "P"
            reportData.Tables.Add(SetUchiwakeDataHeader())
            SetUchiwakeDataFooter(reportData, _entHeader)

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when a breakdown header exists in wk_sekouchiwake_edit for the entity's
    ''' common code, taiwa_kumiawase and hiyo_shubetsu with tokyo_tanka_flag 0, and the first such
    ''' row also has at least one detail row in wk_sekouchiwake_d_edit under the same common_code
    ''' and uchiwake_id. Later matching header rows are not examined, and the work tables must
    ''' already be filled by MakeWorkTable.
    ''' </summary>
    Private Function HasUnitPriceStructureOfDetail(ByVal ent As KjSekouchiwakeEditEntity) As Boolean
        ' 内訳エンティティの各項目から、抽出条件文を作成
        Dim condition As String = "common_code = '" + ent.CommonCode + "' AND taiwa_kumiawase = '" + ent.TaiwaKumiawase +
                                  "' AND hiyo_shubetsu = " & ent.HiyoShubetsu & " AND tokyo_tanka_flag = 0"
        Dim result As Boolean = False
        Dim detailRows As DataRow()
        ' 単価明細を取得
        Try
            ' DataTable.Select evaluates the filter expression; the text columns are compared
            ' against quoted values, while hiyo_shubetsu is left unquoted and compared as a
            ' number.
            detailRows = wk_sekouchiwake_edit.Select(condition)
            If CommonFunctions.IsNull(detailRows) = False AndAlso detailRows.Count > 0 Then
                Dim detailRows1 As DataRow()
                condition = "common_code = '" + Parse.ToString(detailRows(0)("common_code"), False).Trim() +
                                      "' AND uchiwake_id = " & detailRows(0)("uchiwake_id")
                detailRows1 = wk_sekouchiwake_d_edit.Select(condition)
                If CommonFunctions.IsNull(detailRows1) = False AndAlso detailRows1.Count > 0 Then
                    result = True
                End If
            End If

        Catch ex As Exception
            ' Bare Throw keeps the original stack trace; nothing is logged here, so the calling
            ' method does the logging.
            Throw
        End Try

        Return result
    End Function

    '' 単価明細の書き込みを行うため、ブレイクテーブルに行の追加をするメソッド
    Private Sub MakeWorkTable1(ByVal sekouchiwakeEditRow As DataRow)

        ' Recursive walk from one breakdown header row down through its detail rows. For every
        ' detail row whose meisai_common_code has master type N, T, S, P, C or U, it finds the
        ' nested breakdown header with that code, the detail row's taiwa_kumiawase and the
        ' parent's hiyo_shubetsu, numbers it if it is still unnumbered, and descends into it, so
        ' numbers follow depth-first order.
        Dim parentKey As String
        Dim parentRows As DataRow()
        Dim sekouchiwakeDEditRow As DataRow

        Try
            ''単価明細を行追加する
            ' 単価明細テーブルからデータを持ってくる
            parentKey = "common_code = '" + Parse.ToString(sekouchiwakeEditRow("common_code"), False).Trim() +
                                  "' AND uchiwake_id = " & sekouchiwakeEditRow("uchiwake_id")
            parentRows = wk_sekouchiwake_d_edit.Select(parentKey)

            ' A header with no detail rows ends this branch of the recursion.
            If parentRows.Length <= 0 Then
                Return
            End If

            For Each sekouchiwakeDEditRow In parentRows
                ' 親内訳明細の単価の種別によって設定するモードを切り替え
                ' ここでの詳細行のデータ設定はワークテーブルへの内訳明細行の追加で行う
                Dim masterType As String = Evdadex.Common.Utilities.GetMasterTypeOfCommonCode(Parse.ToString(sekouchiwakeDEditRow("meisai_common_code"), False).Trim(), True)
                Select Case masterType
                    Case "N", "T", "S", "P", "C", "U"
                        Dim condition As Object
                        Dim unitPriceRows As DataRow()
                        ''underline
                        If masterType = "U" And Parse.ToString(sekouchiwakeDEditRow("meisai_common_code"), False).Trim().Substring(0, 2) = "UC" Then
                            ''UC始まりだったら筈最呼び出し
                            Dim retTable As DataTable = Nothing
                            _initData.UserCommonCode = Parse.ToString(sekouchiwakeDEditRow("meisai_common_code"), False).Trim()

                            Using dao As New DocumentPrintDataOperator("local")
                                Try
                                    retTable = dao.GetDetailData(_initData)
                                Catch ex As Exception
                                    Logger.WriteError(ex)
                                    Throw ex
                                End Try
                            End Using
                            If retTable Is Nothing OrElse retTable.Rows.Count = 0 Then
                                Continue For
                            End If
                        End If
                        ' The hiyo_shubetsu value comes from the parent header row, not the detail
                        ' row, so a nested breakdown is found only under the same cost type as its
                        ' parent.
                        condition = "common_code = '" + Parse.ToString(sekouchiwakeDEditRow("meisai_common_code"), False).Trim() +
                                    "' AND taiwa_kumiawase = '" & sekouchiwakeDEditRow("taiwa_kumiawase") &
                                    "' AND " & "hiyo_shubetsu" & " = " & sekouchiwakeEditRow("hiyo_shubetsu") &
                                    " AND " & "tokyo_tanka_flag" & " = 0"
                        unitPriceRows = wk_sekouchiwake_edit.Select(condition)

                        '内訳データが存在する場合
                        If (CommonFunctions.IsNull(unitPriceRows) = False) AndAlso (unitPriceRows.Count <> 0) Then
                            '内訳の内訳番号が設定されていない場合番号を設定する。
                            If Parse.ToString(unitPriceRows(0)("uchiwake_nbr"), False).Trim() = "" Then
                                _sekoCnt += 1
                                Dim tankamei As String = "単価明細" + _sekoCnt.ToString("D5") + "号"
                                unitPriceRows(0)("uchiwake_nbr") = tankamei
                                sekouchiwakeDEditRow("bikou2") = tankamei

                            End If
                            ' Only the first matching header row is descended into, and the
                            ' recursion continues even when the number was already set, so a
                            ' shared breakdown is walked once per reference.
                            MakeWorkTable1(unitPriceRows(0))
                        End If
                End Select

            Next

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' 工事データ取得ロジック
    ''' </summary>
    ''' <remarks>詳細データでループさせ、該当工事なら作業区分を種別毎に変更させる</remarks>
    Private Sub MakeWorkTable()
        ' Fills the two work tables for the work category, type number and construction number
        ' held in _initData, then numbers the nested breakdowns. Unlike the report loop, every
        ' header row matching a Syokei detail row is passed to MakeWorkTable1, not only the first.
        ' When GetDetailData is empty the work tables are still loaded, but no numbers are
        ' assigned.
        Dim detailDataTable As DataTable = Nothing
        Dim sekouchiwakeEditRow As DataRow
        Dim sekouchiwakeEditEntity As KjSekouchiwakeEditEntity
        Dim sekouchiwakeDEditEntity As KjSekouchiwakeDEditEntity

        Try
            ' 工事時に不要な内訳を削除して、内訳テーブルの全内訳と、単価明細テーブルの全単価明細を取得
            '-----------------------------------------------------------
            ' 内訳情報をすべて取得 内訳テーブル
            ' 費用種別を考慮せず必要な項目のみをすべて取得
            '-----------------------------------------------------------
            sekouchiwakeEditEntity = New KjSekouchiwakeEditEntity()
            sekouchiwakeEditEntity.WorkKbn = _initData.WorkKubun            ' 作業区分
            sekouchiwakeEditEntity.TypeNbr = _initData.TypeNbr              ' 型式番号
            sekouchiwakeEditEntity.KoujiNbr = _initData.ConstructionNumber  ' 工事番号
            ' wk_sekouchiwake_edit holds the breakdown header rows that every later Select filters
            ' by common_code, taiwa_kumiawase, hiyo_shubetsu and tokyo_tanka_flag.
            wk_sekouchiwake_edit = AllGetBreakDownHeaderData(sekouchiwakeEditEntity)

            '-------------------------------------------------------------
            ' 単価明細情報をすべて取得 単価明細テーブル
            ' 費用種別、型式番号、工事番号、種別番号に一致するもののみに
            ' 変更するのは工事時に不要なデータを削除してください
            '-------------------------------------------------------------
            sekouchiwakeDEditEntity = New KjSekouchiwakeDEditEntity()
            sekouchiwakeDEditEntity.WorkKbn = _initData.WorkKubun            ' 作業区分
            sekouchiwakeDEditEntity.TypeNbr = _initData.TypeNbr              ' 型式番号
            sekouchiwakeDEditEntity.KoujiNbr = _initData.ConstructionNumber  ' 工事番号
            ' wk_sekouchiwake_d_edit holds the detail lines, which are joined to their header
            ' through common_code and uchiwake_id.
            wk_sekouchiwake_d_edit = AllGetBreakDownDetailData(sekouchiwakeDEditEntity)

            ' 明細テーブルを抽出条件を付けて取得
            detailDataTable = GetDetailData()
            If detailDataTable Is Nothing OrElse detailDataTable.Rows.Count <= 0 Then
                ' 数量データがない場合
                Return
            End If


            ' Detailレコード分処理を繰り返す
            For Each sekouchiwakeEditRow In detailDataTable.Rows
                ' 工事の場合
                If sekouchiwakeEditRow("kousyu_nbr").ToString() = HeadKojiDataKbn.Syokei Then
                    ' 内訳エンティティを作成
                    Dim sekouchiwakeEditEntity1 As New KjSekouchiwakeEditEntity()

                    ' 内訳エンティティに内訳テーブルの項目をセット
                    sekouchiwakeEditEntity1.WorkKbn = sekouchiwakeEditRow("work_kbn").ToString()               ' 作業区分
                    sekouchiwakeEditEntity1.TypeNbr = sekouchiwakeEditRow("type_nbr").ToString()               ' 型式番号
                    sekouchiwakeEditEntity1.KoujiNbr = sekouchiwakeEditRow("kouji_nbr").ToString()              ' 工事番号
                    sekouchiwakeEditEntity1.CommonCode = Parse.ToString(sekouchiwakeEditRow("syubetsu_nbr"), False).Trim() ' 種別番号
                    sekouchiwakeEditEntity1.TaiwaKumiawase = sekouchiwakeEditRow("taiwa_kumiawase").ToString() ' 対話組合せ
                    sekouchiwakeEditEntity1.HiyoShubetsu = _initData.ChangeTableOfCommon                      ' 費用種別
                    sekouchiwakeEditEntity1.Biko = sekouchiwakeEditRow("bikou2").ToString()                    ' 工事　備考2

                    '' 共通コード、対話組合せ、費用種別で内訳テーブルを抽出し、MakeWorkTable1に渡す
                    Dim condition As String = "common_code = '" + sekouchiwakeEditEntity1.CommonCode + "' AND taiwa_kumiawase = '" + sekouchiwakeEditEntity1.TaiwaKumiawase +
                                              "' AND hiyo_shubetsu = " & sekouchiwakeEditEntity1.HiyoShubetsu & " AND tokyo_tanka_flag = 0"
                    Dim sekouchiwakeEditRow1 As DataRow()
                    ' This is the same filter that HasUnitPriceStructureOfDetail uses, and it
                    ' selects the top-level breakdowns for this row with the hiyo_shubetsu value
                    ' that is current before the report loop runs.
                    sekouchiwakeEditRow1 = wk_sekouchiwake_edit.Select(condition)
                    If sekouchiwakeEditRow1.Length > 0 Then

                        For Each sekouchiwakeEditRow11 As DataRow In sekouchiwakeEditRow1
                            MakeWorkTable1(sekouchiwakeEditRow11)
                        Next
                    End If

                End If

            Next
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub


    ''' <summary>
    ''' 単価明細にデータが存在する場合
    ''' 単価明細の新しいテーブルを作成、内訳データの書き込みを行う。
    ''' </summary>
    ''' <param name="ent">KjSekouchiwakeEditEntity</param>
    ''' <remarks></remarks>
    Private Sub SelectSekoReport(ByVal ent As KjSekouchiwakeEditEntity)
        ' Writes one breakdown sheet, then recurses into the nested codes of its detail lines. The
        ' sheet is skipped when no header row matches, or when the first row's uchiwake_nbr is
        ' already in sekoNoList, which MakeConstHeadData extends after each sheet; this check also
        ' stops a breakdown that appears under several parents from printing twice.
        System.Console.WriteLine("Write SyubetuNbr = " + ent.CommonCode.ToString())

        Try
            ' 単価明細中にデータが存在しない場合は帳票を作成しない
            Dim condition As String = "common_code = '" + ent.CommonCode + "' AND taiwa_kumiawase = '" + ent.TaiwaKumiawase +
                                      "' AND hiyo_shubetsu = " & ent.HiyoShubetsu & " AND tokyo_tanka_flag = 0"
            Dim sekouchiwakeEditRows As DataRow() = wk_sekouchiwake_edit.Select(condition)
            If CommonFunctions.IsNull(sekouchiwakeEditRows) = True OrElse sekouchiwakeEditRows.Count = 0 Then
                Return
            End If

            ' Both sides are wrapped in commas so only whole entries match: with sekoNoList
            ' "A1,A10", the number A1 is found as ",A1,", while the number A is not found even
            ' though the letter appears in the list.
            If ("," & sekoNoList & ",").Contains("," & Trim(sekouchiwakeEditRows(0)("uchiwake_nbr")) & ",") Then
                Return
            End If

            ' 施工内訳ヘッダーの設定
            MakeConstHeadData(sekouchiwakeEditRows)
            ' エンティティの初期化
            Dim sekouchiwakeDEditEntity = New KjSekouchiwakeDEditEntity
            ' 内訳テーブルの情報を設定
            SetSekoUchiwakeDEntity(sekouchiwakeEditRows(0))

            ' 単価明細の抽出キーを作成
            condition = "common_code = '" + Parse.ToString(sekouchiwakeEditRows(0)("common_code"), False).Trim() +
                                  "' AND uchiwake_id = " & sekouchiwakeEditRows(0)("uchiwake_id")
            ' 単価明細行を取得
            Dim detailRows() As DataRow = wk_sekouchiwake_d_edit.Select(condition)


            ' Detailレコード分処理を繰り返す
            If detailRows IsNot Nothing AndAlso detailRows.Length > 0 Then
                ' Detail and footer data are built only when the breakdown has detail lines; a
                ' breakdown without any still leaves its header row in the table.
                MakeConstDetailData(detailRows)
                ' フッタデータの設定
                MakeConstFooterData(sekouchiwakeEditRows)

                Dim sekouchiwakeDEditRow As DataRow
                '' Detailレコード分処理を繰り返す
                For Each sekouchiwakeDEditRow In detailRows
                    ''種別
                    System.Console.WriteLine("Read syubetuNbr = " + sekouchiwakeDEditRow("common_code").ToString() + " " + sekouchiwakeDEditRow("meisai_common_code").ToString())

                    '単価明細内部の行毎繰り返し
                    If Parse.ToString(sekouchiwakeDEditRow("meisai_common_code"), False).Trim() = "" Then
                        ' A detail line with a blank meisai_common_code is reported on the console
                        ' and otherwise ignored.
                        System.Console.WriteLine("種別番号が設定されていません。uchiwake_id = " + sekouchiwakeDEditRow("uchiwake_id").ToString() +
                                                 "  uchiwake_shosai_id = " + sekouchiwakeDEditRow("uchiwake_shosai_id").ToString())
                    Else

                        ' The master type of the detail line's own code picks the nested route: M,
                        ' R and Z do nothing here, T, C and U recurse as group T, S as group S, N
                        ' as group H, and P goes to the package writer. Each nested entity is
                        ' built from the detail line's fields, with the meisai code as its
                        ' CommonCode.
                        Select Case Evdadex.Common.Utilities.GetMasterTypeOfCommonCode(Parse.ToString(sekouchiwakeDEditRow("meisai_common_code"), False).Trim(), True)
                            Case "M", "R", "Z"
                            Case "T", "C", "U"
                                Dim sekouchiwakeEditEntity As New KjSekouchiwakeEditEntity()
                                ' 内訳エンティティに内訳テーブルの項目をセット
                                sekouchiwakeEditEntity.WorkKbn = sekouchiwakeDEditRow("work_kbn").ToString()               ' 作業区分
                                sekouchiwakeEditEntity.TypeNbr = sekouchiwakeDEditRow("type_nbr").ToString()               ' 型式番号
                                sekouchiwakeEditEntity.KoujiNbr = sekouchiwakeDEditRow("kouji_nbr").ToString()              ' 工事番号
                                sekouchiwakeEditEntity.CommonCode = Parse.ToString(sekouchiwakeDEditRow("meisai_common_code"), False).Trim() ' 種別番号
                                sekouchiwakeEditEntity.TaiwaKumiawase = sekouchiwakeDEditRow("taiwa_kumiawase").ToString() ' 対話組合せ
                                sekouchiwakeEditEntity.HiyoShubetsu = _initData.ChangeTableOfCommon                      ' 費用種別
                                sekouchiwakeEditEntity.Biko = sekouchiwakeDEditRow("bikou2").ToString()                    ' 工事　備考2

                                '新たに内訳詳細に追加された内訳データに明細があればレポートとする
                                If HasUnitPriceStructureOfDetail(sekouchiwakeEditEntity) = True Then
                                    ' _dataKbn keeps the child's value after the call returns;
                                    ' this sheet's header is already written, and each later
                                    ' sibling sets its own value before it recurses.
                                    _dataKbn = "T"
                                    SelectSekoReport(sekouchiwakeEditEntity)
                                End If
                            Case "P"
                                Dim sekouchiwakeEditEntity As New KjSekouchiwakeEditEntity()

                                ' 内訳エンティティに内訳テーブルの項目をセット
                                sekouchiwakeEditEntity.WorkKbn = sekouchiwakeDEditRow("work_kbn").ToString()               ' 作業区分
                                sekouchiwakeEditEntity.TypeNbr = sekouchiwakeDEditRow("type_nbr").ToString()               ' 型式番号
                                sekouchiwakeEditEntity.KoujiNbr = sekouchiwakeDEditRow("kouji_nbr").ToString()              ' 工事番号
                                sekouchiwakeEditEntity.CommonCode = Parse.ToString(sekouchiwakeDEditRow("meisai_common_code"), False).Trim() ' 種別番号
                                sekouchiwakeEditEntity.TaiwaKumiawase = sekouchiwakeDEditRow("taiwa_kumiawase").ToString() ' 対話組合せ
                                sekouchiwakeEditEntity.HiyoShubetsu = _initData.ChangeTableOfCommon                      ' 費用種別
                                sekouchiwakeEditEntity.Biko = sekouchiwakeDEditRow("bikou2").ToString()                    ' 工事　備考2

                                '新たに内訳詳細に追加された内訳データに明細があればレポートとする
                                If HasUnitPriceStructureOfDetail(sekouchiwakeEditEntity) = True Then
                                    _dataKbn = "P"
                                    SelectSekoPackage(sekouchiwakeEditEntity)
                                End If
                            Case "S"
                                Dim sekouchiwakeEditEntity As New KjSekouchiwakeEditEntity()

                                ' 内訳エンティティに内訳テーブルの項目をセット
                                sekouchiwakeEditEntity.WorkKbn = sekouchiwakeDEditRow("work_kbn").ToString()               ' 作業区分
                                sekouchiwakeEditEntity.TypeNbr = sekouchiwakeDEditRow("type_nbr").ToString()               ' 型式番号
                                sekouchiwakeEditEntity.KoujiNbr = sekouchiwakeDEditRow("kouji_nbr").ToString()              ' 工事番号
                                sekouchiwakeEditEntity.CommonCode = Parse.ToString(sekouchiwakeDEditRow("meisai_common_code"), False).Trim() ' 種別番号
                                sekouchiwakeEditEntity.TaiwaKumiawase = sekouchiwakeDEditRow("taiwa_kumiawase").ToString() ' 対話組合せ
                                sekouchiwakeEditEntity.HiyoShubetsu = _initData.ChangeTableOfCommon                      ' 費用種別
                                sekouchiwakeEditEntity.Biko = sekouchiwakeDEditRow("bikou2").ToString()                    ' 工事　備考2

                                '新たに内訳詳細に追加された内訳データに明細があればレポートとする
                                If HasUnitPriceStructureOfDetail(sekouchiwakeEditEntity) = True Then
                                    _dataKbn = "S"
                                    SelectSekoReport(sekouchiwakeEditEntity)
                                End If
                            Case "N"
                                Dim sekouchiwakeEditEntity As New KjSekouchiwakeEditEntity()

                                ' 内訳エンティティに内訳テーブルの項目をセット
                                sekouchiwakeEditEntity.WorkKbn = sekouchiwakeDEditRow("work_kbn").ToString()               ' 作業区分
                                sekouchiwakeEditEntity.TypeNbr = sekouchiwakeDEditRow("type_nbr").ToString()               ' 型式番号
                                sekouchiwakeEditEntity.KoujiNbr = sekouchiwakeDEditRow("kouji_nbr").ToString()              ' 工事番号
                                sekouchiwakeEditEntity.CommonCode = Parse.ToString(sekouchiwakeDEditRow("meisai_common_code"), False).Trim() ' 種別番号
                                sekouchiwakeEditEntity.TaiwaKumiawase = sekouchiwakeDEditRow("taiwa_kumiawase").ToString() ' 対話組合せ
                                sekouchiwakeEditEntity.HiyoShubetsu = _initData.ChangeTableOfCommon                      ' 費用種別
                                sekouchiwakeEditEntity.Biko = sekouchiwakeDEditRow("bikou2").ToString()                    ' 工事　備考2

                                '新たに内訳詳細に追加された内訳データに明細があればレポートとする
                                If HasUnitPriceStructureOfDetail(sekouchiwakeEditEntity) = True Then
                                    _dataKbn = "H"
                                    SelectSekoReport(sekouchiwakeEditEntity)
                                End If
                        End Select
                    End If
                Next

            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' ヘッダーテーブルの列を追加する
    ''' </summary>
    ''' <param name="tbl"></param>
    ''' <remarks></remarks>
    Private Function MakeConstHeadColumn(ByRef tbl As DataTable) As DataTable

        ' Adds the ten string columns that MakeConstHeadData fills and returns the same table
        ' instance so it can go straight into Tables.Add. A repeated column name raises
        ' ArgumentException, which is logged and rethrown; MakeConstHeadData calls this only for a
        ' newly created table.
        Try
            tbl.Columns.Add("SekouNo", GetType(String))      ' 番号
            tbl.Columns.Add("PacNo", GetType(String))    ''商品名
            tbl.Columns.Add("Hattyu", GetType(String))    ''確度
            tbl.Columns.Add("Area", GetType(String))
            tbl.Columns.Add("RoumuW", GetType(String))
            tbl.Columns.Add("Title1", GetType(String))
            tbl.Columns.Add("Title2", GetType(String))
            tbl.Columns.Add("Title3", GetType(String))             ' 摘用
            tbl.Columns.Add("Tani1", GetType(String))
            tbl.Columns.Add("Tani2", GetType(String))

        Catch ex As ArgumentException
            Logger.WriteError(ex)
            Throw ex
        End Try
        Return tbl
    End Function

    ''' <summary>
    ''' ヘッダーデータの作成
    ''' </summary>
    ''' <param name="sekouchiwakeEditRows"></param>
    ''' <remarks></remarks>
    Private Sub MakeConstHeadData(ByVal sekouchiwakeEditRows() As DataRow)

        ' Appends one header row for a breakdown to the table named after _dataKbn, such as
        ' S_HEADER, and creates that table with its columns on first use. Only the first of the
        ' given rows is read, and nothing is added when the array is Nothing or empty. Only
        ' ArgumentException is logged here; other errors pass up to the caller's handler.
        Try
            Dim exist_tbl As Boolean = False               '' テーブルの存在チェック
            Dim nameString = String.Format(("{0}_HEADER"), _dataKbn)
            Dim tbl As DataTable
            Dim i As Integer

            Dim row As DataRow

            If sekouchiwakeEditRows IsNot Nothing AndAlso sekouchiwakeEditRows.Count > 0 Then
                '' テーブル存在チェック----------------------------------
                For i = 0 To reportData.Tables.Count - 1
                    If reportData.Tables(i).TableName = nameString Then
                        exist_tbl = True
                    End If
                Next

                '存在しなければテーブルの作成
                If exist_tbl = False Then
                    tbl = New DataTable(nameString)
                    reportData.Tables.Add(MakeConstHeadColumn(tbl))

                Else    '' 存在する場合Select
                    tbl = reportData.Tables(nameString)
                End If
            Else
                Return
            End If

            row = tbl.NewRow()

            row("SekouNo") = sekouchiwakeEditRows(0)("uchiwake_nbr")
            row("PacNo") = Parse.ToString(sekouchiwakeEditRows(0)("common_code"), False).Trim()
            ' Hattyu and Tani2 come from the code master, kinds 1 and 2, looked up as of the row's
            ' tan_tek_ymd, so the printed text depends on that date.
            row("Hattyu") = GetCodeMasterDataName("1", sekouchiwakeEditRows(0)("hatyu").ToString(), sekouchiwakeEditRows(0)("tan_tek_ymd").ToString())
            row("Area") = GetAreaName(EvdadexEnvironment.BasePrefecturesCode, sekouchiwakeEditRows(0)("tan_tek_ymd"), sekouchiwakeEditRows(0)("tiku_code"))

            ' roumu is converted to Decimal before it goes to SetLaborChargeIncrease, whose result
            ' is what RoumuW prints.
            row("RoumuW") = SetLaborChargeIncrease(CDec(sekouchiwakeEditRows(0)("roumu")))
            row("Title1") = sekouchiwakeEditRows(0)("meisyo")
            row("Title2") = sekouchiwakeEditRows(0)("kikaku")
            row("Title3") = sekouchiwakeEditRows(0)("tekiyo")
            Dim tmp As Double = sekouchiwakeEditRows(0)("suryo")
            ' The quantity is printed with thousands separators and three decimals, so 1234.5
            ' becomes 1,234.500.
            row("Tani1") = tmp.ToString("#,##0.000")
            ' Tani2 appends 当たり to the unit name, so the row reads as the quantity per that unit.
            row("Tani2") = GetCodeMasterDataName("2", sekouchiwakeEditRows(0)("tani_code"), sekouchiwakeEditRows(0)("tan_tek_ymd")) + "当たり"

            tbl.Rows.Add(row)

            System.Console.WriteLine("sekoNo = " & row("SekouNo") & " common_code = " & row("PacNo"))
            ' sekoNoList grows by one comma-separated entry per header row, with no leading comma,
            ' which matches the comma-wrapped lookup in SelectSekoReport.
            If sekoNoList = "" Then
                sekoNoList = Trim(sekouchiwakeEditRows(0)("uchiwake_nbr"))
            Else
                sekoNoList = sekoNoList + "," + Trim(sekouchiwakeEditRows(0)("uchiwake_nbr"))
            End If
        Catch ex As ArgumentException
            Logger.WriteError(ex)
            Throw ex
        End Try


    End Sub

  End Class
End Namespace
