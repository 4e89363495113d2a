' Turns rows of construction cost detail into DataTables that feed a printed report. For package
' output, each call builds a numbered detail table with upper Tokyo and lower Tekiyo print
' columns, and adds one row to a footer table shared across calls; both tables are registered in
' reportData, and detail table names are also kept in dList and counted with _detailCnt. For the
' material list, the code defines the _tempDetail columns, adds that table to _tempData and
' empties it. It then makes two passes over GetDetailData, with ChangeTableOfCommon set to 1 and
' then to 2. Each qualifying row becomes an edit entity with a computed quantity and is routed by
' its expense code and the master type of its common code to OutputReportDataToWork,
' SearchTsumiage, SearchShareSet or SearchPackage. Each method logs an exception and rethrows it,
' so one failure is logged again at every level it passes through.
Imports System.Text
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.DataOperators
Imports Tortalix.Standard
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common

Namespace Utility
Partial Public Class PrintGeneralReport
    Implements IDisposable

#Region "メンバー変数"

#Region "封筒印刷"

#End Region

    '直工か間工か の出力判断
#Region "使用した電気工事及び資材のリスト専用"

#End Region

#End Region


#Region "共通明細部を設定する"

    ''' <summary>パッケージの明細と内訳をテーブルに格納します。</summary>
    Private Function MakePackageDetailData(dt() As DataRow) As DataTable

        Dim newData As DataTable '設定値の格納用
        Dim newRow As DataRow    '設定行の格納用
        Dim i As Integer         'カウンタ

#Region "変数"
        Dim tableName As String
        Dim findFlag As Boolean  'テーブルの有無を表すフラグ
#End Region
        ' The name joins _dataKbn with the running counter, so _dataKbn "A" with _detailCnt 3
        ' gives "A_DETAILS3". The counter rises at the end of each successful call, so consecutive
        ' calls write to separate tables unless a table of that name is already in reportData.
        tableName = $"{_dataKbn}_DETAILS" & _detailCnt
        findFlag = False
        Try

            '指定したテーブル名のテーブルを取得
            For i = 0 To reportData.Tables.Count - 1
                ' The scan only sets the flag and keeps going after a match; the table itself is
                ' fetched by name in the Else branch below.
                If reportData.Tables(i).TableName = tableName Then
                    findFlag = True
                End If
            Next
            ' A new table gets its columns through MakePackageDetailColumn before it is added,
            ' which must happen once per table because adding a column name twice throws. An
            ' existing table is reused, and the new rows are appended after the rows it already
            ' holds.
            If Not findFlag Then
                newData = New DataTable(tableName)
                '列設定
                reportData.Tables.Add(MakePackageDetailColumn(newData))
            Else
                newData = reportData.Tables(tableName)
            End If

            ' Each source row becomes one print row. Tokyo columns take the _tokyo fields and
            ' Tekiyo columns take the plain fields, while tani_name and the ratio text are shared
            ' by both halves.
            For Each row In dt
                newRow = newData.NewRow()
                newRow("Indent") = "0"
                ' CInt and CDbl fail on DBNull, so uchiwake_shosai_id, kouseihi, tanka_tokyo and
                ' tanka must hold values. "##0" prints 7 as "7" and 0 as "0".
                Dim uchiwakeId As Integer = CInt(row("uchiwake_shosai_id"))
                newRow("Tokyo11") = uchiwakeId.ToString("##0")

                Dim syukei As Double = CDbl(row("kouseihi"))
                ' Two decimals with no grouping, so 1234.5 prints as "1234.50".
                newRow("Tokyo12") = syukei.ToString("##0.00")

                newRow("Tokyo13") = Parse.ToString(row("meisai_common_code_tokyo"), False).Trim
                newRow("Tokyo21") = row("meisyo_tokyo")
                newRow("Tokyo22") = row("kikaku_tokyo")
                newRow("Tokyo23") = row("tekiyo_tokyo")

                Dim tanka As Double = CDbl(row("tanka_tokyo"))
                ' Grouped with two decimals, so 12345.6 prints as "12,345.60".
                newRow("Tokyo31") = tanka.ToString("#,##0.00")

                newRow("Tokyo32") = row("tani_name")


                ' Numerator and denominator are printed as text, so 1 and 3 give "1 / 3". DBNull
                ' fields give empty sides around the slash.
                Dim ratio As String = row("numerator_ratio").ToString() + " / " + row("denominator_ratio").ToString()
                newRow("Tokyo33") = ratio

                newRow("Tekiyo11") = row("bikou2")
                newRow("Tekiyo13") = Parse.ToString(row("meisai_common_code"), False).Trim
                newRow("Tekiyo21") = row("meisyo")
                newRow("Tekiyo22") = row("kikaku")
                newRow("Tekiyo23") = row("tekiyo")

                Dim _tanka As Double = CDbl(row("tanka"))
                newRow("Tekiyo31") = _tanka.ToString("#,##0.00")
                newRow("Tekiyo32") = row("tani_name")
                newRow("Tekiyo33") = ratio
                ' SyubetsuNbr repeats the trimmed common code also printed in Tekiyo13.
                newRow("SyubetsuNbr") = Parse.ToString(row("meisai_common_code"), False).Trim
                '内訳テーブル
                newData.Rows.Add(newRow)
            Next

            '0〜6行目まで印字がある場合 7行目を空白で印字する
            If newData.Rows.Count = 7 Then
                ' The padding test counts every row in the table, including rows from earlier
                ' calls on a reused table. A total of exactly seven gets an eighth blank row; six
                ' or eight get none. The blank row leaves SyubetsuNbr unset, so it stays DBNull.
                newRow = newData.NewRow()

                newRow("Indent") = "0"
                newRow("Tokyo11") = ""
                newRow("Tokyo12") = ""
                newRow("Tokyo13") = ""
                newRow("Tokyo21") = ""
                newRow("Tokyo22") = ""
                newRow("Tokyo23") = ""
                newRow("Tokyo31") = ""
                newRow("Tokyo32") = ""
                newRow("Tokyo33") = ""
                newRow("Tekiyo11") = ""
                newRow("Tekiyo13") = ""
                newRow("Tekiyo21") = ""
                newRow("Tekiyo22") = ""
                newRow("Tekiyo23") = ""
                newRow("Tekiyo31") = ""
                newRow("Tekiyo32") = ""
                newRow("Tekiyo33") = ""

                newData.Rows.Add(newRow)
            End If
            ' The name is added to dList and the counter advanced only after all rows are written.
            ' If anything above throws, neither happens, and the next call targets the same name
            ' and reuses that table.
            dList.Add(tableName)
            _detailCnt += 1
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

        Return newData
    End Function

#End Region

#Region "共通明細 列設定"
    ''' <summary>
    ''' Adds nineteen string columns; there is no Tekiyo12. The same instance is returned so the
    ''' caller can pass it straight to Tables.Add.
    ''' </summary>
    Private Function MakePackageDetailColumn(ByRef tbl As DataTable) As DataTable
        Dim colName As String                                 ' 列名
        Dim dType As Type                                   ' データ型

        Try
            dType = GetType(System.String)
            colName = "Indent"
            tbl.Columns.Add(colName, dType)
            colName = "Tokyo11"
            tbl.Columns.Add(colName, dType)
            colName = "Tokyo12"
            tbl.Columns.Add(colName, dType)
            colName = "Tokyo13"
            tbl.Columns.Add(colName, dType)
            colName = "Tokyo21"
            tbl.Columns.Add(colName, dType)
            colName = "Tokyo22"
            tbl.Columns.Add(colName, dType)
            colName = "Tokyo23"
            tbl.Columns.Add(colName, dType)
            colName = "Tokyo31"
            tbl.Columns.Add(colName, dType)
            colName = "Tokyo32"
            tbl.Columns.Add(colName, dType)
            colName = "Tokyo33"
            tbl.Columns.Add(colName, dType)
            '適用明細部(下段)
            colName = "Tekiyo11"
            tbl.Columns.Add(colName, dType)
            colName = "Tekiyo13"
            tbl.Columns.Add(colName, dType)
            colName = "Tekiyo21"
            tbl.Columns.Add(colName, dType)
            colName = "Tekiyo22"
            tbl.Columns.Add(colName, dType)
            colName = "Tekiyo23"
            tbl.Columns.Add(colName, dType)
            colName = "Tekiyo31"
            tbl.Columns.Add(colName, dType)
            colName = "Tekiyo32"
            tbl.Columns.Add(colName, dType)
            colName = "Tekiyo33"
            tbl.Columns.Add(colName, dType)
            colName = "SyubetsuNbr"
            tbl.Columns.Add(colName, dType)

        Catch ex As ArgumentException
            Logger.WriteError(ex)
            Throw ex
        End Try

        Return tbl
    End Function
#End Region

#Region "共通明細最終行設定"

    Private Function MakePackageFooterData(dt() As DataRow) As DataTable

        Dim newData As DataTable '設定値の格納用
        Dim strFooter As String
        Dim findFlag As Boolean  'テーブルの有無を表すフラグ
        Dim i As Integer
        Dim keyComments() As String
        Dim newRow As DataRow    '設定行の格納用
        Dim sentakuJoken As String
        findFlag = False
        ' This name has no counter, so every call appends one row to the same footer table.
        strFooter = $"{_dataKbn}_BOTTOMS"
        newData = New DataTable(strFooter)
        Try

            '指定したテーブル名のテーブルを取得
            For i = 0 To (reportData.Tables.Count - 1)
                If reportData.Tables(i).TableName = strFooter Then
                    findFlag = True
                    Exit For
                End If
            Next
            If Not findFlag Then
                newData = New DataTable(strFooter)
                '列設定
                reportData.Tables.Add(MakePackageFooterColumn(newData))
            Else
                newData = reportData.Tables(strFooter)

            End If

            newRow = newData.NewRow
            ' Only dt(0) is read, so an empty array throws here. The "|" split must yield at least
            ' six parts or the index below fails, and extra parts are ignored: "a|b|c|d|e|f|g"
            ' fills Line1 to Line6 with a to f and drops g.
            keyComments = Split(dt(0)("tanka_sanshutsu_mojiretsu").ToString(), "|")
            newRow("Line1") = keyComments(0)
            newRow("Line2") = keyComments(1)
            newRow("Line3") = keyComments(2)
            newRow("Line4") = keyComments(3)
            newRow("Line5") = keyComments(4)
            newRow("Line6") = keyComments(5)
            ' A null condition name leaves all three SentakuJoken lines empty.
            If CommonFunctions.IsNull(dt(0)("taiwa_sentaku_jyoken_meisyo")) = False Then
                ' "[@SP]" tokens become spaces before the length is measured.
                sentakuJoken = Replace(dt(0)("taiwa_sentaku_jyoken_meisyo").ToString, "[@SP]", " ")
                ' 段落区分の説明文 文字列長により 1行、2行に分ける。全角90文字超で改行する。
                ' ※ Shift_JIS換算して、2バイト文字が90文字を超える場合
                If Encoding.GetEncoding("Shift_JIS").GetByteCount(sentakuJoken) <= 90 * 2 Then
                    ' Length is measured in Shift_JIS bytes, so 180 bytes means 90 full-width or
                    ' 180 half-width characters. Text that fits goes on the middle line, with the
                    ' first and third lines blank.
                    newRow("SentakuJoken1") = ""
                    newRow("SentakuJoken2") = sentakuJoken
                    newRow("SentakuJoken3") = ""
                Else
                    ' Longer text is cut at ";" and packed greedily into three lines. Each part
                    ' gets ";" appended, the last part included.
                    Dim strs() As String = Split(sentakuJoken, ";")
                    Dim sentakuStr() As String = {String.Empty, String.Empty, String.Empty}
                    Dim cnt As Integer = 0
                    For i = 0 To strs.Length - 1
                        If Encoding.GetEncoding("Shift_JIS").GetByteCount(sentakuStr(cnt)) + Encoding.GetEncoding("Shift_JIS").GetByteCount(strs(i)) > 90 * 2 Then
                            cnt += 1
                            ' A part that would spill past the third line is dropped, along with
                            ' every part after it.
                            If cnt > 2 Then
                                Exit For
                            End If
                        End If
                        sentakuStr(cnt) = sentakuStr(cnt) + strs(i) + ";"
                    Next
                    newRow("SentakuJoken1") = sentakuStr(0)
                    newRow("SentakuJoken2") = sentakuStr(1)
                    newRow("SentakuJoken3") = sentakuStr(2)
                End If
            Else
                newRow("SentakuJoken1") = ""
                newRow("SentakuJoken2") = ""
                newRow("SentakuJoken3") = ""
            End If
            newData.Rows.Add(newRow)
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

        Return newData

    End Function
#End Region

#Region "共通明細 最終行 列設定"
    ''' <summary>
    ''' Nine string columns that receive the six "|"-separated lines and the three condition lines.
    ''' </summary>
    Private Function MakePackageFooterColumn(ByRef tbl As DataTable) As DataTable
        Dim colName As String                                 ' 列名
        Dim dType As Type                                   ' データ型

        Try
            dType = GetType(System.String)

            colName = "Line1"
            tbl.Columns.Add(colName, dType)
            colName = "Line2"
            tbl.Columns.Add(colName, dType)
            colName = "Line3"
            tbl.Columns.Add(colName, dType)
            colName = "Line4"
            tbl.Columns.Add(colName, dType)
            colName = "Line5"
            tbl.Columns.Add(colName, dType)
            colName = "Line6"
            tbl.Columns.Add(colName, dType)
            colName = "SentakuJoken1"
            tbl.Columns.Add(colName, dType)
            colName = "SentakuJoken2"
            tbl.Columns.Add(colName, dType)
            colName = "SentakuJoken3"
            tbl.Columns.Add(colName, dType)

        Catch ex As ArgumentException
            Logger.WriteError(ex)
            Throw ex
        End Try

        Return tbl
    End Function
#End Region

#Region "SelectMaterialReport"

    ''' <summary>使用した電気工事及び資材のリスト適用データの作成処理</summary>
    Private Sub SelectMaterialReport()

        Try

            ' 出力列定義　グリッド列数分定義
            OutputDetailColumns()
            ' Columns.Add throws on a repeated name, and Tables.Add throws for a table already in
            ' a DataSet. So this step expects a _tempDetail with no columns that belongs to no
            ' DataSet yet.
            _tempData.Tables.Add(_tempDetail)
            ' 集計行データのクリア
            If _tempData.Tables(TempDetail).Rows.Count > 0 Then
                ' Rows are deleted from last to first. Deleting a row in the Added state removes
                ' it from the collection, and walking downward keeps the remaining indexes valid.
                For i As Integer = (_tempData.Tables(TempDetail).Rows.Count - 1) To 0 Step -1
                    _tempData.Tables(TempDetail).Rows(i).Delete()
                Next
            End If

            ' 差込対象データ抽出
            OutputAllKousyuList()

            ' Runs only after both passes of OutputAllKousyuList have written their data.
            ChangeTableNameOutputReport()

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

#End Region

#Region " 出力列定義 "

    Private Sub OutputDetailColumns()

        Try
            ' KousyuNbr, Indent and Nbr are Int32 and the sum columns are Decimal, so those values
            ' compare numerically; all other columns hold preformatted text.
            _tempDetail.Columns.Add("DirectOrCommon", GetType(System.String))   ' "D" or "C"
            _tempDetail.Columns.Add("SortNo", GetType(System.String))           ' ソート用   (DKbn + Indent + Nbr の複合)
            _tempDetail.Columns.Add("DKbn", GetType(System.String))             ' 出力区分   (D:直接工事費, C:間接工事費)
            _tempDetail.Columns.Add("KousyuNbr", GetType(System.Int32))          ' 工種番号
            _tempDetail.Columns.Add("Indent", GetType(System.Int32))            ' インデント
            _tempDetail.Columns.Add("Nbr", GetType(System.Int32))               ' 内訳表示 行番号 内訳IDの括り単位
            _tempDetail.Columns.Add("Himoku1", GetType(System.String))          ' 品目名称
            _tempDetail.Columns.Add("Himoku2", GetType(System.String))          ' 規格
            _tempDetail.Columns.Add("Himoku3", GetType(System.String))          ' 摘要
            _tempDetail.Columns.Add("Volume1", GetType(System.String))          ' 数量
            _tempDetail.Columns.Add("Tani", GetType(System.String))             ' 単位
            _tempDetail.Columns.Add("Tanka1", GetType(System.String))           ' 単価
            _tempDetail.Columns.Add("Kingaku1", GetType(System.String))         ' 金額
            _tempDetail.Columns.Add("Volume2", GetType(System.String))          ' 数量2
            _tempDetail.Columns.Add("Tanka2", GetType(System.String))           ' 単価2
            _tempDetail.Columns.Add("Kingaku2", GetType(System.String))         ' 金額2
            _tempDetail.Columns.Add("Tekiyo1", GetType(System.String))          ' 適用明細－1
            _tempDetail.Columns.Add("Tekiyo2", GetType(System.String))          ' 適用明細－2
            _tempDetail.Columns.Add("Tekiyo3", GetType(System.String))          ' 適用明細－3
            _tempDetail.Columns.Add("CommonCode", GetType(System.String))       ' 共通コード
            _tempDetail.Columns.Add("SumVolume", GetType(System.Decimal))       ' 集計した数量
            _tempDetail.Columns.Add("SumKingaku", GetType(System.Decimal))      ' 集計した金額
            _tempDetail.Columns.Add("Roumu", GetType(System.Decimal))           ' 労務区分
            _tempDetail.Columns.Add("KadouKbn1", GetType(System.Decimal))       ' 稼働区分1
            _tempDetail.Columns.Add("KadouKbn2", GetType(System.Decimal))       ' 稼働区分2
            _tempDetail.Columns.Add("KadouKbn3", GetType(System.Decimal))       ' 稼働区分3
            _tempDetail.Columns.Add("KadouKbn4", GetType(System.Decimal))       ' 稼働区分4
            _tempDetail.Columns.Add("TeikyomotoCode", GetType(System.String))   ' 経費区分

        Catch ex As ArgumentException
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

#End Region

#Region " 差込対象データ作成 "

    ''' <summary>
    ''' "工種" 毎の情報を取得
    ''' </summary>
    Private Sub OutputAllKousyuList()

        Try
            ' 直接工事費
            _initData.ChangeTableOfCommon = 1
            ' The flag is set before each GetDetailData call and stays set while that pass's rows
            ' are processed, because OutputReportDataSort copies it into HiyoShubetsu. The order
            ' set, fetch, process must be kept.
            Dim DetailData As DataTable = GetDetailData()

            ' A Nothing or empty result skips the pass entirely, including its progress bar.
            If DetailData IsNot Nothing AndAlso DetailData.Rows.Count > 0 Then
                ' 直接工事費部の内訳データ出力
                Me.SetDirectCostDetail(DetailData)
            End If

            ' 間接工事費
            _initData.ChangeTableOfCommon = 2
            ' The second pass uses the flag 2 and goes through the same SetDirectCostDetail
            ' handler as the first.
            DetailData = GetDetailData()

            If DetailData IsNot Nothing AndAlso DetailData.Rows.Count > 0 Then
                ' 間接工事費部の内訳データ出力
                Me.SetDirectCostDetail(DetailData)
            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try

    End Sub

    ''' <summary>直接工事費部の内訳データ取得</summary>
    Private Sub SetDirectCostDetail(ByVal detailData As DataTable)
        Dim progressBar As ProgressBarEx
        Dim sekouchiwakeEditEntity As New DirectConstructionDataEditEntity
        Try
            ' The bar is chosen from _baseParameter.ChangeTableOfCommon rather than _initData.
            ' Only 1 and 2 select a bar, so this value must be one of those before the bar is used
            ' below.
            Select Case _baseParameter.ChangeTableOfCommon
                Case 1
                    progressBar = CommonDocumentPrint.KirouzaiDProgressBar
                Case 2
                    progressBar = CommonDocumentPrint.KirouzaiCProgressBar
            End Select

            '初期化:プログレスバー　第1引数
            progressBar.Value = 0
            'Maximum値の設定
            progressBar.Maximum = detailData.Rows.Count()
            '表示されている一覧の件数分ループ
            For Each detailRow As DataRow In detailData.Rows

                '処理件数をプログレスバーに反映
                CommonDocumentPrint.UpdateProgressbarValue(progressBar, 1)

                ' 作業区分が工種データ
                If CType(detailRow("kousyu_nbr"), Integer) >= 6 Then
                    ' Only rows with kousyu_nbr of 6 or more are edited. Lower rows still advance
                    ' the bar, so a full pass brings it to Maximum, the table's row count. CType
                    ' fails on DBNull.
                    OutputReportDataSort(detailRow)
                End If

            Next

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub

    ''' <summary>内訳データの編集処理</summary>
    Private Sub OutputReportDataSort(ByVal detailRow As DataRow)

        ' 内訳明細部　項目編集用
        Dim sekouchiwakeEditEntity As New DirectConstructionDataEditEntity
        Dim _suryo As Decimal
        Try

            ' "コンパクトレポート用に渡す数量" を計算して取得する
            Dim meisaiEntity As New DirectConstructionDataEditEntity
            ' suryo1, suryo2 and keijyo_ritsu must hold numeric text, since CDbl fails on empty
            ' strings. CalcVolume combines them with the header's FirstOrChange value into the
            ' quantity used from here on.
            meisaiEntity.Suryo1 = CDbl(detailRow("suryo1").ToString())
            meisaiEntity.Suryo2 = CDbl(detailRow("suryo2").ToString())
            meisaiEntity.KeijyoRitsu = CDbl(detailRow("keijyo_ritsu").ToString())
            ' _suryo replaces the raw suryo1 in the edit entity and is passed to every search
            ' below.
            _suryo = CommonDocumentPrint.CalcVolume(CType(_entHeader.FirstOrChange, Integer), meisaiEntity)

            ' 取得データの編集    
            sekouchiwakeEditEntity = SetDirectDetailData(detailRow, _suryo)

            ' 出力区分初期設定 (内訳書出力区分[0:出力しない 1:出力する])
            Dim keihiSupply As Boolean = False
            '金額、数量にゼロを含む行を設定
            Dim setHimakuZero As Boolean = False
            Dim keihiKbnCode As String

            ' JudgeExpensesCode maps keihi_kbn to a code. An empty result drops the row without
            ' output.
            keihiKbnCode = CommonDocumentPrint.JudgeExpensesCode(sekouchiwakeEditEntity.KeihiKbn)
            If keihiKbnCode.ToString.Equals(String.Empty) Then
                Return
            ElseIf CInt(keihiKbnCode) > 8 AndAlso keihiKbnCode <> 12 Then
                ' Codes above 8 other than 12, such as 9, 10 or 13, go straight to the work table
                ' with the supply flag True and skip the master-type dispatch. Code 12 and codes
                ' up to 8 continue below.
                keihiSupply = True
                '作業用ワークテーブルへ出力
                OutputReportDataToWork(sekouchiwakeEditEntity, keihiSupply, setHimakuZero)
                Return
            End If

            Dim syubetsuNbr As String = Parse.ToString(detailRow("syubetsu_nbr"), False).Trim()
            ' The master-type letter derived from the common code decides which branch of the
            ' Select handles the row.
            Dim masterType As String = Evdadex.Common.Utilities.GetMasterTypeOfCommonCode(syubetsuNbr, True)
            Dim uType As UserCommonCodeDataTypes = Nothing
            ' A user code "U" is refined by its unit price type: Expenses become "T", and
            ' Materials or Order become "Z". Any other type stays "U", which is handled the same
            ' way as "T".
            If masterType.Equals("U") Then
                uType = Evdadex.Common.Utilities.GetUserUnitPriceType(Parse.ToString(detailRow("work_kbn"), False), Parse.ToString(detailRow("kouji_nbr"), False), syubetsuNbr)
                Select Case uType
                    Case UserCommonCodeDataTypes.Expenses
                        masterType = "T"
                    Case UserCommonCodeDataTypes.Materials, UserCommonCodeDataTypes.Order
                        masterType = "Z"
                End Select
            End If

            '適用科目分類(1:資材 2:労務 3:機械 4:送材 5:汎材 6:仮設 7:経費 8:品・諸)　=12:金額科目
            If keihiKbnCode = 12 Then
                '適用科目分類(1:資材 2:労務 3:機械 4:送材 5:汎材 6:仮設 7:経費 8:品・諸)が12:金額科目の場合、月末現在金額を出力する
                setHimakuZero = True
            End If

            ' "M", "R", "D", "H" and non-sundry "Z" go to the work table; "T", "N", "S" and "U" go
            ' to SearchTsumiage; "C" goes to SearchShareSet; "P" goes to SearchPackage. Other
            ' letters produce no output. For example, code 12 with "M" writes with supply False
            ' and setHimakuZero True.
            Select Case masterType
                Case "M"
                    '作業用ワークテーブルへ出力
                    OutputReportDataToWork(sekouchiwakeEditEntity, keihiSupply, setHimakuZero)
                Case "T", "N", "S", "U"
                    '経費の場合

                    'パッケージの場合
                    Dim newPack As New KjSekouchiwakeEditEntity
                    ' The search entity takes the key fields from the edited row, and HiyoShubetsu
                    ' takes the current pass value, 1 or 2.
                    newPack.WorkKbn = sekouchiwakeEditEntity.WorkKubun
                    newPack.TypeNbr = sekouchiwakeEditEntity.TypeNbr
                    newPack.KoujiNbr = sekouchiwakeEditEntity.KoujiNbr
                    newPack.CommonCode = sekouchiwakeEditEntity.SyubetsuNbr
                    newPack.TaiwaKumiawase = sekouchiwakeEditEntity.TaiwaKumiawase
                    newPack.HiyoShubetsu = _initData.ChangeTableOfCommon

                    ' Using disposes the "local" operator even when the search throws. The inner
                    ' catch logs before rethrowing, and the outer catch logs the same exception
                    ' again.
                    Using dataOperator = New SekoUchiwakeDataOperator("local")
                        Try
                            'コード毎のデータを検索
                            SearchTsumiage(newPack, _suryo, dataOperator, CType(detailRow("nbr"), Integer))
                        Catch sqlEx As Exception
                            Logger.WriteError(sqlEx)
                            Throw
                        End Try
                    End Using
                Case "C"
                    '注文書の場合
                    Dim newShare As New KjSekouchiwakeEditEntity
                    newShare.WorkKbn = sekouchiwakeEditEntity.WorkKubun
                    newShare.TypeNbr = sekouchiwakeEditEntity.TypeNbr
                    newShare.KoujiNbr = sekouchiwakeEditEntity.KoujiNbr
                    newShare.CommonCode = sekouchiwakeEditEntity.SyubetsuNbr
                    newShare.TaiwaKumiawase = sekouchiwakeEditEntity.TaiwaKumiawase
                    newShare.HiyoShubetsu = _initData.ChangeTableOfCommon

                    ' Same pattern as the T/N/S/U branch, but the row goes to SearchShareSet with
                    ' the row's nbr.
                    Using dataOperator = New SekoUchiwakeDataOperator("local")
                        Try
                            'コード毎のデータの検索
                            SearchShareSet(newShare, _suryo, dataOperator, CType(detailRow("nbr"), Integer))
                        Catch sqlEx As Exception
                            Logger.WriteError(sqlEx)
                            Throw
                        End Try
                    End Using
                Case "Z"
                    ' 雑費部分はデータを集約して印刷する
                    ' (3枚組の帳票では集約しない)
                    If CommonFunctions.MatchingValues(syubetsuNbr, SundryExpensesCodeALL) Then
                        ' Codes matched in SundryExpensesCodeALL are left out of the work table
                        ' here.
                        Return
                    End If
                    '作業用ワークテーブルへ出力
                    OutputReportDataToWork(sekouchiwakeEditEntity, keihiSupply, setHimakuZero)
                Case "R"
                    '作業用ワークテーブルへ出力
                    OutputReportDataToWork(sekouchiwakeEditEntity, keihiSupply, setHimakuZero)
                Case "D", "H"
                    '作業用ワークテーブルへ出力
                    OutputReportDataToWork(sekouchiwakeEditEntity, keihiSupply, setHimakuZero)
                Case "P"
                    ' "P" rows pass the entity and quantity directly, and no data operator is
                    ' opened here.
                    SearchPackage(sekouchiwakeEditEntity, _suryo)
            End Select
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try

    End Sub

    ''' <summary>内訳書編集エンティティに設定</summary>
    ''' <param name="rowData">明細データが入ったデータ行</param>
    ''' <param name="volume">数量</param>
    ''' <returns>内訳書編集エンティティ</returns>
    Private Function SetDirectDetailData(ByVal rowData As DataRow, ByVal volume As Decimal) As DirectConstructionDataEditEntity

        Dim retVal As New DirectConstructionDataEditEntity

        Try

            ' Suryo1 takes the computed volume instead of the raw suryo1. Nbr, KousyuNbr and Roumu
            ' are parsed, so empty text throws, while string fields read from DBNull become empty.
            ' Codes, remarks and TaiwaKumiawase are trimmed; names and amounts are not.
            retVal = New DirectConstructionDataEditEntity With
                {
                        .ContractId = rowData("contract_id").ToString(),
                        .WorkKubun = rowData("work_kbn").ToString(),
                        .TypeNbr = rowData("type_nbr").ToString(),
                        .KoujiNbr = Trim(rowData("kouji_nbr").ToString()),
                        .Nbr = Integer.Parse(rowData("nbr").ToString()),
                        .KousyuNbr = CType(rowData("kousyu_nbr").ToString(), Integer),
                        .SyubetsuNbr = Trim(rowData("syubetsu_nbr").ToString()),
                        .Meisyo = rowData("meisyo").ToString(),
                        .Kikaku = rowData("kikaku").ToString(),
                        .Tekiyo1 = rowData("tekiyo1").ToString(),
                        .Tekiyo2 = rowData("tekiyo2").ToString(),
                        .Suryo1 = volume,
                        .Suryo2 = rowData("suryo2").ToString(),
                        .TaniCode = rowData("tani_code").ToString(),
                        .TaniName = rowData("tani_name").ToString(),
                        .KeijyoRitsu = rowData("keijyo_ritsu").ToString(),
                        .Roumu = CType(Trim(rowData("roumu").ToString()), Decimal),
                        .KeihiKbn = rowData("keihi_kbn").ToString(),
                        .KadouKbn1 = rowData("kadou_kbn1").ToString(),
                        .KadouKbn2 = rowData("kadou_kbn2").ToString(),
                        .KadouKbn3 = rowData("kadou_kbn3").ToString(),
                        .KadouKbn4 = rowData("kadou_kbn4").ToString(),
                        .TikuCode = rowData("tiku_code").ToString(),
                        .TanTekYmd = rowData("tan_tek_ymd").ToString(),
                        .Tanka = rowData("tanka").ToString(),
                        .Kingaku = rowData("kingaku").ToString(),
                        .Tanka2 = rowData("tanka2").ToString(),
                        .Kingaku2 = rowData("kingaku2").ToString(),
                        .Bikou1 = Trim(rowData("bikou1").ToString()),
                        .Bikou2 = Trim(rowData("bikou2").ToString()),
                        .Bikou3 = Trim(rowData("bikou3").ToString()),
                        .Bikou4 = Trim(rowData("bikou4").ToString()),
                        .TaiwaSentakuJyoken = rowData("taiwa_sentaku_jyoken").ToString(),
                        .TaiwaKumiawase = Trim(rowData("taiwa_kumiawase").ToString()),
                        .TeikyomotoCode = Trim(rowData("teikyomoto_code").ToString())
                }

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try

        Return retVal

    End Function

#End Region

End Class
End Namespace
