' Expands construction breakdown records into detail entries for a material list report, then
' builds and opens the Excel workbook. SearchTsumiage reads a breakdown header and its detail
' rows, scales each detail quantity by the ratio of the requested quantity to the header quantity,
' and sorts every row by the master type taken from its common code. Leaf types become report
' entries, and group, package and shared-set types hand off to SearchTsumiage, SearchPackage or
' SearchShareSet. Each level writes its collected entries through OutputReportDataToWork after its
' loop, so entries from nested expansions are written before their parent's. SetReportPath,
' PrintReport and MakeExcelReport take paths from the code master and pass the shared reportData
' DataSet to the Excel writer, while _initData and _entHeader supply keys and header text
' throughout.
Imports Tortalix.Standard
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Utilities
Imports Tortalix.Standard.Logging
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Const
Imports Evdadex.Common
Imports Evdadex.Common.DataOperators
Imports Evdadex.Common.Entities
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.Common.Utilities
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.Operation.UnitPriceAcquisition

Namespace Utility
    Partial Public Class PrintGeneralReport
        Implements IDisposable

#Region "フィールド"

#End Region

#Region "月報"


        ''' <summary>
        ''' 積上
        ''' </summary>
        ''' <param name="sekoUchiwake">施工工事内訳モデル</param>
        ''' <param name="suryo"></param>
        ''' <param name="dop"></param>
        ''' <param name="detailNbr"></param>
        ''' <remarks></remarks>
        Private Sub SearchTsumiage(ByVal sekoUchiwake As KjSekouchiwakeEditEntity, ByVal suryo As Decimal, ByVal dop As SekoUchiwakeDataOperator, ByVal detailNbr As Integer)

            ' The header lookup keys on the entity passed in, and only its first row is used for
            ' the base quantity, the uchiwake_id and the packSekoData given to each entry; a
            ' Nothing or empty result makes the method do nothing.
            Dim sekouchiwakedt As DataTable = Nothing
            Try
                sekouchiwakedt = dop.GetKjSekoUchiwakeEditData(sekoUchiwake)
                If Not sekouchiwakedt Is Nothing Then
                    If sekouchiwakedt.Rows.Count > 0 Then
                        ' vol is the header's own quantity, and the ratio below compares the
                        ' requested suryo against it.
                        Dim vol As Decimal = Parse.ToDecimal(sekouchiwakedt.Rows(0)("suryo"), False)
                        Dim ritsu As Decimal = 0

                        ' ritsu scales every detail row to the requested quantity: a header suryo
                        ' of 10 with a requested 25 gives ritsu 2.5, so a detail quantity of 4
                        ' becomes 10. A header quantity of 0 skips the division and leaves ritsu
                        ' at 0, so every scaled quantity at this level is 0.
                        If vol <> 0 Then

                            ritsu = suryo / vol

                        End If
                        Dim dt As DataTable = Nothing
                        ' The detail key copies work kubun, type, kouji number and common code
                        ' from the header key and adds the uchiwake_id read from the header row;
                        ' TaiwaKumiawase and HiyoShubetsu are not set on it.
                        Dim ent As New KjSekouchiwakeDEditEntity
                        ent.WorkKbn = sekoUchiwake.WorkKbn
                        ent.TypeNbr = sekoUchiwake.TypeNbr
                        ent.KoujiNbr = sekoUchiwake.KoujiNbr
                        ent.CommonCode = sekoUchiwake.CommonCode
                        ent.UchiwakeId = Parse.ToInteger(sekouchiwakedt.Rows(0).Item("uchiwake_id"), False)
                        dt = dop.GetkjSekoUchiwakeDEditData(ent)
                        If Not dt Is Nothing Then
                            If dt.Rows.Count > 0 Then
                                Dim rowsdt As DataRow() = dt.Select()
                                Dim ichiList As New List(Of DirectConstructionDataEditEntity)
                                For Each row As DataRow In dt.Rows

                                    ' Each detail quantity is rounded by the work kubun and
                                    ' ordering organ rules before it is multiplied by ritsu, so
                                    ' the rounding applies to the stored quantity and not to the
                                    ' scaled one.
                                    Dim roundedSuryo = CommonDocumentPrint.RoundingUchiwakeSuryo(_initData.WorkKubun, _entHeader.OrderOrgan, row("suryo"))
                                    Dim vol2 As Decimal = ritsu * roundedSuryo
                                    ' Rows with an empty meisai_common_code produce no entry and
                                    ' no nested expansion.
                                    If row("meisai_common_code").ToString <> "" Then

                                        Dim commonCode As String = Parse.ToString(row("meisai_common_code"), False).Trim

                                        ' The master type chosen here selects the branch below;
                                        ' user codes ("U") need a second lookup of their unit
                                        ' price type so they can follow either the leaf path or
                                        ' the group path.
                                        Dim masterKbn As String = Common.Utilities.GetMasterTypeOfCommonCode(commonCode, True)

                                        Dim taniTankaDataType = UserCommonCodeDataTypes.None

                                        If masterKbn.Equals("U") Then
                                            taniTankaDataType = Common.Utilities.GetUserUnitPriceType(dop, sekoUchiwake.WorkKbn, sekoUchiwake.KoujiNbr, commonCode)
                                        End If

                                        ' In VB, AndAlso binds tighter than OrElse, so this is
                                        ' true for M, R, D or H codes, or for U codes whose unit
                                        ' price type is CommonCodeOfM or CommonCodeInModule.
                                        Dim dataList = MatchingValues(masterKbn, {MasterTypeOfCommonCode.M, MasterTypeOfCommonCode.R, MasterTypeOfCommonCode.D, MasterTypeOfCommonCode.H}) OrElse masterKbn = MasterTypeOfCommonCode.U AndAlso MatchingValues(taniTankaDataType, {UserCommonCodeDataTypes.CommonCodeOfM, UserCommonCodeDataTypes.CommonCodeInModule})
                                        If dataList Then
                                            ichiList.Add(SetSekoUchiwakeDetailData(volume1:=vol2, packSekoData:=sekouchiwakedt(0), packsekoDetailData:=row, syubetsuKbn:="T", detailNbr:=detailNbr))
                                        ElseIf masterKbn.Equals(MasterTypeOfCommonCode.Z) Then

                                            ' Z codes become entries unless they appear in
                                            ' SundryExpensesCodeALL, so those codes never reach
                                            ' the report from this level.
                                            If Not MatchingValues(commonCode, SundryExpensesCodeALL) Then
                                                ichiList.Add(SetSekoUchiwakeDetailData(volume1:=vol2, packSekoData:=sekouchiwakedt(0), packsekoDetailData:=row, syubetsuKbn:="T", detailNbr:=detailNbr))
                                            End If
                                        ElseIf MatchingValues(masterKbn, {MasterTypeOfCommonCode.T, MasterTypeOfCommonCode.N, MasterTypeOfCommonCode.S}) OrElse masterKbn = MasterTypeOfCommonCode.U AndAlso taniTankaDataType = UserCommonCodeDataTypes.CommonCodeOfTNS Then
                                            '積上
                                            Dim sentakuSekouchiwakeEdit As New KjSekouchiwakeEditEntity

                                            ' The child key comes from the detail row itself.
                                            ' Passing vol2 as the requested quantity makes the
                                            ' ratios multiply down the levels: with ritsu 2 and a
                                            ' detail quantity of 3, vol2 is 6, and a child header
                                            ' quantity of 3 then gives the child a ritsu of 2.
                                            sentakuSekouchiwakeEdit.WorkKbn = row("work_kbn").ToString
                                            sentakuSekouchiwakeEdit.TypeNbr = row("type_nbr").ToString
                                            sentakuSekouchiwakeEdit.KoujiNbr = row("kouji_nbr").ToString
                                            sentakuSekouchiwakeEdit.CommonCode = row("meisai_common_code").ToString
                                            sentakuSekouchiwakeEdit.TaiwaKumiawase = Parse.ToString(row("taiwa_kumiawase"), False)
                                            sentakuSekouchiwakeEdit.HiyoShubetsu = _initData.ChangeTableOfCommon
                                            ' The nested call writes its own entries at once,
                                            ' ahead of this level's ichiList, and it shares this
                                            ' dop and this detailNbr. The recursion goes deeper
                                            ' only while group-type codes keep appearing.
                                            SearchTsumiage(sentakuSekouchiwakeEdit, vol2, dop, detailNbr)

                                        ElseIf masterKbn = MasterTypeOfCommonCode.P Then
                                            ' A package row is turned into an entry with the
                                            ' scaled quantity only so SearchPackage can read its
                                            ' keys, KeijyoRitsu and Nbr; the package entry itself
                                            ' is never added to ichiList.
                                            Dim ichi As DirectConstructionDataEditEntity = New DirectConstructionDataEditEntity()
                                            ichi = SetSekoUchiwakeDetailData(volume1:=vol2, packSekoData:=sekouchiwakedt(0), packsekoDetailData:=row, syubetsuKbn:="T", detailNbr:=detailNbr)
                                            SearchPackage(ichi, vol2)

                                        ElseIf masterKbn = MasterTypeOfCommonCode.C Then
                                            ' Shared-set codes are built with the same key fields
                                            ' as the group branch and are passed to SearchShareSet
                                            ' with the scaled quantity.
                                            Dim sshareEditEnt As New KjSekouchiwakeEditEntity
                                            sshareEditEnt.WorkKbn = row("work_kbn").ToString
                                            sshareEditEnt.TypeNbr = row("type_nbr").ToString
                                            sshareEditEnt.KoujiNbr = row("kouji_nbr").ToString
                                            sshareEditEnt.CommonCode = row("meisai_common_code").ToString
                                            sshareEditEnt.TaiwaKumiawase = Parse.ToString(row("taiwa_kumiawase"), False)
                                            sshareEditEnt.HiyoShubetsu = _initData.ChangeTableOfCommon
                                            SearchShareSet(sshareEditEnt, vol2, dop, detailNbr)
                                        ElseIf Parse.ToString(row("meisai_common_code"), False).StartsWith("#") Then
                                            '工種内訳登録の改行行の場合
                                            '抽出した工種内訳資料のレコードをレポート出力用Tableにレコードセット
                                            ichiList.Add(SetSekoUchiwakeDetailData(volume1:=vol2, packSekoData:=sekouchiwakedt(0), packsekoDetailData:=row, syubetsuKbn:="T", detailNbr:=detailNbr))
                                        End If
                                    End If
                                Next
                                '工種内訳登録の項目をレポート出力用Tableにレコードセット
                                For i As Integer = 0 To ichiList.Count - 1
                                    ' This level's entries are written in detail-row order, after
                                    ' any nested expansions started inside the loop have already
                                    ' written theirs.
                                    Me.OutputReportDataToWork(ichiList(i), False, False)
                                Next

                            End If

                        End If
                    End If

                End If

            Catch ex As Exception
                ' Each level of recursion logs the exception before the bare Throw passes it
                ' upward, so one failure can be logged once per level.
                Logger.WriteError(ex)
                Throw

            End Try
        End Sub
        ''' <summary>
        ''' Copies the ReportD0003 fields of one DocumentPrintEntity into a new row with
        ''' outputTable's schema. The row is created but never added, so the caller must add it; a
        ''' missing column name raises ArgumentException, which is logged and rethrown.
        ''' </summary>
        Private Function SetReportTableItem(ByVal ent As DocumentPrintEntity, ByRef outputTable As DataTable) As DataRow
            Dim row As DataRow = outputTable.NewRow()
            'データセットする
            Try
                ' Every row is stamped with the current ChangeTableOfCommon value, the same value
                ' SetTableName uses to choose the table prefix.
                row("DirectOrCommon") = _initData.ChangeTableOfCommon
                row("SortNo") = ent.ReportD0003SortNo          ' 金種内で順序を表すための工種内訳のNo
                row("DKbn") = ent.ReportD0003DKbn              ' データ区分
                row("Indent") = ent.ReportD0003Indent
                row("Nbr") = ent.ReportD0003Nbr
                row("KousyuNbr") = ent.ReportD0003KousyuNbr
                row("Himoku1") = ent.ReportD0003ItemName1
                row("Himoku2") = ent.ReportD0003ItemName2
                row("Himoku3") = ent.ReportD0003ItemName3
                row("Volume1") = ent.ReportD0003Volume
                row("Tani") = ent.ReportD0003Unit
                row("Tanka1") = ent.ReportD0003Tanka
                row("Kingaku1") = ent.ReportD0003Kingaku
                '数量２、単価２、金額２は空白をセットする
                row("Volume2") = ""                            ' 追加変更数量
                row("Tanka2") = ""                               ' 追加／変更単価
                row("Kingaku2") = ""                           ' 追加／変更金額
                row("Tekiyo1") = ent.ReportD0003Tekiyo1      ' 適用名
                row("Tekiyo2") = ent.ReportD0003Tekiyo2      ' 適用名

                ' A Tekiyo3 that starts with "#" is written as empty. A Nothing Tekiyo3 makes
                ' StartsWith throw, and that exception goes to the catch below.
                If ent.ReportD0003Tekiyo3.StartsWith("#") Then
                    row("Tekiyo3") = String.Empty
                Else
                    row("Tekiyo3") = ent.ReportD0003Tekiyo3      ' 適用名
                End If
                row("CommonCode") = ent.ReportD0003CommonCode
                row("SumVolume") = ent.ReportD0003SumVolume
                row("SumKingaku") = ent.ReportD0003SumKingaku
                row("Roumu") = ent.ReportD0003Roumu
                row("KadouKbn1") = ent.ReportD0003KadouKbn1
                row("KadouKbn2") = ent.ReportD0003KadouKbn2
                row("KadouKbn3") = ent.ReportD0003KadouKbn3
                row("KadouKbn4") = ent.ReportD0003KadouKbn4
                row("TeikyomotoCode") = ent.ReportD0003TeikyomotoCode
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
            Return row
        End Function

        ''' <summary>
        ''' Builds one report entry from a detail row plus its breakdown header row; only tiku_code,
        ''' roumu and tan_tek_ymd come from the header. volume1 is a Double, so the Decimal
        ''' quantities callers pass are converted on the call.
        ''' </summary>
        Private Function SetSekoUchiwakeDetailData(ByVal volume1 As Double, ByVal packSekoData As DataRow, ByRef packsekoDetailData As DataRow, ByVal syubetsuKbn As String _
            , ByVal detailNbr As Integer) As DirectConstructionDataEditEntity
            Dim ichi As New DirectConstructionDataEditEntity
            Try

                ichi.ContractId = packsekoDetailData("contract_id").ToString
                ichi.WorkKubun = packsekoDetailData("work_kbn").ToString
                ichi.TypeNbr = packsekoDetailData("type_nbr").ToString
                ichi.KoujiNbr = Trim(packsekoDetailData("kouji_nbr").ToString)
                ' Nbr takes the caller's detailNbr, so every entry produced under one top-level
                ' line, through any depth of nesting, carries the same number.
                ichi.Nbr = detailNbr
                '工種
                ichi.KousyuNbr = 6
                ichi.SyubetsuNbr = Trim(packsekoDetailData("meisai_common_code").ToString)
                ' For line-break rows whose code starts with "#", the row's common_code is
                ' appended after one space, so "#1" with common_code "A10" becomes "#1 A10".
                If ichi.SyubetsuNbr.Trim.StartsWith("#") Then
                    ichi.SyubetsuNbr += Space(1) + Trim(packsekoDetailData("common_code").ToString)
                End If
                '明細  細々又は名称5
                ichi.Meisyo = packsekoDetailData("meisyo").ToString
                '規格
                ichi.Kikaku = packsekoDetailData("kikaku").ToString
                '適用１
                ichi.Tekiyo1 = packsekoDetailData("tekiyo").ToString
                '適用２
                ichi.Tekiyo2 = ""
                ' In package mode ("P") the quantity is the row's own suryo, read after
                ' SearchPackage has run CalculationPackageQuantity over the same rows; every other
                ' mode uses the scaled volume1 from the caller.
                If syubetsuKbn = "P" Then
                    ichi.Suryo1 = Parse.ToDecimal(packsekoDetailData("suryo"), False) '数量１＝数量２にする。
                Else
                    ichi.Suryo1 = volume1 '数量１＝数量２にする。
                End If

                ichi.Suryo2 = 0 '数量2
                ichi.TaniCode = packsekoDetailData("tani_code").ToString '単位コード
                ichi.TaniName = packsekoDetailData("tani_name").ToString ' 単位　名称
                ' These conversions parse the text form of each column, and a DBNull converts to
                ' an empty string, so an empty value in any of these numeric columns throws
                ' InvalidCastException, which is logged and rethrown.
                ichi.KeijyoRitsu = CDec(packsekoDetailData("keijyo_ritsu").ToString)
                ichi.KeihiKbn = packsekoDetailData("keihi_kbn").ToString
                ichi.KadouKbn1 = CDec(Trim(packsekoDetailData("kadou_kbn1").ToString))
                ichi.KadouKbn2 = CInt(Trim(packsekoDetailData("kadou_kbn2").ToString))
                ichi.KadouKbn3 = CInt(Trim(packsekoDetailData("kadou_kbn3").ToString))
                ichi.KadouKbn4 = CInt(Trim(packsekoDetailData("kadou_kbn4").ToString))
                ichi.Tanka = CDbl(packsekoDetailData("tanka").ToString)

                ichi.Kingaku = CDec(packsekoDetailData("kingaku").ToString)
                ichi.Tanka2 = 0
                ichi.Kingaku2 = 0
                ichi.Bikou1 = packsekoDetailData("bikou1").ToString
                ichi.Bikou2 = packsekoDetailData("bikou2").ToString
                ichi.Bikou3 = packsekoDetailData("bikou3").ToString
                ichi.Bikou4 = packsekoDetailData("bikou4").ToString
                ichi.TeikyomotoCode = Trim(packsekoDetailData("teikyomoto_code").ToString)
                '工種内訳の地区コード（施工内訳表作成用）
                ichi.TikuCode = packSekoData("tiku_code").ToString
                ' roumu is read from the header row, so every entry from one breakdown gets the
                ' same value.
                ichi.Roumu = CDec(Trim(packSekoData("roumu").ToString))
                '適用年月日追加
                ichi.TanTekYmd = packSekoData("tan_tek_ymd").ToString
                ichi.TaiwaKumiawase = packsekoDetailData("taiwa_kumiawase").ToString

                ' A trace line is written to the console for every entry built.
                Console.WriteLine("SyubetsuNbr = " + ichi.SyubetsuNbr + syubetsuKbn + " Suryo = " + CStr(ichi.Suryo1) + " Tanka = " + CStr(ichi.Tanka))

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex

            End Try


            Return ichi
        End Function

        ''' <summary>
        ''' データセル
        ''' </summary>
        ''' <param name="dataKbn">区分</param>
        ''' <returns>明細表</returns>
        ''' <remarks></remarks>
        Private Function MakeHeaderDataMain(ByVal dataKbn As String) As DataTable
            ' The table name is the data kind followed by "_HEADER", so dataKbn "M" gives
            ' "M_HEADER", the same pattern SetTableName returns for category 1.
            Dim dtName As String = "{0}_HEADER"
            dtName = String.Format(dtName, dataKbn)
            Dim dt As New DataTable(dtName)
            Try
                dt.Columns.Add("Title", GetType(String))
                dt.Columns.Add("Tousyo", GetType(String))
                dt.Columns.Add("KojiNo", GetType(String))
                dt.Columns.Add("AreaName", GetType(String))
                dt.Columns.Add("KojiName", GetType(String))
                dt.Columns.Add("KojiPlace", GetType(String))
                dt.Columns.Add("FirstOrChange", GetType(String))
                ' The table always holds exactly one row of header values for the report.
                Dim row As DataRow = dt.NewRow()


                row("Title") = "資　材　明　細　書"

                ' A FirstOrChange of 1 gets the initial-estimate label; any other value gets the
                ' change label.
                If _entHeader.FirstOrChange = 1 Then
                    row("Tousyo") = "(当 初)"
                Else
                    row("Tousyo") = "(変 更)"
                End If
                row("KojiNo") = "'" + _entHeader.ConstructionNumber ' 工事番号
                row("KojiName") = _entHeader.KojiName                                                                      ' 工事名（１行目）
                row("KojiPlace") = _entHeader.KojiPlace               ' 工事名（２行目）
                row("AreaName") = _entHeader.AreaName
                row("FirstOrChange") = ""
                dt.Rows.Add(row)
            Catch ex As ArgumentException
                Logger.WriteError(ex)
                Throw ex
            End Try
            Return dt
        End Function


        ''' <summary>
        ''' パッケージ検索
        ''' </summary>
        ''' <param name="detailList"></param>
        ''' <param name="volume1"></param>
        ''' <remarks></remarks>
        Private Sub SearchPackage(ByVal detailList As DirectConstructionDataEditEntity, ByVal volume1 As Decimal)


            ' Expands a package entry into its component rows. The entry's SyubetsuNbr is used as
            ' the common code, and the method opens its own SekoUchiwakeDataOperator, which the
            ' Using block disposes after the whole expansion, nested calls included.
            Try

                Dim sekouchiwakedt As DataTable = Nothing
                Dim ent As New KjSekouchiwakeEditEntity
                ent.WorkKbn = detailList.WorkKubun
                ent.TypeNbr = detailList.TypeNbr
                ent.KoujiNbr = detailList.KoujiNbr
                ent.CommonCode = detailList.SyubetsuNbr
                ent.TaiwaKumiawase = detailList.TaiwaKumiawase
                ent.HiyoShubetsu = _initData.ChangeTableOfCommon
                Using dop As New SekoUchiwakeDataOperator("local")
                    Try
                        sekouchiwakedt = dop.GetKjSekoUchiwakeEditData(ent)
                        If Not sekouchiwakedt Is Nothing Then
                            If sekouchiwakedt.Rows.Count > 0 Then
                                Dim dt As DataTable = Nothing
                                Dim ent1 As New KjSekouchiwakeDEditEntity

                                ' The detail key takes work kubun and type from _initData rather
                                ' than from the entry, and takes kouji_nbr and common_code from
                                ' the header row found above.
                                ent1.WorkKbn = _initData.WorkKubun
                                ent1.TypeNbr = _initData.TypeNbr

                                ent1.KoujiNbr = sekouchiwakedt.Rows(0).Item("kouji_nbr").ToString
                                ent1.CommonCode = sekouchiwakedt.Rows(0).Item("common_code").ToString
                                ' uchiwake_id is converted from text with CInt, so an empty or
                                ' non-numeric value throws here.
                                ent1.UchiwakeId = CInt(sekouchiwakedt.Rows(0).Item("uchiwake_id").ToString)
                                dt = dop.GetkjSekoUchiwakeDEditData(ent1)
                                If Not dt Is Nothing Then
                                    If dt.Rows.Count > 0 Then
                                        Dim rowsdt As DataRow() = dt.Select()
                                        ' CalculationPackageQuantity gets the requested volume,
                                        ' the entry's KeijyoRitsu, the header row and the same
                                        ' rows array the loop below reads, and it runs before the
                                        ' loop.
                                        Call CalculationPackageQuantity(volume1, detailList.KeijyoRitsu, sekouchiwakedt.Rows(0), rowsdt)

                                        Dim ichiList As New List(Of DirectConstructionDataEditEntity)

                                        For Each row As DataRow In rowsdt
                                            Dim commonCode As String = Parse.ToString(row("meisai_common_code"), False).Trim

                                            Dim masterKbn As String = Common.Utilities.GetMasterTypeOfCommonCode(commonCode, True)

                                            Dim taniTankaDataType = UserCommonCodeDataTypes.None

                                            If masterKbn.Equals("U") Then
                                                taniTankaDataType = Common.Utilities.GetUserUnitPriceType(dop,
                                                                                                                detailList.WorkKubun,
                                                                                                                detailList.KoujiNbr,
                                                                                                                commonCode)

                                            End If

                                            ' The classification matches SearchTsumiage, but leaf
                                            ' rows here are built in "P" mode and take the row's
                                            ' suryo, not volume1.
                                            Dim dataList = MatchingValues(masterKbn, {MasterTypeOfCommonCode.M, MasterTypeOfCommonCode.R, MasterTypeOfCommonCode.D, MasterTypeOfCommonCode.H}) OrElse masterKbn = MasterTypeOfCommonCode.U AndAlso MatchingValues(taniTankaDataType, {UserCommonCodeDataTypes.CommonCodeOfM, UserCommonCodeDataTypes.CommonCodeInModule})

                                            If dataList Then

                                                '抽出した工種内訳資料のレコードをレポート出力用Tableにレコードセット
                                                ichiList.Add(SetSekoUchiwakeDetailData(volume1:=volume1, packSekoData:=sekouchiwakedt(0), packsekoDetailData:=row, syubetsuKbn:="P", detailNbr:=detailList.Nbr))

                                            ElseIf masterKbn.Equals(MasterTypeOfCommonCode.Z) Then

                                                If Not MatchingValues(commonCode, SundryExpensesCodeALL) Then
                                                    ichiList.Add(SetSekoUchiwakeDetailData(volume1:=volume1, packSekoData:=sekouchiwakedt(0), packsekoDetailData:=row, syubetsuKbn:="P", detailNbr:=detailList.Nbr))

                                                End If
                                            ElseIf MatchingValues(masterKbn, {MasterTypeOfCommonCode.T, MasterTypeOfCommonCode.N, MasterTypeOfCommonCode.S}) OrElse masterKbn = MasterTypeOfCommonCode.U AndAlso taniTankaDataType = UserCommonCodeDataTypes.CommonCodeOfTNS Then
                                                '施工内訳グループ展開の場合 工事単価マスタ検索・積上
                                                '積上
                                                Dim sentakuSekouchiwakeEdit As New KjSekouchiwakeEditEntity

                                                ' A group code inside a package expands through
                                                ' SearchTsumiage using the row's suryo as the
                                                ' requested quantity, with TokyoTankaFlag set to 0,
                                                ' which SearchTsumiage's own child keys do not set.
                                                sentakuSekouchiwakeEdit.WorkKbn = row("work_kbn").ToString
                                                sentakuSekouchiwakeEdit.TypeNbr = row("type_nbr").ToString
                                                sentakuSekouchiwakeEdit.KoujiNbr = row("kouji_nbr").ToString
                                                sentakuSekouchiwakeEdit.CommonCode = row("meisai_common_code").ToString
                                                sentakuSekouchiwakeEdit.TaiwaKumiawase = row("taiwa_kumiawase")

                                                sentakuSekouchiwakeEdit.TokyoTankaFlag = 0
                                                sentakuSekouchiwakeEdit.HiyoShubetsu = _initData.ChangeTableOfCommon
                                                ' The nested call reuses this method's dop and keeps
                                                ' the package entry's Nbr, so its entries are
                                                ' numbered like the package's.
                                                SearchTsumiage(sentakuSekouchiwakeEdit _
                                                               , CDec(row("suryo").ToString) _
                                                               , dop _
                                                               , detailNbr:=detailList.Nbr)

                                            ElseIf masterKbn.Equals(MasterTypeOfCommonCode.C) Then
                                                '共通セットの場合  工事単価マスタ検索・工種内訳展開
                                                Dim sshareEditEnt As New KjSekouchiwakeEditEntity
                                                ' Shared-set rows get the same key fields and zero
                                                ' TokyoTankaFlag as the group branch, and they also
                                                ' pass the row's suryo rather than volume1.
                                                sshareEditEnt.WorkKbn = row("work_kbn").ToString
                                                sshareEditEnt.TypeNbr = row("type_nbr").ToString
                                                sshareEditEnt.KoujiNbr = row("kouji_nbr").ToString
                                                sshareEditEnt.CommonCode = row("meisai_common_code").ToString
                                                sshareEditEnt.TaiwaKumiawase = row("taiwa_kumiawase")

                                                sshareEditEnt.TokyoTankaFlag = 0
                                                sshareEditEnt.HiyoShubetsu = _initData.ChangeTableOfCommon

                                                SearchShareSet(sshareEditEnt, CDec(row("suryo").ToString) _
                                                               , dop _
                                                               , detailList.Nbr)

                                            ElseIf Parse.ToString(row("meisai_common_code"), False).StartsWith("#") Then
                                                '工種内訳登録の改行行の場合
                                                '抽出した工種内訳資料のレコードをレポート出力用Tableにレコードセット
                                                ichiList.Add(SetSekoUchiwakeDetailData(volume1, sekouchiwakedt(0), row, "P", detailNbr:=detailList.Nbr))
                                            End If

                                        Next

                                        '工種内訳登録の項目をレポート出力用Tableにレコードセット
                                        For i As Integer = 0 To ichiList.Count - 1
                                            ' Entries are written only after the loop ends, so
                                            ' entries from nested group and shared-set expansions
                                            ' come first.
                                            Me.OutputReportDataToWork(ichiList(i), False, False)
                                        Next
                                    End If
                                End If
                            End If
                        End If

                    Catch ex As Exception
                        ' This inner catch logs and rethrows, and the outer catch logs the same
                        ' exception again.
                        Logger.WriteError(ex)
                        Throw

                    End Try
                End Using
            Catch ex As Exception
                ' The outer catch also covers failures while building the key or opening the data
                ' operator.
                Logger.WriteError(ex)
                Throw

            End Try

        End Sub

        ''' <summary>
        ''' 吹き出し型の場合
        ''' </summary>
        ''' <param name="Category">区分</param>
        ''' <returns>テーブルの取得</returns>
        ''' <remarks></remarks>
        Private Function SetTableName(ByVal Category As Integer) As String
            ' Builds a table name from a category pattern and a data-kind prefix, then removes any
            ' table with that name from reportData so the caller can add a fresh one. A category
            ' outside 1 to 5 leaves the pattern empty, so the result is an empty string.
            Dim tableName As String = String.Empty
            Try

                ' テーブル名さえも決まりきっている。
                Dim relType As String = String.Empty
                Dim datakbn As String = String.Empty
                Select Case Category
                    Case 1
                        '資料明細_ヘッダー
                        relType = "{0}_HEADER"
                    Case 2
                        '資料明細_内訳
                        relType = "{0}_DETAILS"
                    Case 3
                        '理由
                        relType = "{0}_HEADERRIGHT"
                    Case 4
                        '明細　端数計
                        relType = "{0}_FOOTERRIGHT"
                    Case 5
                        '明細　計
                        relType = "{0}_FOOTERLEFT"
                End Select

                '区分制御

                Select Case _initData.ChangeTableOfCommon
                    ' The prefix comes from ChangeTableOfCommon: 0 gives "M", 1 gives "KU", 2
                    ' gives "KK", and any other value falls back to _dataKbn. For example,
                    ' category 2 with ChangeTableOfCommon 1 gives "KU_DETAILS".
                    Case 0
                        '共通
                        datakbn = "M"
                    Case 1
                        '間接
                        datakbn = "KU"
                    Case 2
                        '直接
                        datakbn = "KK"
                    Case Else
                        datakbn = _dataKbn
                End Select

                tableName = String.Format(relType, datakbn)

                ' The bound is fixed before the loop, so the loop exits right after the removal
                ' instead of going on over a collection that is now shorter.
                Dim t As Integer = reportData.Tables.Count - 1

                For i As Integer = 0 To t
                    If reportData.Tables.Item(i).TableName = tableName Then
                        reportData.Tables.Remove(tableName)
                        Exit For
                    End If
                Next

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

            Return tableName
        End Function

        ''' <summary>
        ''' Sets the progress bar maximum to 2 and advances it by 1 before building the workbook,
        ''' after building it and after opening it.
        ''' </summary>
        Private Sub PrintReport(ByVal inputfile As String, ByVal outputfile As String)

            Try

                CType(CommonDocumentPrint.ExceloutProgressBar, ProgressBar).Maximum = 2
                CommonDocumentPrint.UpdateProgressbarValue(CommonDocumentPrint.ExceloutProgressBar, 1)

                ' reportData and MultiOutput are members of the class, so everything the
                ' month-report searches wrote into reportData goes into this one workbook.
                MakeExcelReport(reportData, inputfile, outputfile, MultiOutput)
                CommonDocumentPrint.UpdateProgressbarValue(CommonDocumentPrint.ExceloutProgressBar, 1)

                '　作成した帳票を読み込み専用で開く。
                OutputReport.FileOpen(outputfile)
                CommonDocumentPrint.UpdateProgressbarValue(CommonDocumentPrint.ExceloutProgressBar, 1)
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try


        End Sub

        ''' <summary>
        ''' Fills inputfile and outputfile only when the code master lookup returns rows; otherwise
        ''' both ByRef arguments keep their values on entry.
        ''' </summary>
        Private Sub SetReportPath(ByRef inputfile As String, ByRef outputfile As String)


            Try
                Dim inTempName As String = String.Empty                         ' テンプレート名
                ' 出力ファイル名 = 工事番号_年月日
                Dim rName As String = _entHeader.ConstructionNumber _
                                    & "_" & Replace(Today, "/", "")

                ' Only whether rows exist matters here; no value is read from the returned table.
                Dim path As DataTable = GetReportPath()

                If Not path Is Nothing AndAlso path.Rows.Count > 0 Then
                    ' When rows exist, the fixed template name and the report suffix are always
                    ' used, and the output directory is built from the construction number.
                    rName = rName & "総合帳票"
                    inTempName = "A0001_ReportTemplate.xlsx"
                    inputfile = MakeReportTemplatePath(inTempName)
                    outputfile = MakeOutputReportDirectory(_entHeader.ConstructionNumber, rName)
                End If

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

        End Sub

#Region "========== エクセル作成 =========="
        ''' <summary>
        ''' エクセル帳票作成メソッドをコールする
        ''' </summary>
        ''' <param name="reportData">DataSet</param>
        ''' <param name="templateFileName">テンプレートファイル名</param>
        ''' <param name="outputFileName">出力ファイル名</param>
        ''' <remarks></remarks>
        Private Sub MakeExcelReport(ByVal reportData As DataSet, ByVal templateFileName As String, ByVal outputFileName As String, ByVal MultiOutput As Boolean)

            ' The config sheet is read from the template before the write and outside the Try, so
            ' errors from ReadConfig are not logged here.
            Dim ReportOutput As New OutputReport
            ReportOutput.ReadConfig(templateFileName, ConfigSheetName)

            Try

                ' dList and the MultiOutput flag go to the writer together with the DataSet, and
                ' the writer reads the template again by name.
                ReportOutput.MultiExecuteWrite(reportData, outputFileName, templateFileName, dList, MultiOutput)

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

        End Sub
#End Region

#Region "コードマスタ取得"

        ''' <summary>
        ''' コードマスタから帳票パスを検索
        ''' </summary>
        ''' <returns>帳票パス</returns>
        ''' <remarks></remarks>
        Private Function GetReportPath() As DataTable

            ' Looks up one fixed code id and key in the code master through its own data operator,
            ' which is disposed after the lookup; the result may be Nothing or empty.
            Dim dt As DataTable = Nothing

            Dim codeEnt As New CodeDataEntity

            Try

                Using dop As New CodeDataMasterDataOperator("local")

                    codeEnt.CodeId = "ZZA03002"
                    codeEnt.CodeKey = "02"
                    dt = GetCodeMasterDataList(dop, codeEnt)

                End Using
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try


            Return dt
        End Function

        ''' <summary>
        ''' コードマスタ情報取得メソッドをコールする
        ''' </summary>
        ''' <param name="dop">DataOperatorクラス</param>
        ''' <param name="ent">CodeDataEntityEntity</param>
        ''' <returns>DataTable</returns>
        ''' <remarks></remarks>
        Private Function GetCodeMasterDataList(ByRef dop As CodeDataMasterDataOperator, ByVal ent As CodeDataEntity) As DataTable

            ' Passes the lookup to the data operator and logs any exception before rethrowing it.
            Dim dt As DataTable = Nothing

            Try
                dt = dop.GetCodeDataMasterData(ent)
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

            Return dt

        End Function

#End Region

#End Region

    End Class
End Namespace
