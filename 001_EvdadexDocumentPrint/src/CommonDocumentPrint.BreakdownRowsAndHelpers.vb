' Sorts breakdown amounts into cost columns of a table keyed by expense item and column code, and
' keeps an "E" total row alongside. It also copies construction breakdown header and detail rows
' into entity objects field by field. Small functions compute amounts, volumes, zero-padded
' numbers, Shift-JIS width-aligned text and rounded land amounts. Management rates start as
' hard-coded defaults that common code master rows override, and a helper advances the caller's
' progress bar. The cost routine relies on the Dic3 two-key indexer returning its default for
' missing cells, so += works on a cell's first use.
Imports System.Data.SqlClient
Imports Tortalix.Standard
Imports Tortalix.Standard.CommonFunctions
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Tortalix.Standard.Data.DataOperatorCollection
Imports Evdadex.Operation
Imports Evdadex.Operation.OriginalFunctions
Imports Evdadex.Common
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Common.Entities
Imports Evdadex.Common.DataOperators
Imports Tortalix.Standard.BaseClass.DataOperation
Imports Evdadex.DocumentPrint.DataOperators


Partial Public Class CommonDocumentPrint


#Region "1.4 工事原価内訳書（製造部門）"
    ''' <summary>
    ''' ''共通から移植
    ''' ''' --------------- --------------- --------------- --------------- ---------------
    ''' 損益計算書（工事原価）のデータを作成 共通
    ''' </summary>
    ''' <param name="commonTemporaryConstructionCosts">共通.プロシージャ変数.工事原価</param>
    ''' <param name="keihiKbn">内訳データ経費区分</param>
    ''' <param name="kingaku">内訳データ金額</param>
    ''' <remarks></remarks>
    Public Shared Sub CalcReportBussinessLossKasetsuExpensesCosts(ByRef commonTemporaryConstructionCosts As Dic3(Of String, String, Decimal), ByVal keihiKbn As String, ByVal kingaku As Decimal, ByVal himoku As String, ByVal breakdownDetailDataFlag As Integer, ByVal hasuAdjustment As Boolean)

        ''共通_原価内訳書.内部変数.工事原価変数作成判定用
        Dim commonjudgeCostsHenkosakuseiFlag As Boolean = False

        ' The table is keyed first by himoku, or by "E" for the total over items, and then by a
        ' two-digit column: "00" for the overall amount, "01" to "09", and "12". Each matching
        ' branch adds kingaku to both the himoku row and the "E" row, so "E" equals the column sum
        ' over every himoku except "8".
        Try
            '直接人件費=内訳データの直接人件費の計＋歩掛り外の直接人件費と一致します。 
            If Not hasuAdjustment AndAlso breakdownDetailDataFlag = 0 Then
                ' The overall column "00" is fed only for detail rows with flag 0 that are not
                ' rounding adjustments. It runs before the himoku "8" exit, so that item still
                ' gets its total.
                commonTemporaryConstructionCosts(himoku, "00") += kingaku
            End If

            '共用仮設費を加算項目に入れた場合
            If himoku = "8" Then
                ' Himoku "8" stops here: it gets only the "00" amount and never reaches the "E"
                ' row or the category columns.
                Exit Sub
            End If

            ' Select Case True runs the first branch whose expression is True. A rounding
            ' adjustment skips both the "E"/"00" total and the material column, but the category
            ' checks below still run for it.
            Select Case True

                Case hasuAdjustment
                    commonjudgeCostsHenkosakuseiFlag = True

                Case Else
                    If breakdownDetailDataFlag = 0 Then
                        ' "E"/"00" mirrors the himoku "00" addition under the same condition.
                        ' Example: himoku "1", keihiKbn "20000000", kingaku 500, flag 0 and no
                        ' adjustment make (1,00), (E,00), (1,02) and (E,02) each grow by 500.
                        commonTemporaryConstructionCosts("E", "00") += kingaku
                    End If

                    '科目集計空白(E)の工事原価明細は必ず作成。
                    If keihiKbn = BaseDivision OrElse keihiKbn = "70000000" Then

                        '1.工事原価 - 1.材料費
                        commonTemporaryConstructionCosts(himoku, "01") += kingaku
                        ' Material column "01" is filled only when keihiKbn equals BaseDivision or
                        ' "70000000", and only outside rounding adjustments.
                        commonTemporaryConstructionCosts("E", "01") += kingaku
                        commonjudgeCostsHenkosakuseiFlag = True

                    End If
            End Select

            '2-1.工事原価 - 2.労務費（直接労務費）
            If (keihiKbn = "20000000") Then
                commonTemporaryConstructionCosts(himoku, "02") += kingaku
                commonTemporaryConstructionCosts("E", "02") += kingaku
                commonjudgeCostsHenkosakuseiFlag = True
            End If

            '3-1.工事原価 - 3.外注費（直接仮設外部業者）
            If (keihiKbn = "41110000") OrElse (keihiKbn = "70110000") OrElse (keihiKbn = "41010000") OrElse (keihiKbn = "70010000") Then
                commonTemporaryConstructionCosts(himoku, "03") += kingaku
                commonTemporaryConstructionCosts("E", "03") += kingaku
                commonjudgeCostsHenkosakuseiFlag = True
            End If
            '3-1.工事原価 - 4.外注費（直接工事外部業者）
            If (keihiKbn = "42111000") OrElse (keihiKbn = "70111000") Then
                commonTemporaryConstructionCosts(himoku, "04") += kingaku
                commonTemporaryConstructionCosts("E", "04") += kingaku
                commonjudgeCostsHenkosakuseiFlag = True
            End If
            '3-1.工事原価 - 5.外注費（間接工事外部業者）
            If (keihiKbn = "43111100") OrElse (keihiKbn = "70111100") Then
                commonTemporaryConstructionCosts(himoku, "05") += kingaku
                commonTemporaryConstructionCosts("E", "05") += kingaku
                commonjudgeCostsHenkosakuseiFlag = True
            End If
            '3-1.工事原価 - 6.外注費（加工）
            If (keihiKbn.Substring(0, 1) = "3") Or (keihiKbn = "70000010") OrElse (keihiKbn = "70000010") Then
                commonTemporaryConstructionCosts(himoku, "06") += kingaku
                commonTemporaryConstructionCosts("E", "06") += kingaku
                commonjudgeCostsHenkosakuseiFlag = True
            End If

            '4-1.共用仮設費 - 7.共用仮設費（共用仮設費対象額）
            If (keihiKbn = "70001100") Then
                commonTemporaryConstructionCosts(himoku, "07") += kingaku
                commonTemporaryConstructionCosts("E", "07") += kingaku
                commonjudgeCostsHenkosakuseiFlag = True
            End If

            '5-1.現場経費 - 8.現場経費（現場経費対象額）
            If (keihiKbn = "50000101") OrElse (keihiKbn = "70000101") Then
                ' The checks are independent Ifs, so one code can fill several columns. For
                ' example, "70000101" is added both to "08" here and to "09" below, and every code
                ' starting with "6" goes to "09".
                commonTemporaryConstructionCosts(himoku, "08") += kingaku
                commonTemporaryConstructionCosts("E", "08") += kingaku
                commonjudgeCostsHenkosakuseiFlag = True
            End If

            '現場経費額
            If (keihiKbn.Substring(0, 1) = "6") OrElse (keihiKbn = "70000101") Then
                commonTemporaryConstructionCosts(himoku, "09") += kingaku
                commonTemporaryConstructionCosts("E", "09") += kingaku
                commonjudgeCostsHenkosakuseiFlag = True
            End If

            '工事原価-13.残業等に伴う状況による法定外福利金額
            If (keihiKbn = "44000000") Then
                ' Column "12" takes only "44000000"; this routine fills no column "10" or "11".
                commonTemporaryConstructionCosts(himoku, "12") += kingaku
                commonTemporaryConstructionCosts("E", "12") += kingaku
                commonjudgeCostsHenkosakuseiFlag = True
            End If

        Catch ex As Exception
            ' Throw without an operand rethrows the caught exception with its original stack
            ' trace.
            Logger.WriteError(ex)
            Throw
        End Try

    End Sub

#End Region

#Region "施工内訳データの設定"

    ''' <summary>
    ''' 施工内訳データをEntityに設定する
    ''' </summary>
    ''' <param name="sekoHrow">施工内訳データ行</param>
    ''' <returns>KjSekouchiwakeEditEntityオブジェクト</returns>
    Public Shared Function SaveSekoUchiwakeEdit(ByVal sekoHrow As DataRow) As KjSekouchiwakeEditEntity

        Dim Entity As New KjSekouchiwakeEditEntity

        ' Columns are read by name, so a missing column raises ArgumentException. Text columns go
        ' through ToString, which turns DBNull into an empty string. Numeric columns are converted
        ' from that string with CInt, CDec or CDbl, so a DBNull or non-numeric value raises
        ' InvalidCastException, which is logged and rethrown.
        Try
            Entity.WorkKbn = sekoHrow("work_kbn").ToString()
            Entity.TypeNbr = sekoHrow("type_nbr").ToString()
            Entity.KoujiNbr = sekoHrow("kouji_nbr").ToString()
            Entity.Hatyu = sekoHrow("hatyu").ToString()
            Entity.UchiwakeId = CInt(sekoHrow("uchiwake_id").ToString())
            Entity.CommonCode = sekoHrow("common_code").ToString()
            Entity.CommonCodeMasterKbn = sekoHrow("common_code_master_kbn").ToString()
            Entity.LocalCode = sekoHrow("local_code").ToString()
            Entity.UchiwakeNbr = sekoHrow("uchiwake_nbr").ToString()
            Entity.Meisyo = sekoHrow("meisyo").ToString()
            Entity.Kikaku = sekoHrow("kikaku").ToString()
            Entity.Tekiyo = sekoHrow("tekiyo").ToString()
            Entity.MeisaiGoukeiKingaku = CDbl(sekoHrow("meisai_goukei_kingaku").ToString())
            Entity.Suryo = CDec(sekoHrow("suryo").ToString())
            Entity.Tanka = CDbl(sekoHrow("tanka").ToString())
            Entity.TaniCode = sekoHrow("tani_code").ToString()
            Entity.TaniName = sekoHrow("tani_name").ToString()
            Entity.TikuCode = sekoHrow("tiku_code").ToString()
            Entity.TanTekYmd = sekoHrow("tan_tek_ymd").ToString()
            Entity.TanTekYmd2 = sekoHrow("tan_tek_ymd2").ToString()
            Entity.TankaRitsu = CDec(sekoHrow("tanka_ritsu").ToString())
            Entity.Roumu = CDec(sekoHrow("roumu").ToString())
            Entity.KikaiKouseihi = CDbl(sekoHrow("kikai_kouseihi").ToString())
            Entity.RoumuKouseihi = CDbl(sekoHrow("roumu_kouseihi").ToString())
            Entity.ZairyoKouseihi = CDbl(sekoHrow("zairyo_kouseihi").ToString())
            Entity.ShijyotankaKouseihi = CDbl(sekoHrow("shijyotanka_kouseihi").ToString())
            Entity.HyojyunTanka = CDec(sekoHrow("hyojyun_tanka").ToString())
            Entity.Biko = sekoHrow("biko").ToString()
            Entity.HiatariSekoryo = sekoHrow("hiatari_sekoryo").ToString()
            Entity.MarumeCode = sekoHrow("marume_code").ToString()
            Entity.TaiwaSentakuJyoken = sekoHrow("taiwa_sentaku_jyoken").ToString()
            Entity.TaiwaSentakuJyokenMeisyo = sekoHrow("taiwa_sentaku_jyoken_meisyo").ToString()
            Entity.TaiwaKumiawase = sekoHrow("taiwa_kumiawase").ToString()
            Entity.TankaSanshutsuMojiretsu = sekoHrow("tanka_sanshutsu_mojiretsu").ToString()
            Entity.BugakariNendo = CInt(sekoHrow("bugakari_nendo").ToString())
            Entity.TokyoTankaFlag = CInt(sekoHrow("tokyo_tanka_flag").ToString())
            Entity.HiyoShubetsu = CInt(sekoHrow("hiyo_shubetsu").ToString())

        Catch ex As Exception
            Logger.WriteError(ex)
            ' Throw ex rethrows the same exception object, but its stack trace restarts at this
            ' line.
            Throw ex
        End Try

        Return Entity

    End Function

    ''' <summary>
    ''' 施工内訳詳細データをEntityに設定する
    ''' </summary>
    ''' <param name="sekoDrow">施工内訳詳細データ行</param>
    ''' <returns>KjSekouchiwakeDEditEntityオブジェクト</returns>
    Public Shared Function SaveSekoUchiwakeDEdit(ByVal sekoDrow As DataRow) As KjSekouchiwakeDEditEntity

        Dim Entity As New KjSekouchiwakeDEditEntity

        ' Same mapping rules as the header row: DBNull text columns become empty strings, and
        ' DBNull numeric columns throw.
        Try
            Entity.WorkKbn = sekoDrow("work_kbn").ToString()
            Entity.TypeNbr = sekoDrow("type_nbr").ToString()
            Entity.KoujiNbr = sekoDrow("kouji_nbr").ToString()
            Entity.UchiwakeId = CInt(sekoDrow("uchiwake_id").ToString())
            Entity.UchiwakeShosaiId = CInt(sekoDrow("uchiwake_shosai_id").ToString())
            Entity.CommonCode = sekoDrow("common_code").ToString()
            Entity.CommonCodeMasterKbn = sekoDrow("common_code_master_kbn").ToString()
            Entity.KouseiKbn = sekoDrow("kousei_kbn").ToString()
            Entity.KouseiKbnId = CInt(sekoDrow("kousei_kbn_id").ToString())
            Entity.UchiwakeNbr = sekoDrow("uchiwake_nbr").ToString()
            Entity.MeisaiCommonCode = sekoDrow("meisai_common_code").ToString()
            Entity.MeisaiCommonCodeKbn = sekoDrow("meisai_common_code_kbn").ToString()
            Entity.MeisaiLocalCode = sekoDrow("meisai_local_code").ToString()
            Entity.Meisyo = sekoDrow("meisyo").ToString()
            Entity.kikaku = sekoDrow("kikaku").ToString()
            Entity.Tekiyo = sekoDrow("tekiyo").ToString()
            Entity.Suryo = CDec(sekoDrow("suryo").ToString())
            Entity.TaniCode = sekoDrow("tani_code").ToString()
            Entity.TaniName = sekoDrow("tani_name").ToString()
            Entity.KijyunTanka = CDbl(sekoDrow("kijyun_tanka").ToString())
            Entity.Tanka = CDbl(sekoDrow("tanka").ToString())
            Entity.Kingaku = CDec(sekoDrow("kingaku").ToString())
            Entity.Kouseihi = CDbl(sekoDrow("kouseihi").ToString())
            Entity.MeisaiCommonCodeTokyo = sekoDrow("meisai_common_code_tokyo").ToString()
            Entity.MeisaiCommonCodeKbnTokyo = sekoDrow("meisai_common_code_kbn_tokyo").ToString()
            Entity.MeisyoTokyo = sekoDrow("meisyo_tokyo").ToString()
            Entity.KikakuTokyo = sekoDrow("kikaku_tokyo").ToString()
            Entity.TekiyoTokyo = sekoDrow("tekiyo_tokyo").ToString()
            Entity.TankaTokyo = CDec(sekoDrow("tanka_tokyo").ToString())
            Entity.Bikou1 = sekoDrow("bikou1").ToString()
            Entity.Bikou2 = sekoDrow("bikou2").ToString()
            Entity.Bikou3 = sekoDrow("bikou3").ToString()
            Entity.Bikou4 = sekoDrow("bikou4").ToString()
            Entity.GaitouJyoken = sekoDrow("gaitou_jyoken").ToString()
            Entity.TaiwaSentakuJyoken = sekoDrow("taiwa_sentaku_jyoken").ToString()
            Entity.DenominatorRatio = CDbl(sekoDrow("denominator_ratio").ToString())
            Entity.NumeratorRatio = CDbl(sekoDrow("numerator_ratio").ToString())
            Entity.SetteiKbn = sekoDrow("settei_kbn").ToString()
            Entity.SetteiSushiki = sekoDrow("settei_sushiki").ToString()
            Entity.Setteichi = CDbl(sekoDrow("setteichi").ToString())
            Entity.ShozappiFlag = sekoDrow("shozappi_flag").ToString()
            Entity.ShozappiKubun = sekoDrow("shozappi_kubun").ToString()
            Entity.HiatariSekoryo = sekoDrow("hiatari_sekoryo").ToString()
            Entity.KeijyoRitsu = CDec(sekoDrow("keijyo_ritsu").ToString())
            Entity.KeihiKbn = sekoDrow("keihi_kbn").ToString()
            Entity.KadouKbn1 = CDec(sekoDrow("kadou_kbn1").ToString())
            Entity.KadouKbn2 = CInt(sekoDrow("kadou_kbn2").ToString())
            Entity.KadouKbn3 = CInt(sekoDrow("kadou_kbn3").ToString())
            Entity.KadouKbn4 = CInt(sekoDrow("kadou_kbn4").ToString())
            ' Only the two combination columns are read through Parse.ToString and trimmed; the
            ' other text columns keep any surrounding spaces.
            Entity.TaiwaKumiawase = Parse.ToString(sekoDrow("taiwa_kumiawase")).Trim()
            Entity.TaiwaKumiawaseTokyo = Parse.ToString(sekoDrow("taiwa_kumiawase_tokyo")).Trim()

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

        Return Entity

    End Function

#End Region

#Region "0.0 全体"

    Public Shared Function CalcKingaku(volume As Decimal, tanka As Decimal, taniCode As String) As Decimal
        Try
            ' For unit code "C1" the volume counts in hundreds: volume 250 and tanka 40 give 250 /
            ' 100 * 40 = 100. Other units give volume * tanka, for example 250 * 40 = 10000.
            ' Either product is passed to TC with 1.
            If taniCode = "C1" Then
                Return TC(volume / 100 * tanka, 1)
            Else
                Return TC(volume * tanka, 1)
            End If
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Function


#End Region

#Region "数量の計算"
    Public Shared Function CalcVolume(kbn As Integer, detail As DirectConstructionDataEditEntity) As Decimal
        Try
            ' kbn 1 selects Suryo1 and any other value selects Suryo2, each scaled by KeijyoRitsu.
            ' For example, Suryo1 10 with KeijyoRitsu 1.5 gives 15.
            If kbn = 1 Then
                Return detail.Suryo1 * detail.KeijyoRitsu
            Else
                Return detail.Suryo2 * detail.KeijyoRitsu
            End If
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Function
#End Region

#Region "文字列の変換"
    Public Shared Function ChangeStrings(inDat As Integer, digit As Integer) As String
        ChangeStrings = String.Empty
        Try
            ' Pads on the left with zeros but never truncates: 7 with digit 3 gives "007", while
            ' 1234 with digit 3 stays "1234". A negative digit makes PadLeft throw, which is
            ' logged and rethrown.
            ChangeStrings = inDat.ToString.PadLeft(digit, "0"c)
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Function
#End Region

#Region "文字列の全角半角変換"
    Public Shared Sub ChangeLenStrings(starA As String, starB As String, starC As String, ByRef changestarA As String, ByRef changestarB As String)
        '文字列の全角・半角の個数を比較する
        Dim compareAByte As Integer = 0
        ' Shift-JIS counts a full-width character as two bytes and a half-width one as one, so
        ' these byte counts measure display width.
        Dim compareBByte As Integer = 0
        Dim comparesa As Integer
        Dim comparesb As Integer
        ' changestarA is always returned equal to starA; only changestarB is ever adjusted.
        changestarA = starA
        changestarB = starB

        Try

            ' An empty string keeps a count of 0.
            If Not starA.ToString.Equals(String.Empty) Then
                compareAByte = System.Text.Encoding.GetEncoding("shift-jis").GetByteCount(starA)
            End If

            If Not starB.ToString.Equals(String.Empty) Then
                compareBByte = System.Text.Encoding.GetEncoding("shift-jis").GetByteCount(starB)

            End If

            comparesa = compareAByte - compareBByte
            ' When starA is wider, starB is left-padded with half-width spaces up to the same byte
            ' width: "ＡＢ" (4 bytes) against "AB" (2 bytes) gives "  AB".
            If comparesa > 0 Then
                '全角数が少ない場合は半角を追加する
                Dim addstar As String
                addstar = New String(" "c, compareAByte - compareBByte)
                changestarB = addstar + starB

            End If

            comparesb = compareBByte - compareAByte
            ' Whenever starB is non-empty, a full-width space and starC are appended after the
            ' padded text. An empty starB never gets starC, though it may still receive the
            ' padding spaces.
            If compareBByte > 0 Then
                changestarB = changestarB + "　" + starC
            End If


        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

#End Region

#Region "工事原価内訳書作成処理  --１ページ目 丸め処理"


    ''''' <summary>
    ''''工事原価内訳データ作成処理 丸め処理
    ''''' </summary>
    ''''' <param name="kbn">金額端数処理</param>
    ''''' <param name="kingaku">内訳データ金額</param>
    ''''' <returns>decimal</returns>
    ''''' <remarks></remarks>
    Public Shared Function LandMarume(kbn As String, kingaku As Decimal) As Decimal
        Dim marumeKingaku As Decimal

        Try


            ' Or evaluates both sides, so CDbl(kbn) always runs, and a non-numeric or empty kbn
            ' throws, which is logged and rethrown. For "3" (or any text CDbl reads as 3) and for
            ' "13", kingaku is passed to RO with -2. For any other kbn, marumeKingaku is never
            ' assigned and 0 is returned.
            If CDbl(kbn) = 3 Or kbn = "13" Then
                marumeKingaku = RO(kingaku, -2)
            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
        Return marumeKingaku

    End Function
#End Region

#Region "非公開実装"

    ''' <summary>
    ''' 各種管理費率の値を取得する
    ''' </summary>
    ''' <param name="dop"></param>
    ''' <param name="orderOrgan"></param>
    ''' <param name="expensesAppliedYears"></param>
    ''' <returns></returns>
    Friend Shared Function GetVariousManagementRateData(dop As DataOperator, orderOrgan As String, expensesAppliedYears As Integer) As Hashtable

        Dim rtn As Hashtable = Nothing

        Dim preCodeDataEntity As CodeDataEntity
        Dim whereSentence As String
        Dim resultDataTable As DataTable

        Try
            ' These defaults are returned for any rate code absent from the master, and for all
            ' four codes if the master lookup fails.
            rtn = New Hashtable From {
                {"KJP01009", 97},
                {"KJP01010", 90},
                {"KJP01011", 90},
                {"KJP01012", 75}
            }

            ' Order organs "01", "02" and "03" lower the KJP01012 default from 75 to 68 before the
            ' master is read, so a master row still overrides it.
            If MatchingValues(orderOrgan.Trim(), {"01", "02", "03"}) Then
                rtn("KJP01012") = 68
            End If

            '共通コード取得条件
            preCodeDataEntity = New CodeDataEntity() With
                                {
                                    .UserCode = "000000000",
                                    .UserCodeEda = "00",
                                    .CodeKey = orderOrgan.Trim(),
                                    .EffectiveDate = New Date(expensesAppliedYears, 4, 1).ToString("yyyy/MM/dd")
                                }
            ' The lookup uses the trimmed order organ as code key and April 1 of
            ' expensesAppliedYears, formatted yyyy/MM/dd, as the effective date. This extra
            ' condition limits code_id to the four rate codes.
            whereSentence = String.Format(" And code_id in ('{0}','{1}', ",
                                       "KJP01009",
                                       "KJP01010")
            whereSentence += String.Format("'{0}', '{1}')", "KJP01011", "KJP01012")
            resultDataTable = Nothing

            Try
                '共通コードデータ取得
                Using commonCodeDataMasterDataOperator As New CodeDataMasterDataOperator(dop)
                    resultDataTable = commonCodeDataMasterDataOperator.GetCodeDataMasterData(preCodeDataEntity, {whereSentence})
                End Using

                If Not IsNull(resultDataTable) AndAlso resultDataTable.Rows.Count > 0 Then
                    For Each _row As DataRow In resultDataTable.Rows
                        Dim codeID As String = Parse.ToString(_row("code_id")).Trim()
                        ' item1 supplies the rate. A code already present overwrites its default,
                        ' and any other code is added.
                        Dim ritsu As Integer = Parse.ToInteger(_row("item1"))
                        If rtn.ContainsKey(codeID) Then
                            rtn(codeID) = ritsu
                        Else
                            rtn.Add(codeID, ritsu)
                        End If

                    Next
                End If
            Catch ex As Exception
                Throw
            Finally
                ' The result table is disposed whether or not reading succeeded; the inner Catch
                ' only passes errors to the outer one.
                If resultDataTable IsNot Nothing Then resultDataTable.Dispose()
            End Try
        Catch ex As Exception
            ' The outer Catch logs the error and swallows it. Callers then get the defaults plus
            ' any rates read before the failure, rather than an exception.
            Logger.WriteError(ex)
        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' プログレスバーを更新する
    ''' </summary>
    ''' <param name="pb">プログレスバー</param>
    ''' <param name="incrementValue">増やす数</param>
    Friend Shared Function UpdateProgressbarValue(ByRef pb As ProgressBarEx, Optional incrementValue As Integer = 1) As Object

        Try

            ' A missing bar is ignored. The function returns Nothing on every path, so callers get
            ' no result from it.
            If pb Is Nothing Then

                Return Nothing
            End If

            pb.Value = pb.Value + incrementValue
            ' When the bar reaches Maximum, Maximum is raised by one, Value is stepped up and
            ' back, and Maximum is restored. Value and Maximum end where they were; only the
            ' sequence of assignments the bar receives changes.
            If pb.Value = pb.Maximum Then
                pb.Maximum = pb.Maximum + 1
                pb.Value = pb.Value + incrementValue
                pb.Value = pb.Value - incrementValue
                pb.Maximum = pb.Maximum - 1
            End If
            ' Any exception from the bar is swallowed by the empty Catch below and not logged.
            pb.Update()
        Catch ex As Exception

        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Has the shape of a Win32 EnumWindows callback: a window handle and a caller-supplied value
    ''' come in, and True continues the enumeration.
    ''' </summary>
    Public Delegate Function EnumExcelWindowsListDelegate(ByVal hWnd As IntPtr, ByVal lparam As IntPtr) As Boolean

#End Region
End Class
