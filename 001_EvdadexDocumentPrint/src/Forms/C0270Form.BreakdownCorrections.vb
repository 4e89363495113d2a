' Computes corrected unit prices and expense breakdown amounts for the out-of-breakdown part of a
' printed document, as part of the form class. CalcCorrection_Direct turns one assessment-table
' row into a list of two adjusted prices. It picks its arithmetic from the master type of the
' row's code and from an ordering-organ code. CalcCorrection_Common and CalcCorrection_Common_Sub
' call each other: Common reads a breakdown header, and Sub walks that breakdown's detail rows.
' Any detail row whose resolved master type is T, N, S or U goes back into Common, so nested
' breakdowns are resolved depth-first, and their per-unit amounts are multiplied back by each
' row's quantity. Both return Dic3 tables pre-filled with zeros from the keys of _himokuList.n and
' _keihiList.Keihi, and every method logs an exception and then rethrows it.
Imports Tortalix.Standard.Logging
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Entities
Imports Tortalix.Standard.Utilities
Imports Tortalix.Standard.Data
Imports Tortalix.Standard
Imports Evdadex.Common
Imports Evdadex.DocumentPrint.DataSets
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.Operation
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.BaseClass

Namespace Forms
Partial Public Class C0270Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "fields"
#End Region

#Region "内訳欄外(直接工事)"
    ''' <summary>
    ''' 内訳欄外(直接工事)
    ''' </summary>
    ''' <param name="detailRow">査定データ表の1行分</param>
    ''' <remarks></remarks>
    Private Function CalcCorrection_Direct(ByVal detailRow As DataRow, ByVal rakusatuRitsu As String,
                                           ByVal orderOrgan As String, ByVal keijyoRitsu As String, ByRef marumeFlg As Boolean, ByRef sumflg As Boolean,
                                           Optional himokuNbr As Integer = 0) As List(Of Decimal)

        ' Holds the results in a fixed order: index 0 comes from tanka or kingaku and index 1 from
        ' tanka2 or kingaku2. The tekiyo2 override at the end depends on index 1 being the second
        ' price.
        Dim total As New List(Of Decimal)
        Dim editData As New DirectConstructionDataEditEntity
        ' troundcheck stays 0 and is passed to Function_TankaRound in the P branch, while the Z
        ' branch passes 100 in the same position.
        Dim troundcheck As Integer = 0

        Try
            '直工計上率
            Dim keijyoritsu2 As Decimal = CDec(TC(CDbl(System.Decimal.One * CDec(keijyoRitsu)), 4))

            'salvia現場管理費の計上率
            Dim salvia_keijyo As New List(Of Double)
            salvia_keijyo.Add(Parse.ToDouble(detailRow("suryo1")))
            salvia_keijyo.Add(Parse.ToDouble(detailRow("suryo2")))

            ' These raw row values are the starting prices that the branches below scale. kingaku
            ' and kingaku2 are read only by the marume_code 3 early return.
            Dim tanka As Decimal = detailRow("tanka")
            Dim tanka2 As Decimal = detailRow("tanka2")
            Dim kingaku As Decimal = detailRow("kingaku")
            Dim kingaku2 As Decimal = detailRow("kingaku2")

            '当該データの明細を取得する
            editData = Me.SetDirectDetailData(detailRow, keijyoritsu2)

            '-------------------------------------------------------------------------
            '変更 #3391 START

            Dim masterType = GetMasterTypeOfCommonCode(detailRow("syubetsu_nbr"), True)
            '行の工事区分=「エ」の場合、15-ユーザー単価マスター(KJ)に該当するデータを取得し、
            'ユーザー単価種別(’N’,’S’,’P’,’Z’,’R’,’T’)によって
            '下記の通り、common_masterのmaster_typeを取得する。
            Dim uutype As UserCommonCodeDataTypes
            ' Only master type "U" is remapped. User type T becomes "T", N or S become "Z", and
            ' any other user type keeps "U" and takes the T/N/S/U branch.
            If masterType.Equals("U") Then
                uutype = GetUserUnitPriceType(Parse.ToString(Me._initData.WorkKubun),
                                                         Parse.ToString(Me._initData.ConstructionNumber),
                                                         detailRow("syubetsu_nbr"))
                Select Case uutype
                    Case UserCommonCodeDataTypes.T
                        masterType = "T"
                    Case UserCommonCodeDataTypes.N, UserCommonCodeDataTypes.S
                        masterType = "Z"
                End Select
            End If
            '-------------------------------------------------------------------------
            '変更 #3391 END

            '単価
            Select Case masterType
                ' Example: tanka 200, rate 0.95 and rakusatuRitsu "0.9". First 200 × 0.95 = 190
                ' goes through TC, then 190 × 0.9 = 171 goes through TC again and is added.
                Case "M"
                    '項目数量 ×　単価
                    tanka = TC(CDec(detailRow("tanka")) * keijyoritsu2)
                    tanka2 = TC(CDec(detailRow("tanka2")) * keijyoritsu2)

                    ' In the M branch both prices are multiplied by the booking rate, then get the
                    ' bid ratio from the argument.
                    total.Add(TC(tanka * CDec(rakusatuRitsu)))
                    total.Add(TC(tanka2 * CDec(rakusatuRitsu)))

                ' Codes of these types have their own breakdown. The first breakdown row's
                ' marume_code decides whether the stored amounts are returned, or the unit prices
                ' are rescaled according to the ordering organ.
                Case "T", "N", "S", "U"

                    '変数の宣言
                    Dim sekoUchiwake2 As DataTable = Nothing
                    ' The lookup key comes from editData plus the form's ChangeTableOfCommon, so
                    ' it identifies the breakdown belonging to this row's code.
                    Dim entSekoUchiwake As KjSekouchiwakeEditEntity = New KjSekouchiwakeEditEntity

                    'エンティティに値を設定(仮)
                    entSekoUchiwake.WorkKbn = editData.WorkKubun
                    entSekoUchiwake.TypeNbr = editData.TypeNbr
                    entSekoUchiwake.KoujiNbr = editData.KoujiNbr
                    entSekoUchiwake.CommonCode = editData.SyubetsuNbr
                    entSekoUchiwake.TaiwaKumiawase = editData.TaiwaKumiawase
                    entSekoUchiwake.HiyoShubetsu = _initData.ChangeTableOfCommon

                    Using dop As SekoUchiwakeDataOperator = New SekoUchiwakeDataOperator(Me.DatabaseConnectionName)
                        Try
                            '内訳データを検索を実行するメソッドを呼ぶ
                            sekoUchiwake2 = dop.GetKjSekoUchiwakeEditData(entSekoUchiwake)
                        Catch ex As Exception
                            Logger.WriteError(ex)
                            Throw
                        End Try

                        ' marume_code 3 short-circuits the branch. marumeFlg is set for the
                        ' caller, kingaku is returned without the bid ratio and kingaku2 with it,
                        ' and the Return skips the tekiyo2 override. Leaving the Using block this
                        ' way still disposes dop.
                        If sekoUchiwake2 IsNot Nothing AndAlso sekoUchiwake2.Rows.Count > 0 AndAlso sekoUchiwake2.Rows.Item(0).Item("marume_code") = 3 Then
                            marumeFlg = True
                            total.Add(TC(kingaku))
                            total.Add(TC(kingaku2 * CDec(rakusatuRitsu)))
                            Return total
                        End If

                        ' This switch reads the field _initData.OrderOrgan and multiplies by the
                        ' field _rakusatuRate. It ignores the orderOrgan and rakusatuRitsu
                        ' arguments.
                        Select Case _initData.OrderOrgan
                            ' Organs 11, 12 and 02 give the same result. Each price is scaled by
                            ' the rate and passed through TC, and only the second price is then
                            ' multiplied by _rakusatuRate.
                            Case "11"
                                tanka = TC(tanka * keijyoritsu2)
                                tanka2 = TC(tanka2 * keijyoritsu2)
                                total.Add(TC(tanka))
                                total.Add(TC(CDec(tanka2 * _rakusatuRate)))
                            Case "12", "02"
                                tanka = TC(tanka * keijyoritsu2)
                                total.Add(tanka)
                                tanka2 = TC(tanka2 * keijyoritsu2)
                                total.Add(TC(CDec(tanka2 * _rakusatuRate)))
                            Case "01"

                                ' Organ 01 uses Function_Ro with 2 and 4 in place of TC for the
                                ' scaled prices.
                                tanka = Function_Ro(tanka * keijyoritsu2, 2, 4)
                                total.Add(tanka)

                                '単価2 × 計上率 × 落札率
                                tanka2 = Function_Ro(tanka2 * keijyoritsu2, 2, 4)
                                ' A product above 1000 goes through TC, and one of 1000 or less
                                ' goes through Function_Ro. For example, 1200 × 0.9 = 1080 takes
                                ' TC, while 1000 × 0.9 = 900 takes Function_Ro.
                                If tanka2 * CDec(_rakusatuRate) > 1000 Then
                                    total.Add(TC(CDec(tanka2 * _rakusatuRate)))
                                Else
                                    total.Add(Function_Ro(tanka2 * _rakusatuRate, 2, 4))
                                End If
                        End Select
                    End Using

                '変更 #3391 START
                Case "P"
                    ' A rate of exactly 1 leaves both prices untouched. Any other rate scales them
                    ' and passes them through RO with 1.
                    If keijyoritsu2 <> 1 Then
                        tanka = RO(tanka * keijyoritsu2, 1)
                        tanka2 = RO(tanka2 * keijyoritsu2, 1)
                    Else
                        tanka = tanka
                        tanka2 = tanka2
                    End If
                    '単価 × 落札率
                    If (tanka * CDec(rakusatuRitsu)) > 1000 Then
                        total.Add(TC(tanka * CDec(rakusatuRitsu)))
                    Else
                        total.Add(Function_TankaRound(tanka * CDec(rakusatuRitsu), 4, 0, troundcheck, ""))
                    End If
                    '単価2 × 落札率
                    If (tanka2 * CDec(rakusatuRitsu)) > 1000 Then
                        total.Add(TC(tanka2 * CDec(rakusatuRitsu)))
                    Else
                        total.Add(Function_TankaRound(tanka2 * CDec(rakusatuRitsu), 4, 0, troundcheck, ""))
                    End If
                '変更 #3391 END


                Case "Z"
                    '計上率が１（100％）の場合、少数第三位

                    tanka = tanka * keijyoritsu2
                    ' Unlike the other branches, the scaled price stays unrounded here until the
                    ' digit count is chosen below.
                    tanka2 = tanka2 * keijyoritsu2

                    ' The digit count passed to TC depends on rate and organ. With a rate other
                    ' than 1 and organ "01", a price under 10 or from 100 up gets 3, and one from
                    ' 10 to under 100 gets 2. Other organs get 1, and a rate of 1 gets 3. Example:
                    ' organ "01", rate 0.95, tanka 50 gives 47.5, so TC(47.5, 2). This Select
                    ' reads the orderOrgan argument.
                    If keijyoritsu2 <> 1 Then
                        Select Case orderOrgan
                            Case "01"
                                If tanka < 10 Then
                                    tanka = TC(tanka, 3)
                                ElseIf tanka < 100 Then
                                    tanka = TC(tanka, 2)
                                Else
                                    tanka = TC(tanka, 3)
                                End If
                                If tanka2 < 10 Then
                                    tanka2 = TC(tanka2, 3)
                                ElseIf tanka2 < 100 Then
                                    tanka2 = TC(tanka2, 2)
                                Else
                                    tanka2 = TC(tanka2, 3)
                                End If
                            Case Else
                                tanka = TC(tanka, 1)
                                tanka2 = TC(tanka2, 1)
                        End Select
                    Else
                        tanka = TC(tanka, 3)
                        tanka2 = TC(tanka2, 3)
                    End If

                    '単価 × 落札率
                    If (tanka * CDec(rakusatuRitsu)) > 1000 Then
                        total.Add(TC(CDec(tanka * rakusatuRitsu)))
                    Else
                        ' The small-value path passes 100 in the position where the P branch
                        ' passes troundcheck.
                        total.Add(Function_TankaRound(tanka * rakusatuRitsu, 4, 0, 100, ""))
                    End If
                    '単価2 × 落札率
                    If (tanka2 * CDec(rakusatuRitsu)) > 1000 Then
                        total.Add(TC(CDec(tanka2 * rakusatuRitsu)))
                    Else
                        total.Add(Function_TankaRound(tanka2 * rakusatuRitsu, 4, 0, 100, ""))
                    End If

                ' Each price is scaled by the rate and then by the bid ratio, with TC after each
                ' step. This is the same arithmetic as the M branch.
                Case "R"

                    '【№13 0218引上対応】
                    ' Multiply:乗じて
                    tanka = TC(tanka * keijyoritsu2)
                    total.Add(TC(tanka * CDec(rakusatuRitsu)))

                    tanka2 = TC(tanka2 * keijyoritsu2)
                    total.Add(TC(tanka2 * CDec(rakusatuRitsu)))
            End Select

            ' The override needs the two entries the branches above add. A master type or organ
            ' that matches no case leaves the list empty, and then there is none to replace.
            If total.Count > 1 AndAlso detailRow("tekiyo2").ToString().Contains("*") Then
                ' The row's stored tanka2 replaces the computed second price as it is, with no
                ' rate, ratio or rounding applied.
                total(1) = detailRow("tanka2")  ' 項目摘要に「*」が存在するとき、単価2は差し換えられない

            End If

        Catch ex As Exception
            ' Any failure, such as a row value that does not convert or a failed lookup, is logged
            ' here and passed on to the caller.
            Logger.WriteError(ex)
            Throw ex
        End Try

        Return total

    End Function
#End Region

#Region "内訳欄外（間接、共通仮設、一般管理費、課税対象、非課税対象、消費税計算対象、合計）の計画書記載金額の補正"
    ''' <summary>
    ''' 金額に加算する値を取得する.
    ''' </summary>
    ''' <returns>加算する値のリスト</returns>
    ''' <remarks></remarks>
    Private Function CalcCorrection_Common(ByVal entSekoUchiwake As KjSekouchiwakeEditEntity,
                                           ByVal orderOrgan As String, ByVal keijyoRitsu As String, ByRef marumeFlg As Boolean, ByVal himokuNbr As Integer) As Dic3(Of String, String, Decimal)

        Dim total As New List(Of Decimal)
        ' Every himoku key × keihi key pair starts at zero, so a code with no breakdown rows still
        ' returns a full table of zeros.
        Dim rdKeihi3 As New Dic3(Of String, String, Decimal)

        For Each Himoku In _himokuList.n
            For Each keihi In Me._keihiList.Keihi.Keys
                rdKeihi3(Himoku.Key, keihi) = Decimal.Zero
            Next
        Next

        Try
            '-------------------------------------------------------------
            '2013-05-23、2013-05-27、2013-05-29、2013-06-27 権単価処理は内訳共通以降で行う    
            Dim uutype As UserCommonCodeDataTypes
            Dim masterType = GetMasterTypeOfCommonCode(entSekoUchiwake.CommonCode, True)
            uutype = Nothing
            If masterType.Equals("U") Then
                uutype = GetUserUnitPriceType(Parse.ToString(_initData.WorkKubun),
                                             Parse.ToString(_initData.ConstructionNumber),
                                             entSekoUchiwake.CommonCode)
                Select Case uutype
                    Case UserCommonCodeDataTypes.T
                        Exit Select
                    Case UserCommonCodeDataTypes.N, UserCommonCodeDataTypes.S
                        Exit Select
                End Select
            End If

            '数量を取得する
            '変数の宣言
            Dim sekoUchiwake2 As DataTable = New DataTable

            ' This dop stays open for the whole nested walk. It is handed to
            ' CalcCorrection_Common_Sub for the detail lookup, while each recursive call into this
            ' method opens its own.
            Using dop As SekoUchiwakeDataOperator = New SekoUchiwakeDataOperator(Me.DatabaseConnectionName)
                Try
                    sekoUchiwake2 = dop.GetKjSekoUchiwakeEditData(entSekoUchiwake)
                Catch ex As Exception
                    Logger.WriteError(ex)
                    Throw
                End Try

                ' Only the first breakdown row is used. Its keys and suryo identify which detail
                ' rows are summed.
                If Not sekoUchiwake2 Is Nothing AndAlso sekoUchiwake2.Rows.Count > 0 Then
                    Dim entSekoUchiwakeD As KjSekouchiwakeDEditEntity = New KjSekouchiwakeDEditEntity

                    'エンティティに値を設定
                    entSekoUchiwakeD.WorkKbn = _initData.WorkKubun
                    entSekoUchiwakeD.TypeNbr = sekoUchiwake2.Rows(0).Item("type_nbr")
                    entSekoUchiwakeD.KoujiNbr = sekoUchiwake2.Rows(0).Item("kouji_nbr")
                    entSekoUchiwakeD.CommonCode = sekoUchiwake2.Rows(0).Item("common_code")
                    entSekoUchiwakeD.UchiwakeId = sekoUchiwake2.Rows(0).Item("uchiwake_id")
                    entSekoUchiwakeD.Suryo = sekoUchiwake2.Rows(0).Item("suryo")

                    Dim tmp = New Dic3(Of String, String, Decimal)
                    For Each Himoku In _himokuList.n
                        For Each keihi In Me._keihiList.Keihi.Keys
                            tmp(Himoku.Key, keihi) = Decimal.Zero
                        Next
                    Next
                    ' Sub returns amounts totalled over all detail rows of this breakdown, already
                    ' scaled by the quantities of any nested rows.
                    tmp = CalcCorrection_Common_Sub(entSekoUchiwakeD, orderOrgan, keijyoRitsu, marumeFlg, himokuNbr, dop)
                    ' The "00" cell of the himokuNbr row gates the whole result. If that cell is
                    ' zero, every cell of the returned table stays zero, even when other cells of
                    ' tmp are not.
                    If tmp(CStr(himokuNbr), "00") <> Decimal.Zero Then
                        '項目の数だけループ
                        For Each Himoku In _himokuList.n
                            For Each keihi In Me._keihiList.Keihi.Keys
                                ' Each cell is divided by the breakdown's suryo to get a per-unit
                                ' amount, then passed to TC with 2. For example, 1000 over a suryo
                                ' of 4 gives 250. A suryo of zero makes the Decimal division
                                ' throw, which is logged and rethrown.
                                rdKeihi3(Himoku.Key, keihi) = rdKeihi3(Himoku.Key, keihi) + TC(tmp(Himoku.Key, keihi) / entSekoUchiwakeD.Suryo, 2)
                            Next
                        Next


                    End If
                End If
            End Using
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
        Return rdKeihi3
    End Function

    ''' <summary>
    ''' Sums the expense amounts of every detail row of one breakdown into a fresh table. Rows of
    ''' type T, N, S or U recurse into CalcCorrection_Common and add its per-unit result times the
    ''' row's suryo. All other rows are handed, with rdKeihi3, to a CommonDocumentPrint routine. dop
    ''' belongs to the caller, which disposes it after this method returns.
    ''' </summary>
    Private Function CalcCorrection_Common_Sub(ByVal SekoUchiwakeD As KjSekouchiwakeDEditEntity,
                                           ByVal orderOrgan As String, ByVal keijyoRitsu As String, ByRef marumeFlg As Boolean, ByVal himokuNbr As Integer, ByVal dop As SekoUchiwakeDataOperator) As Dic3(Of String, String, Decimal)

        Dim total As New List(Of Decimal)
        Dim rdKeihi3 As New Dic3(Of String, String, Decimal)

        '項目の数だけループ
        For Each Himoku In _himokuList.n
            For Each keihi In Me._keihiList.Keihi.Keys
                rdKeihi3(Himoku.Key, keihi) = Decimal.Zero
            Next
        Next

        Try
            '共通仮設費(K)の内訳(K)データを検索
            Dim sekoUchiwake2 As DataTable = New DataTable
            ' A missing or empty result skips the loop, so every cell stays zero.
            sekoUchiwake2 = dop.GetkjSekoUchiwakeDEditData(SekoUchiwakeD)

            If (Not sekoUchiwake2 Is Nothing) AndAlso (sekoUchiwake2.Rows.Count > 0) Then
                For Each SekoUchiwakeRow As DataRow In sekoUchiwake2.Rows
                    'マスタ区分を取得
                    Dim masterType = GetMasterTypeOfCommonCode(SekoUchiwakeRow.Item("meisai_common_code"), True)

                    '-------------------------------------------------------------
                    '2013-05-23、2013-05-27、2013-05-29、2013-06-27 権単価処理は内訳共通以降で行う    
                    Dim uutype As UserCommonCodeDataTypes
                    uutype = Nothing
                    ' This is the same remap as in CalcCorrection_Direct. User type N or S becomes
                    ' "Z" and so skips the recursion below, while other user types stay "U" and
                    ' recurse.
                    If masterType.Equals("U") Then
                        uutype = GetUserUnitPriceType(Parse.ToString(_initData.WorkKubun),
                                                     Parse.ToString(_initData.ConstructionNumber),
                                                     SekoUchiwakeRow.Item("meisai_common_code"))
                        Select Case uutype
                            Case UserCommonCodeDataTypes.T
                                masterType = "T"
                            Case UserCommonCodeDataTypes.N, UserCommonCodeDataTypes.S
                                masterType = "Z"
                        End Select
                    End If
                    '-------------------------------------------------------------

                    'マスタ区分がTNSUの場合共通処理を呼ぶ
                    If masterType = "T" OrElse masterType = "N" OrElse masterType = "S" OrElse masterType = "U" Then

                        '変数の宣言
                        Dim entSekoUchiwake As KjSekouchiwakeEditEntity = New KjSekouchiwakeEditEntity

                        Dim tmp = New Dic3(Of String, String, Decimal)
                        For Each Himoku In _himokuList.n
                            For Each keihi In Me._keihiList.Keihi.Keys
                                tmp(Himoku.Key, keihi) = Decimal.Zero
                            Next
                        Next

                        'エンティティに値を設定
                        entSekoUchiwake.WorkKbn = _initData.WorkKubun
                        entSekoUchiwake.TypeNbr = SekoUchiwakeRow.Item("type_nbr")
                        entSekoUchiwake.KoujiNbr = SekoUchiwakeRow.Item("kouji_nbr")
                        entSekoUchiwake.CommonCode = SekoUchiwakeRow.Item("meisai_common_code")
                        entSekoUchiwake.TaiwaKumiawase = SekoUchiwakeRow.Item("taiwa_kumiawase")
                        entSekoUchiwake.HiyoShubetsu = _initData.ChangeTableOfCommon
                        ' The row's suryo is stored in the entity and is also used below to scale
                        ' the per-unit amounts that CalcCorrection_Common returns.
                        entSekoUchiwake.Suryo = SekoUchiwakeRow.Item("suryo")

                        '内訳共通処理呼ぶ
                        tmp = CalcCorrection_Common(entSekoUchiwake, orderOrgan, keijyoRitsu, marumeFlg, himokuNbr)
                        '項目の数だけループ
                        For Each Himoku In _himokuList.n
                            For Each keihi In Me._keihiList.Keihi.Keys
                                ' Example: Common returns 250 per unit for a cell and the row's
                                ' suryo is 3, so 750 is added to that cell. Amounts from several
                                ' rows accumulate in the same cell.
                                rdKeihi3(Himoku.Key, keihi) = rdKeihi3(Himoku.Key, keihi) + (tmp(Himoku.Key, keihi) * entSekoUchiwake.Suryo)
                            Next
                        Next

                    Else
                        ' himokuNbr 6 uses the business-loss variant, and every other value uses
                        ' the ordinary one. Both receive rdKeihi3 and himokuNbr together with the
                        ' row's keihi_kbn and kingaku as strings.
                        If himokuNbr = "6" Then
                            CommonDocumentPrint.CalcReportBussinessLossKasetsuExpensesCosts(rdKeihi3, SekoUchiwakeRow.Item("keihi_kbn").ToString(), SekoUchiwakeRow.Item("kingaku").ToString(), himokuNbr)
                        Else
                            CommonDocumentPrint.CalcReportKasetsuExpensesCosts(rdKeihi3, SekoUchiwakeRow.Item("keihi_kbn").ToString(), SekoUchiwakeRow.Item("kingaku").ToString(), himokuNbr)
                        End If
                    End If
                Next

            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
        Return rdKeihi3
    End Function
#End Region

    ''' <summary>
    '''  明細データを作成クラスに移行
    ''' </summary>
    Private Function SetDirectDetailData(ByVal rowData As DataRow, ByVal volume As Decimal) As DirectConstructionDataEditEntity
        Dim detailEntity As New DirectConstructionDataEditEntity

        Try
            ' Copies the assessment row into the entity field by field. Key codes and remarks are
            ' trimmed, numeric columns are converted, and Suryo1 takes the volume argument instead
            ' of the row's suryo1 column. Any column whose text does not convert throws, and the
            ' error is logged and rethrown.
            detailEntity = New DirectConstructionDataEditEntity With
                {
                    .ContractId = rowData("contract_id").ToString,
                    .WorkKubun = rowData("work_kbn").ToString,
                    .TypeNbr = rowData("type_nbr").ToString,
                    .KoujiNbr = Trim(rowData("kouji_nbr").ToString),
                    .Nbr = Integer.Parse(rowData("nbr").ToString),
                    .KousyuNbr = CInt(rowData("kousyu_nbr").ToString),
                    .SyubetsuNbr = Trim(rowData("syubetsu_nbr").ToString),
                    .Meisyo = rowData("meisyo").ToString,
                    .Kikaku = rowData("kikaku").ToString,
                    .Tekiyo1 = rowData("tekiyo1").ToString,
                    .Tekiyo2 = rowData("tekiyo2").ToString,
                    .Suryo1 = volume,
                    .Suryo2 = CDbl(rowData("suryo2").ToString),
                    .TaniCode = rowData("tani_code").ToString,
                    .TaniName = rowData("tani_name").ToString,
                    .KeijyoRitsu = CDec(rowData("keijyo_ritsu").ToString),
                    .Roumu = CDec(Trim(rowData("roumu").ToString)),
                    .KeihiKbn = rowData("keihi_kbn").ToString,
                    .KadouKbn1 = CDec(rowData("kadou_kbn1").ToString),
                    .KadouKbn2 = CInt(rowData("kadou_kbn2").ToString),
                    .KadouKbn3 = CInt(rowData("kadou_kbn3").ToString),
                    .KadouKbn4 = CInt(rowData("kadou_kbn4").ToString),
                    .TikuCode = rowData("tiku_code").ToString,
                    .TanTekYmd = rowData("tan_tek_ymd").ToString,
                    .Tanka = CDbl(rowData("tanka").ToString),
                    .Kingaku = CDec(rowData("kingaku").ToString),
                    .Tanka2 = CDbl(rowData("tanka2").ToString),
                    .Kingaku2 = CDec(rowData("kingaku2").ToString),
                    .Bikou1 = Trim(rowData("bikou1").ToString),
                    .Bikou2 = Trim(rowData("bikou2").ToString),
                    .Bikou3 = Trim(rowData("bikou3").ToString),
                    .Bikou4 = Trim(rowData("bikou4").ToString),
                    .TaiwaSentakuJyoken = rowData("taiwa_sentaku_jyoken").ToString,
                    .TaiwaKumiawase = Trim(rowData("taiwa_kumiawase").ToString),
                    .TeikyomotoCode = Trim(rowData("teikyomoto_code").ToString)
                }

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try

        Return detailEntity

    End Function

End Class
End Namespace
