' Turns estimate breakdown rows into print entities and checks the estimate data for rows whose
' type code is blank. EditSekouUchiwakeDetailData fills a caller-owned ConstructionDetailEntity
' from a title row and a detail row and makes its Nbr unique against the given table. When
' OutputTekiyo is False it also calls EditTekiyoColumn to build the three remark columns.
' IsCheckCommonCodeInput loads the detail, common temporary and unit-price-structure tables, then
' walks UB/UC codes recursively to find nested structure lines with no code. GetOtherExpensesData
' totals priced rows separately, and the enums and structures at the end hold shared keys and
' constants.
Option Strict Off

Imports Tortalix.Standard
Imports Tortalix.Standard.Utilities
Imports Tortalix.Standard.Logging
Imports Evdadex.Common
Imports Evdadex.Operation
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Definition

Namespace Utility
    Partial Public Class PrintConstructionEstimate
        Implements IDisposable


        ''' <summary>
        ''' 詳細データ編集処理(積算集計出力用)
        ''' </summary>
        ''' <param name="titleRow">内訳データ行</param>
        ''' <param name="detailRow">内訳詳細データ行</param>
        ''' <param name="ent">印刷情報エンティティ</param>
        ''' <remarks>
        ''' <para>作成情報：2017/04/03</para>
        ''' </remarks>
        Private Sub EditSekouUchiwakeDetailData(quantity As Double, titleRow As DataRow, detailRow As DataRow, ByRef ent As ConstructionDetailEntity, data As DataTable)
            Try
                ' Fields are written into the caller's entity in place. Nbr becomes
                ' uchiwake_id*10000 + uchiwake_shosai_id*100 + 1, so ids 3 and 5 give 30501. This
                ' leaves the low digits free for the collision bump further down.
                ent.BreakdownDetailDataFlag = 1
                ' 階層
                ent.Indent = 6

                ' 連番=内訳NO*10000
                ent.Nbr = Parse.ToInteger(detailRow("uchiwake_id"), False) * 10000 + Parse.ToInteger(detailRow("uchiwake_shosai_id"), False) * 100 + 1
                ' 項種類NO=6
                ent.KousyuNbr = 6

                ' 項目1 = 内訳詳細データの「名称」
                ent.Himoku1 = detailRow("meisyo").ToString
                ' 項目2 = 内訳詳細データの「規格」
                ent.Himoku2 = detailRow("kikaku").ToString
                ' 摘要 = 内訳詳細データの「摘要」
                ent.Himoku3 = detailRow("tekiyo").ToString
                ' 単位 = 内訳詳細データの「単位」
                ent.Tani = detailRow("tani_name").ToString
                ' 費目分類
                ent.KeihiKbn = detailRow("keihi_kbn").ToString
                ' 種別記号
                ent.SyubetsuNbr = detailRow("meisai_common_code").ToString
                ' 対話組合せ
                ent.TaiwaKumiawase = detailRow("taiwa_kumiawase").ToString

                '作成節、改造節の判断
                If _baseParameter.OutputTekiyo = False Then
                    ' EditTekiyoColumn always assigns all three Tekiyo fields, so any remark text
                    ' already on the entity is replaced, possibly with empty strings.
                    EditTekiyoColumn(titleRow, detailRow, ent)
                End If

                ' The unit price is the detail amount spread over the title row's quantity, and
                ' the printed amount is that price times the quantity passed in. For example,
                ' kingaku 50000 over suryo 20 gives 2500, and quantity 3 gives 7500. A title quantity
                ' of 0 gives a unit price of zero.
                Dim titleSuryo As Double = Parse.ToDouble(titleRow("suryo"), False)
                Dim tanka As Double = If(titleSuryo = 0, 0, Parse.ToDouble(detailRow("kingaku"), False) / titleSuryo)
                ' A FirstOrChange of 1 fills the first-design columns, and any other value fills
                ' the change columns. The price is stored as text in the default Double format,
                ' while the amount is the unrounded product.
                If _baseParameter.FirstOrChange = 1 Then
                    ent.Volume1 = quantity
                    ent.Tanka1 = tanka.ToString
                    ent.Kingaku1 = tanka * quantity
                Else
                    ent.Volume2 = quantity
                    ent.Tanka2 = tanka.ToString
                    ent.Kingaku2 = tanka * quantity
                End If

                '連番をインクリメント
                If ent.Nbr > 10000 Then
                    ' Only numbers above 10000 are checked against the table, which needs a
                    ' nonzero uchiwake_id. For example, if data already holds 30501 and 30502, the
                    ' loop settles on 30503. The loop ends at the first free number, because the
                    ' table has finitely many rows.
                    Dim isFind As Boolean = False
                    Do
                        Dim searchStr As String = String.Format("{0}={1}", "Nbr", ent.Nbr)
                        ' The filter is an exact DataTable expression such as "Nbr=30501", so data
                        ' must contain an Nbr column.
                        Dim rows As DataRow() = data.Select(searchStr)
                        If IsNull(rows) OrElse rows.Count = 0 Then
                            'データが見つからない場合終了
                            isFind = True
                        Else
                            ent.Nbr += 1
                        End If
                    Loop Until isFind = True
                End If

            Catch ex As Exception
                ' The error is logged here, and the bare Throw passes the same exception on to the
                ' caller with its stack intact.
                Logger.WriteError(ex)
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' 摘要詳細データの編集処理
        ''' </summary>
        ''' <param name="titleRow">内訳データ行</param>
        ''' <param name="detailRow">内訳詳細データ行</param>
        ''' <param name="ent">印刷情報エンティティ</param>
        ''' <remarks>
        ''' <para>作成情報：2017/04/03</para>
        ''' </remarks>
        Private Sub EditTekiyoColumn(titleRow As DataRow, detailRow As DataRow, ByRef ent As ConstructionDetailEntity)
            Try
                Dim strWork1 As String = String.Empty
                Dim strWork2 As String = String.Empty
                Dim strWork3 As String = String.Empty
                ' The labour factor comes from the title row, not the detail row, and it drives
                ' the R, T, Z and default branches below.
                Dim roumu As Decimal = Parse.ToDecimal(titleRow("roumu"), False)
                ' 全角スペース除去
                Dim keihiKbn As String = Parse.ToString(detailRow("keihi_kbn"), False).Trim

                ' These four expense codes take the row's line number, so 12 becomes "'0012".
                ' Every other code takes the padded detail id plus the division name, for example
                ' "0005 " followed by the name.
                If keihiKbn = "10000000" OrElse
                   keihiKbn = "70000000" OrElse
                   keihiKbn = "10110000" OrElse
                   keihiKbn = "70110000" Then

                    ' 作成節
                    strWork1 = "'" & detailRow("meisai_gyo_nbr").ToString.PadLeft(4, "0"c) ' 作成節
                Else
                    ' 作成節 = 内訳行の「内訳詳細ID」の値
                    strWork1 = Parse.ToString(detailRow("uchiwake_shosai_id"), False).PadLeft(4, "0"c) + " " + ExpensesDivisions.GetDivisionName(Parse.ToString(detailRow("keihi_kbn").trim, False))
                End If

                ' A blank or whitespace-only common code leaves the second and third remark
                ' columns empty.
                If Not Parse.ToString(detailRow("meisai_common_code"), False).Trim.Equals(String.Empty) Then
                    '改造節
                    Dim strMasterKbn As String = Evdadex.Common.Utilities.GetMasterTypeOfCommonCode(Parse.ToString(detailRow("meisai_common_code"), False).Trim, True)
                    ' The branch is chosen by the master-kind letter that
                    ' GetMasterTypeOfCommonCode returns for the trimmed code.
                    Select Case strMasterKbn
                        Case "M"
                            ' For M codes, a zero in kadou_kbn1 means standard time. Otherwise the
                            ' value is divided by 10, so 75 gives " t=7.5", and the Trim below
                            ' removes that leading space.
                            If Convert.ToDecimal(detailRow("kadou_kbn1").ToString) = 0 Then
                                strWork2 = "標準時間"
                            Else
                                strWork2 = " t=" & CDbl(detailRow("kadou_kbn1").ToString) / 10
                            End If
                            ' Integer.Parse throws on a blank or non-integer kadou_kbn3, and the
                            ' catch logs and rethrows it. Values 0 to 2 add fixed text, while 20
                            ' produces "t=7.5 20％割増".
                            Select Case Integer.Parse(detailRow("kadou_kbn3").ToString)
                                Case 0
                                    strWork2 = Trim(strWork2) & " 標準作業"
                                Case 1
                                    strWork2 = Trim(strWork2) & " 岩１作業"
                                Case 2
                                    strWork2 = Trim(strWork2) & " 岩２作業"
                                Case Else
                                    strWork2 = Trim(strWork2) & " " & detailRow("kadou_kbn3").ToString & "％割増"
                            End Select
                        ' Cases are tested in order, so the four exact factors win before the
                        ' general "not 1" case. A factor of 1.2 gives "労務割増(1.200)", 1.55 is
                        ' always printed as 1.500, and a factor of exactly 1 leaves the text
                        ' empty.
                        Case "R", "T"
                            Select Case roumu
                                Case Convert.ToDecimal("1.5")   ' 1.5
                                    strWork2 = "夜間割増(" & roumu.ToString("0.000") & ")"
                                Case Convert.ToDecimal("1.06") '1.06
                                    strWork2 = "時間外割増(" & roumu.ToString("0.000") & ")"
                                Case Convert.ToDecimal("1.14") '1.14
                                    strWork2 = "時間外割増(" & roumu.ToString("0.000") & ")"
                                Case Convert.ToDecimal("1.55") '1.55
                                    strWork2 = "夜間割増(" & "1.500" & ")"
                                Case Is <> 1 ' 労務が１以外の場合
                                    strWork2 = "労務割増(" & roumu.ToString("0.000") & ")"
                            End Select
                        Case "Z"
                            ' Z codes get the night text only for factors 1.5 and 1.55, and get
                            ' nothing for other factors.
                            If roumu = Convert.ToDecimal("1.5") Or roumu = Convert.ToDecimal("1.55") Then
                                strWork2 = "夜間割増"
                            End If
                        ' Any other master kind maps the four known factors to fixed text, with no
                        ' number shown. Unlisted factors leave the column empty.
                        Case Else
                            Select Case roumu
                                Case CDec("1.5")   ' 夜間労務 1.5
                                    strWork2 = "夜間割増"
                                Case CDec("1.06") ' 1.06
                                    strWork2 = "時間制約有"
                                Case CDec("1.14") ' 1.14
                                    strWork2 = "時間制約有"
                                Case CDec("1.55") ' 1.55
                                    strWork2 = "夜間時間制約有"
                            End Select
                    End Select
                    ' 経費率
                    Dim keiRitsu As Double = Parse.ToDouble(detailRow("keijyo_ritsu"), False)
                    ' 摘要 = 内訳詳細データの「共通コード」 + “×” + 内訳詳細データの「係数1」+ 内訳詳細データの「摘要2」
                    strWork3 = Parse.ToString(detailRow("meisai_common_code").trim, False)
                    ' The format "#0.000 " ends in a space. So code "AB12" with rate 0.95 and
                    ' bikou1 "X" gives "AB12×0.950 X", and a rate of exactly 1.0 gives "AB12 X".
                    If keiRitsu <> 1.0 Then
                        strWork3 += "×" & keiRitsu.ToString("#0.000 ") & Parse.ToString(detailRow("bikou1"), False).Trim
                    Else
                        strWork3 += " " & Parse.ToString(detailRow("bikou1"), False).Trim
                    End If
                End If

                ent.Tekiyo1 = strWork1
                ent.Tekiyo2 = strWork2
                ent.Tekiyo3 = strWork3

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
        End Sub


        ''' <summary>
        ''' 種別記号が入力されているかの確認
        ''' </summary>
        ''' <param name="notEnteredListDirect">費用項目にて、</param>
        ''' <param name="notEnteredListCommon"></param>
        Friend Function IsCheckCommonCodeInput(
            ByRef notEnteredListDirect As List(Of Integer),
            ByRef notEnteredListCommon As List(Of Integer)
        ) As Boolean
            ' The result is True when either list holds at least one row number. Both ByRef lists
            ' are replaced with new lists on each call, so the caller gets fresh lists every time.
            Dim result As Boolean = False
            Try
                notEnteredListDirect = New List(Of Integer)
                notEnteredListCommon = New List(Of Integer)

                Dim kjUchiwakeDtDt As DataTable = Nothing
                Dim kjUchiwakeComDt As DataTable = Nothing
                Dim unitPriceStructDt As DataTable = Nothing

                ' All three tables are loaded from the local operator using _initData, and the
                ' operator is disposed before any checking starts.
                Using operators As New DocumentPrintDataOperator("local")
                    kjUchiwakeDtDt = operators.GetConstructionDetailData(_initData, "kj_uchiwake_d_edit")
                    kjUchiwakeComDt = operators.GetConstructionDetailData(_initData, "kj_uchiwake_k_edit")
                    unitPriceStructDt = operators.GetUnitPriceStrcutureListData(_initData)
                End Using

                '内訳明細データがある場合、種別記号が入力されていないものを抽出
                If Not IsNull(kjUchiwakeDtDt) AndAlso kjUchiwakeDtDt.Rows.Count > 0 Then
                    ' The structure table may be Nothing or empty; in that case the recursive
                    ' check returns False, so UB/UC rows are not reported.
                    IsNotEnteredCommonCodeForDetailData(kjUchiwakeDtDt, unitPriceStructDt, notEnteredListDirect)
                End If

                '共通仮設明細データがある場合、種別記号が入力されていないものを抽出
                If Not IsNull(kjUchiwakeComDt) AndAlso kjUchiwakeComDt.Rows.Count > 0 Then
                    IsNotEnteredCommonCodeForDetailData(kjUchiwakeComDt, unitPriceStructDt, notEnteredListCommon)
                End If

                If notEnteredListDirect.Count > 0 OrElse notEnteredListCommon.Count > 0 Then
                    result = True
                End If
            Catch ex As Exception
                ' A bare rethrow with no logging, unlike the edit methods above.
                Throw
            End Try
            Return result
        End Function

        ''' <summary>
        ''' 明細データにおける種別記号未入力行の抽出
        ''' </summary>
        ''' <param name="constructionData"></param>
        ''' <param name="breakdownData"></param>
        Private Sub IsNotEnteredCommonCodeForDetailData(constructionData As DataTable, breakdownData As DataTable, ByRef notEnteredList As List(Of Integer))
            Try
                '項種類Nbr=”内訳合計”のデータを抽出
                Dim searchStr As String = String.Format("{0} = {1}", "kousyu_nbr", DocumentPrintDefinition.KousyuLevelNumber.Level6.ToString("d"))
                ' ToString("d") on the enum gives its numeric value, so the filter reads like
                ' "kousyu_nbr = 6" if Level6 is 6. Only these total-level rows are checked.
                Dim rows As DataRow() = constructionData.Select(searchStr)
                If IsNull(rows) OrElse rows.Count = 0 Then
                    Return
                End If

                '抽出データから入力情報を取得
                For Each row As DataRow In rows
                    ' Codes that are neither blank nor start with UB or UC count as entered. Each
                    ' matched row is added at most once.
                    Dim commonCode As String = Parse.ToString(row("syubetsu_nbr"), False).Trim()

                    '種別記号が入力されていない場合
                    If commonCode.Equals(String.Empty) Then
                        ' The list records the row's nbr value so the caller can point at the
                        ' offending lines.
                        notEnteredList.Add(Parse.ToInteger(row("nbr"), False))

                        '種別記号がUBではじまる場合->単価構成がある場合
                    ElseIf MatchingValues(commonCode.Substring(0, 2), {"UB", "UC"}) Then
                        Dim breakDownNumber As String = Parse.ToString(row("bikou2"), False).Trim()
                        Dim combinationText As String = Parse.ToString(row("taiwa_kumiawase"), False).Trim()

                        ' For UB/UC rows, bikou2 is the breakdown number and taiwa_kumiawase is
                        ' the combination text passed to the structure search.
                        If IsNotEnteredCommonCodeForStructureData(breakdownData, commonCode, breakDownNumber, combinationText) Then
                            notEnteredList.Add(Parse.ToInteger(row("nbr"), False))
                        End If
                    End If
                Next
            Catch ex As Exception
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' 単価構成における種別記号の入力有無(再帰処理)
        ''' </summary>
        ''' <param name="breakdownData"></param>
        ''' <param name="commonCode"></param>
        ''' <param name="breakdownNumber"></param>
        ''' <param name="combinationText"></param>
        Private Function IsNotEnteredCommonCodeForStructureData(breakdownData As DataTable,
                                                                commonCode As String,
                                                                breakdownNumber As String,
                                                                combinationText As String) As Boolean
            Dim result As Boolean = False
            Try
                ' An absent or empty structure table means nothing can be found, so the result is
                ' False.
                If IsNull(breakdownData) OrElse breakdownData.Rows.Count = 0 Then Return result

                '内訳Nbr&種別記号が一致するものを抽出
                Dim searchStr As String = String.Format("Trim({0})='{1}' ", "common_code", Replace(commonCode, "'", "''"))
                searchStr &= String.Format(" And Trim({0})='{1}' ", "uchiwake_nbr", Replace(breakdownNumber, "'", "''"))
                searchStr &= String.Format(" And Trim(title_kumiawase) = '{0}'", Replace(combinationText, "'", "''"))
                ' Each value is compared trimmed, and single quotes are doubled for the expression
                ' syntax, so O'K is written 'O''K'. A UB/UC code with no matching structure rows
                ' is treated as entered.
                Dim rows As DataRow() = breakdownData.Select(searchStr)
                If IsNull(rows) = False AndAlso rows.Count > 0 Then
                    For Each row As DataRow In rows
                        Dim detailCommonCode As String = Parse.ToString(row("meisai_common_code"), False).Trim
                        '種別記号が入力されていない場合
                        If detailCommonCode.Equals(String.Empty) Then
                            ' The first structure line with a blank code ends the search with
                            ' True.
                            result = True
                            Exit For

                            '種別記号がUBではじまる場合->単価構成がある場合
                        ElseIf MatchingValues(detailCommonCode.Substring(0, 2), {"UB", "UC"}) Then
                            Dim detailBreakdownNumber As String = Parse.ToString(row("bikou2"), False).Trim()
                            Dim detailCombinationText As String = Parse.ToString(row("detail_kumiawase"), False).Trim()

                            ' The nested call uses the line's bikou2 and detail_kumiawase as the
                            ' next level's breakdown number and title combination. A False result
                            ' lets the loop go on to the next line.
                            result = IsNotEnteredCommonCodeForStructureData(breakdownData, detailCommonCode, detailBreakdownNumber, detailCombinationText)
                            If result Then Exit For
                        End If
                    Next
                End If
            Catch ex As Exception
                Throw
            End Try
            Return result
        End Function

        ''' <summary>
        ''' Each row contributes tanka × (mei_suryo / tani_suryo × hyodai_suryo), and each product
        ''' is rounded or truncated per row before it is summed. For example, mei 10, tani 5 and
        ''' hyodai 3 give 6. Under Option Strict Off the row values are bound at run time and
        ''' converted to Decimal.
        ''' </summary>
        Public Shared Function GetOtherExpensesData(ByVal kubun As String, ByVal ent As DocumentPrintEntity) As Decimal
            Dim totalExpenses As Decimal = 0
            Dim dt As DataTable = Nothing 'データセット

            Try
                Using dataOperator = New DocumentPrintDataOperator("local")
                    dt = dataOperator.GetKjSekouchiwakeData(kubun, ent)
                    Dim hyodaisuryo As Decimal = 0

                    For i = 0 To dt.Rows.Count - 1
                        If ent.WorkKubun = 3 Then
                            ' 道路工事
                            hyodaisuryo = dt.Rows(i)("mei_suryo") / dt.Rows(i)("tani_suryo") * dt.Rows(i)("hyodai_suryo")
                            ' For work type 3, each row's product goes through RO with
                            ' RoundParam.Param1 before it is added.
                            totalExpenses += RO((dt.Rows(i)("tanka") * hyodaisuryo), DocumentPrintDefinition.RoundParam.Param1)
                        Else
                            ' 道路工事以外
                            hyodaisuryo = dt.Rows(i)("mei_suryo") / dt.Rows(i)("tani_suryo") * dt.Rows(i)("hyodai_suryo")
                            ' For every other work type, each row's product is passed through
                            ' OriginalFunctions.INT before it is added.
                            totalExpenses += OriginalFunctions.INT(dt.Rows(i)("tanka") * hyodaisuryo)
                        End If
                    Next
                End Using
            Catch ex As Exception
                Throw
            End Try

            Return totalExpenses
        End Function

        ''' <summary>
        ''' First has the same value, 1, as the FirstOrChange setting that selects the Volume1
        ''' columns above.
        ''' </summary>
        Private Enum ChangeTableCd As Integer
            Mitsumori = 0
            First = 1
            Change = 2
        End Enum

        ''' <summary>
        ''' The fields are public, and as a Structure it is copied by value on assignment.
        ''' </summary>
        Private Structure ComboboxListTargets
            Public IsInsertBlank As Boolean
            Public FirstValue As String
            Public FirstDisplay As String
        End Structure

        ''' <summary>
        ''' A Structure used only as a holder for fixed label strings, so it needs no instance.
        ''' </summary>
        Friend Structure ConstantWord
            Public Const TankaRate As String = "単価比率"
            Public Const More01 As String = "0.1以上9.999以下"
        End Structure

        ''' <summary>
        ''' As a value type, assigning or passing it copies every amount field, and changes made to
        ''' a copy do not reach the original.
        ''' </summary>
        Public Structure ExpenseCategory
            Public KoshuName As String
            Public TotalExpense As Decimal
            Public Standard As Decimal
            Public DisposalCost As Decimal
            Public CommonTemporaryEx As Decimal
            Public SiteManagementCostsEx As Decimal
            Public ExpensesEx As Decimal
            Public OnSiteCosts As Decimal
            Public PipeMaterialCost As Decimal
            Public EneralAdministrativeEx As Decimal
            Public FreeLoanMachine As Decimal
            Public SupplyCosts_General As Decimal
            Public SupplyCosts_Digits As Decimal
            Public SupplyCosts_PipeMateria As Decimal
        End Structure

        ''' <summary>
        ''' 内訳書のシート種類（SetTableNameの区分 1:ヘッダー 2:明細）
        ''' </summary>
        Private Enum SheetType As Integer
            uchiwakeTitle = 1
            uchiwakeDetail = 2
        End Enum

        ''' <summary>
        ''' Numbering starts at 1 here, unlike ChangeTableCd, which starts at 0.
        ''' </summary>
        Private Enum ReportKbn As Integer
            Mitsumori = 1
            UchiwakeC = 2
            UchiwakeK = 3
            SanteiKonkyo = 4
        End Enum

    End Class
End Namespace
