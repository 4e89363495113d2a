' Turns breakdown data into detail rows for a document-print form and provides the form's other
' lookup and calculation helpers. AdditionSekoUchiawakeData finds the breakdown title that matches
' a common code and a combination text. It walks that title's detail rows, and for each one not
' skipped it fills a ConstructionDetailEntity through EditSekouUchiwakeDetailData, which calls
' EditTekiyoColumn for the three remark columns, then passes the entity to SetUchiwakeDetailData.
' The remaining helpers load tables through data operators keyed by _initData, compose a table
' name from a category and the change-table code, pick between the two pairs of cost stores, total
' the general management cost base, and fill the address combo boxes. Several of them share form
' state: _initData, _workExpensesBasic, the _directConstructionCosts1/2 and
' _commonTemporaryConstruction1/2 fields, and the current selection of FirstOrChangeComboBoxEx.
Imports System.Windows
Imports Tortalix.Standard
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.CommonFunctions
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Entities

Namespace Forms
Partial Public Class C0260Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "列挙体"
    ''' <summary>
    ''' 帳票区分
    ''' </summary>
    Private Enum ReportKbn
        ''' <summary>合併積算</summary>
        Gsekisan = 1
        ''' <summary>合併積算（基本コード別）</summary>
        GsekisanBase = 2
        UchiwakeC = 3
        UchiwakeP = 4
    End Enum

    ''' <summary>
    ''' ヘッダー印字区分
    ''' </summary>
    Private Enum KoukuDataGridViewRowNo
        ''' <summary>施行場所·工種大分類名</summary>
        AreaName = 0
        ''' <summary>工種名(工区予備2)</summary>
        KousyuName = 1
        ''' <summary>場所補正率(全体)</summary>
        AreaHosei = 2
        ''' <summary>図面割増率</summary>
        ImageUp = 3
        ''' <summary>全直</summary>
        AllChoku = 4
        ''' <summary>処分費等</summary>
        DisposalCostEtc = 5
        ''' <summary>共通仮設費（率分）計上・対象外</summary>
        CommonTemporaryCostExempt = 6
        ''' <summary>共通仮設費（現場管理費）計上・対象外</summary>
        CommonTemporaryConstructionFieldManagementFeeExempt = 7
        ''' <summary>現場管理費（一般管理費等）非計上</summary>
        FieldManagementGenenalManagementCostsNotCovered = 8
        ''' <summary>経費対象外</summary>
        ExcludedFromExpenses = 9
        ''' <summary>パイプ材料費</summary>
        PipeMaterialsCosts = 10
        ''' <summary>自車消耗料</summary>
        FreeLoanMachineValuation = 11
        ''' <summary>消耗品費</summary>
        SuppliesCosts = 12
        ''' <summary>消耗品費 図面等購入費</summary>
        SuppliesCosts_PurchaseCostsSuchAsFigures = 13
        ''' <summary>消耗品費 光ケーブル</summary>
        SuppliesCosts_OpticalCable = 14
        ''' <summary> 事業損失防止施設費</summary>
        JigyoSonsituBousiSisetuHi = 15
        ''' <summary> 工事費一般管理費及び（純）現場管理費以外 </summary>
        JigyoGenIppanGai = 16
        ''' <summary> 工事費経費以外</summary>
        JigyoKeihiGai = 17
        ''' <summary> 再資源化等に要する費用</summary>
        JigyoSikyuHinHi = 18
        ''' <summary>その他（）</summary>
        Other = 19
        ''' <summary>その他 　その他処処分費</summary>
        OtherSyobunHi = 20
        ''' <summary>その他 　工事費現場管理費（純）及び一般管理費以外</summary>
        OtherGenbaKanrihiTaisyoGai = 21
        ''' <summary>その他 　工事原価経費（直接工事費）以外</summary>
        OtherKeihiTaisyoGai = 22
        ''' <summary>その他 　支給品費</summary>
        OtherSikyu = 23
        ''' <summary>その他 　一括計上価格</summary>
        OtherIkkatuKeijyoPrice = 24

        ''' <summary>消耗品費 特殊品</summary>
        SuppliesCosts_Special = 25
    End Enum

    ''' <summary>
    ''' 表別の工種別の項目
    ''' </summary>
    Private Structure C0240UtiwakeField
        ''' <summary>作成日</summary>
        Public Const OutputDate As String = "Date"
    End Structure

    ''' <summary>
    ''' Fixed caption texts for report cells; the numeric suffixes are not contiguous, so each
    ''' caption is referred to by its own name rather than by position.
    ''' </summary>
    Private Structure ReportCellTitle
        Public Const Title1 As String = "合併積算"
        Public Const Title2 As String = "本工事費"
        Public Const Title3 As String = "附帯工事費"
        Public Const Title4 As String = "補償工事費"
        Public Const Title5 As String = ""
        Public Const Title6 As String = ""
        Public Const Title11 As String = ""
        Public Const Title12 As String = "１工区"
        Public Const Title13 As String = "２工区"
        Public Const Title14 As String = "３工区"
        Public Const Title15 As String = "４工区"
        Public Const Title16 As String = "５工区"
    End Structure

    ''' <summary>
    ''' Values compared with _initData.ChangeTableOfCommon and with the changeTable argument;
    ''' SetTableName maps 0, 1 and 2 to the prefixes "M", "KU" and "KK", and ChangeUseTables maps
    ''' them to the first or second set of cost stores.
    ''' </summary>
    Private Enum ChangeTableCd
        Mitsumori = 0
        First = 1
        Change = 2
    End Enum

    ''' <summary>
    ''' Key strings that name footer fields; each constant's text equals its own identifier.
    ''' </summary>
    Private Structure FooterField
        Public Const font As String = "font"
        Public Const fontSize As String = "fontSize"
        Public Const tankaYmd As String = "tankaYmd"
        Public Const kakakuYmd As String = "kakakuYmd"
        Public Const hiRitu As String = "hiRitu"
        Public Const page As String = "page"
        Public Const tekiyo As String = "tekiyo"

    End Structure

    ''' <summary>
    ''' Pairs a combo box with list options: whether a blank entry is inserted, and a fixed first
    ''' value and display text that default to empty when omitted.
    ''' </summary>
    Private Structure ComboboxListTargets
        Public TargetControl As ComboBoxEx
        Public IsInsertBlank As Boolean
        Public FirstValue As String
        Public FirstDisplay As String
        Public Sub New(ByRef targetCtrl As ComboBoxEx, Optional ByVal insertBlank As Boolean = False, Optional ByVal firstVal As String = "", Optional ByVal firstDisp As String = "")
            Me.TargetControl = targetCtrl
            Me.IsInsertBlank = insertBlank
            Me.FirstValue = firstVal
            Me.FirstDisplay = firstDisp
        End Sub
    End Structure
#End Region
#Region "定数"
    ''' <summary>
    ''' Message fragments shared at Friend scope; More01 is display text only and performs no range
    ''' check itself.
    ''' </summary>
    Friend Structure ConstantWord
        Public Const TankaRate As String = "単価比率"
        Public Const More01 As String = "0.1以上9.999以下"
    End Structure
#End Region
#Region "private変数"
#End Region
#Region "private"
    ''' <summary>
    ''' Adds detail entities for one common code and combination; data is both searched for
    ''' duplicates and passed on to SetUchiwakeDetailData, so it must already hold the SyubetsuNbr,
    ''' TaiwaKumiawase, KeihiKbn and Nbr columns.
    ''' </summary>
    Private Sub AdditionSekoUchiawakeData(ByRef data As DataTable, _
                                          ByVal commonCode As String, _
                                          ByVal combinationText As String, _
                                          ByVal quantity As Double, _
                                          ByVal breakdownTitleData As DataTable, _
                                          ByVal breakdownDetailData As DataTable, _
                                          ByVal workAreaOp As Integer)
        Try
            ''条件合致する行数を取得する
            Dim title As String = String.Format("{0} = '{1}' And {2} = '{3}'", "common_code", commonCode, "taiwa_kumiawase", combinationText)
            ' Only the first matching title row is used; if there is none, the method does
            ' nothing.
            Dim titleRows As DataRow() = breakdownTitleData.Select(title)
            If Not IsNull(titleRows) AndAlso titleRows.Count > 0 Then
                ' uchiwake_id is compared as a number, so the filter value is not quoted, unlike
                ' the string filters above.
                Dim detail As String = String.Format("{0} = {1}", "uchiwake_id", Parse.ToInteger(titleRows(0)("uchiwake_id")))
                Dim detailRows As DataRow() = breakdownDetailData.Select(detail)
                Dim breakdownDetailEntity As ConstructionDetailEntity
                '内訳詳細から一件ずつ取り出し、内訳ヘッダのデータを設定する
                If Not IsNull(detailRows) AndAlso detailRows.Count > 0 Then
                    For Each detailRow As DataRow In detailRows
                        Dim keihi_kbn As String = Parse.ToString(detailRow("keihi_kbn")).Trim
                        ' Detail rows with the listed expense codes are skipped and produce no
                        ' entity.
                        If MatchingValues(keihi_kbn, {"10000000", "10110000", "10000000"}) Then
                            Continue For
                        Else
                            ' Columns in data use different names from the source tables; a detail
                            ' is skipped when data already has a row with this code, this
                            ' combination and the same expense code.
                            Dim selectStr As String = String.Format("{0} = '{1}' And {2} = '{3}'", "SyubetsuNbr", commonCode, "TaiwaKumiawase", combinationText)
                            Dim findFlg As Boolean = False
                            Dim constructionRows As DataRow() = data.Select(selectStr)
                            If Not IsNull(constructionRows) AndAlso constructionRows.Count > 0 Then
                                For Each constructionRow As DataRow In constructionRows
                                    If keihi_kbn = Parse.ToString(constructionRow("KeihiKbn")).Trim Then
                                        findFlg = True
                                        Exit For
                                    End If
                                Next
                                If findFlg Then
                                    Continue For
                                End If
                            End If

                            ' A new entity is built for each surviving detail row, so no values
                            ' carry over from the previous row.
                            breakdownDetailEntity = New ConstructionDetailEntity
                            EditSekouUchiwakeDetailData(quantity, titleRows(0), detailRow, breakdownDetailEntity, workAreaOp, data)
                            SetUchiwakeDetailData(breakdownDetailEntity, data, workAreaOp)
                        End If
                    Next
                End If
            End If

        Catch ex As Exception
            ' Rethrows without logging; the helpers called above log their own failures before
            ' rethrowing.
            Throw
        End Try
    End Sub

    Private Sub EditSekouUchiwakeDetailData(ByVal quantity As Double, _
                                         ByVal titleRow As DataRow, _
                                         ByVal detailRow As DataRow, _
                                         ByRef ent As ConstructionDetailEntity, _
                                         ByVal workAreaOp As Integer, ByVal data As DataTable)
        Try
            ent.BreakdownDetailDataFlag = 1

            ent.Indent = 6                              ''インデント
            ' Numbers the row from its breakdown keys, e.g. uchiwake_id 12 and uchiwake_shosai_id
            ' 3 give 120000 + 300 + 1 = 120301; the loop at the end then makes that number unique
            ' within data.
            ent.Nbr = Parse.ToInteger(detailRow("uchiwake_id")) * 10000 + Parse.ToInteger(detailRow("uchiwake_shosai_id")) * 100 + 1
            ent.KousyuNbr = 6                           ''工種番号
            ent.Himoku1 = detailRow("meisyo").ToString                    ''名称
            ent.Himoku2 = detailRow("kikaku").ToString                    ''規格
            ent.Himoku3 = detailRow("tekiyo").ToString
            ent.Tani = detailRow("tani_name").ToString                    ''単位
            ent.KeihiKbn = detailRow("keihi_kbn").ToString                        ''経費区分
            ent.SyubetsuNbr = detailRow("meisai_common_code").ToString              ''種別番号
            ent.TaiwaKumiawase = detailRow("taiwa_kumiawase").ToString          ''対話項目(20110420)

            ' The work area is zero-padded to two digits for the lookup, e.g. 5 becomes "05";
            ' remark columns are filled only when that entry's OutputTekiyo is False, and
            ' otherwise they stay unset.
            If _workExpensesBasic(workAreaOp.ToString.PadLeft(2, "0"c)).OutputTekiyo = False Then
                '摘要を設定する
                EditTekiyoColumn(titleRow, detailRow, ent)              ''摘要
            End If
            ent.Volume1 = quantity                   ''数量
            '採用した数量に対する単価／数量
            Dim tanka As Double = Parse.ToDouble(detailRow("kingaku")) / Parse.ToDouble(titleRow("suryo"))    ''（採用した数量による）内訳金額 / 数量
            ent.Tanka1 = tanka.ToString   ''単 価
            ent.Kingaku1 = CStr(tanka * quantity)  ''金 額

            ' Only the first set of quantity, price and amount columns carries values for
            ' breakdown details.
            ent.Volume2 = String.Empty              ''数量2
            ent.Tanka2 = String.Empty               ''単 価2
            ent.Kingaku2 = String.Empty             ''金 額2

            ' Any number above 10000 is raised by one until no row in data has it, e.g. if 120301
            ' is taken the entity gets 120302; the loop ends as soon as a free number is found.
            If ent.Nbr > 10000 Then
                Dim loopFlg As Boolean = False
                Do
                    Dim selectStr As String = String.Format("{0}={1}", "Nbr", ent.Nbr)
                    Dim constRows As DataRow() = data.Select(selectStr)
                    If IsNull(constRows) OrElse constRows.Count = 0 Then
                        loopFlg = True
                    Else
                        ent.Nbr += 1
                    End If
                Loop Until loopFlg
            End If
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw        ' 元例外を保持したままスロー
        End Try
    End Sub

    ''' <summary>
    ''' Builds the three remark parts: left from the expense code and row ids, middle from the
    ''' master type of the detail's common code and the labour coefficient, and right from the
    ''' common code, the rate and the note.
    ''' </summary>
    Private Sub EditTekiyoColumn(ByVal titleRow As DataRow, ByVal detailRow As DataRow, ByRef ent As ConstructionDetailEntity)
        Try
            Dim leftTekiyo As String = String.Empty
            Dim midTekiyo As String = String.Empty
            Dim rightTekiyo As String = String.Empty

            ' The labour coefficient from the title row decides the premium label in the middle
            ' part for labour, material and other codes.
            Dim productivptCoefficient As Decimal = Parse.ToDecimal(titleRow("roumu"))   ''労務歩掛

            Select Case Parse.ToString(detailRow("keihi_kbn")).Trim
                ' For these expense codes the left part is an apostrophe plus the line number
                ' padded to four digits, e.g. 7 gives "'0007"; otherwise it is the padded detail
                ' id, a space and the division name, e.g. "0003 " followed by the name.
                Case "10000000", "70000000", "10110000", "70110000"
                    leftTekiyo = "'" & detailRow("meisai_gyo_nbr").ToString.PadLeft(4, "0"c)
                Case Else
                    leftTekiyo = Parse.ToString(detailRow("uchiwake_shosai_id")).PadLeft(4, "0"c) & " " &
                                    ExpensesDivisions.GetDivisionName(Parse.ToString(detailRow("keihi_kbn").trim))
            End Select

            ' The middle and right parts are built only when the detail has a non-blank common
            ' code; otherwise both stay empty.
            If Not Parse.ToString(detailRow("meisai_common_code")).Trim.Equals(String.Empty) Then
                Select Case Evdadex.Common.Utilities.GetMasterTypeOfCommonCode(Parse.ToString(detailRow("meisai_common_code")).Trim, True)
                    Case "M"       ''機械
                        ' Machine codes: a zero kadou_kbn1 gives the standard-time text; otherwise
                        ' the value is divided by ten, e.g. 85 gives " t=8.5", and the leading
                        ' space is trimmed when the work text is appended.
                        If Convert.ToDecimal(detailRow("kadou_kbn1").ToString()) = 0 Then
                            midTekiyo = "標準時間"
                        Else
                            midTekiyo = " t=" & (CDbl(detailRow("kadou_kbn1").ToString()) / 10)
                        End If
                        ' kadou_kbn3 values 0, 1 and 2 add fixed work labels, and any other value
                        ' is shown as a percentage surcharge, e.g. 20 gives "20％割増"; Integer.Parse
                        ' throws if the text is not an integer.
                        Select Case Integer.Parse(detailRow("kadou_kbn3").ToString())
                            Case 0
                                midTekiyo = Trim(midTekiyo) & " 標準作業"           ''標準
                            Case 1
                                midTekiyo = Trim(midTekiyo) & " 岩１作業"           ''岩１
                            Case 2
                                midTekiyo = Trim(midTekiyo) & " 岩２作業"           ''岩２
                            Case Else
                                midTekiyo = Trim(midTekiyo) & " " & detailRow("kadou_kbn3").ToString() & "％割増"    ''％割増
                        End Select
                    Case "R", "T"
                        ' Select Case takes the first match, so the listed coefficients get their
                        ' own labels before the general case; 1.55 always prints 1.500, any other
                        ' value besides 1 gets the generic labour label, and exactly 1 leaves the
                        ' middle part empty.
                        Select Case productivptCoefficient
                            Case Convert.ToDecimal("1.5")
                                midTekiyo = String.Format("夜間割増({0})", productivptCoefficient.ToString("0.000"))
                            Case Convert.ToDecimal("1.06")
                                midTekiyo = String.Format("時間外割増({0})", productivptCoefficient.ToString("0.000"))
                            Case Convert.ToDecimal("1.14")
                                midTekiyo = String.Format("時間外割増({0})", productivptCoefficient.ToString("0.000"))
                            Case Convert.ToDecimal("1.55")
                                midTekiyo = String.Format("夜間割増({0})", "1.500")
                            Case Is <> 1
                                midTekiyo = String.Format("労務割増({0})", productivptCoefficient.ToString("0.000"))
                        End Select
                    Case "Z"    ''資材
                        ' Material codes get a label only for coefficients 1.5 and 1.55.
                        Select Case productivptCoefficient
                            Case Convert.ToDecimal("1.5"), Convert.ToDecimal("1.55")
                                midTekiyo = "夜間割増"
                        End Select
                    Case Else
                        ' Other master types get labels without the coefficient value; unlisted
                        ' coefficients leave the middle part empty.
                        Select Case productivptCoefficient
                            Case CDec("1.5")
                                midTekiyo = "夜間割増"
                            Case CDec("1.06")
                                midTekiyo = "時間制約有"
                            Case CDec("1.14")
                                midTekiyo = "時間制約有"
                            Case CDec("1.55")
                                midTekiyo = "夜間時間制約有"
                        End Select
                End Select

                ' The right part is the common code, followed by "×", the rate in three decimals
                ' and the note when the rate is not 1, e.g. code C01, rate 0.5 and note A give
                ' "C01×0.500 A"; a rate of 1 gives the code, a space and the note.
                Dim keijyo_ritsu As Double = Parse.ToDouble(detailRow("keijyo_ritsu"))
                rightTekiyo = Parse.ToString(detailRow("meisai_common_code").trim)
                If keijyo_ritsu <> 1 Then
                    rightTekiyo = rightTekiyo & "×" & keijyo_ritsu.ToString("#0.000 ") & Parse.ToString(detailRow("bikou1")).Trim
                Else
                    rightTekiyo = rightTekiyo & " " & Parse.ToString(detailRow("bikou1")).Trim
                End If
            End If
            ' All three parts are always assigned, even when empty, which overwrites any earlier
            ' remark values on the entity.
            ent.Tekiyo1 = leftTekiyo                              ''摘要1
            ent.Tekiyo2 = midTekiyo                              ''摘要2
            ent.Tekiyo3 = rightTekiyo                              ''摘要3

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Fetches construction rows for _initData; the Using block disposes the operator even when the
    ''' query throws, and the error is logged before it is rethrown.
    ''' </summary>
    Private Function GetconstructionData() As DataTable
        Dim retTable As DataTable = Nothing

        Using dataOperator As New DocumentPrintDataOperator(DatabaseConnectionName)
            Try
                retTable = dataOperator.GetConstructionData(_initData)
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Using

        Return retTable
    End Function

    ''' <summary>
    ''' Same pattern as GetconstructionData, but for detail rows.
    ''' </summary>
    Private Function GetDetailData() As DataTable
        Dim retTable As DataTable = Nothing

        Using dataOperator As New DocumentPrintDataOperator(DatabaseConnectionName)
            Try
                retTable = dataOperator.GetDetailData(_initData)
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Using

        Return retTable

    End Function


    ''' <summary>
    ''' 使用するテーブル名取得関数
    ''' </summary>
    Private Function SetTableName(ByVal Category As Integer) As String
        Dim st_HeadTableName As String = String.Empty
        Dim st_TempPart As String = String.Empty
        Dim st_GetTablePart As String = String.Empty

        ' The category picks the suffix template; categories other than 1 to 5 and 7 match no
        ' case.
        Select Case Category
            Case 1       '見積ヘッダ
                st_TempPart = "{0}_HEADER"
            Case 2
                st_TempPart = "{0}_DETAILS"
            Case 3   '見積右の上側
                st_TempPart = "{0}_HEADERRIGHT"
            Case 4       '見積右の下側
                st_TempPart = "{0}_FOOTERRIGHT"
            Case 5         '見積フッダーのまとめ分
                st_TempPart = "{0}_FOOTERLEFT"
            Case 7         '見積フッダーのまとめ分
                st_TempPart = "{0}_FOOTERCENTER"
        End Select

        ' The change-table code picks the prefix, e.g. category 2 with First gives "KU_DETAILS".
        Select Case _initData.ChangeTableOfCommon
            Case ChangeTableCd.Mitsumori
                st_GetTablePart = "M"
            Case ChangeTableCd.First
                st_GetTablePart = "KU"
            Case ChangeTableCd.Change
                st_GetTablePart = "KK"
        End Select
        ' The composed name is passed to RemoveTable before it is returned, so each call has that
        ' side effect as well as returning the name.
        st_HeadTableName = String.Format(st_TempPart, st_GetTablePart)

        '消してるだけ 必要なし
        RemoveTable(st_HeadTableName)

        Return st_HeadTableName

    End Function

    ''' <summary>
    ''' Returns through ByRef the cost stores for the given change-table code; with Mitsumori the
    ''' choice depends on the combo box selection, and a code outside the three cases leaves both
    ''' arguments unchanged.
    ''' </summary>
    Private Sub ChangeUseTables(ByRef directConstructionCosts As Hashtable,
                                ByRef commonTemporaryConstruction As Dic3(Of String, String, Decimal),
                                ByVal changeTable As Integer)

        Try
            If changeTable = ChangeTableCd.Mitsumori Then
                ' With estimate tables, choosing the first construction uses set 1, and any other
                ' selection uses set 2.
                If FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.first Then
                    directConstructionCosts = _directConstructionCosts1 ''小計金額（直接工事費）
                    commonTemporaryConstruction = _commonTemporaryConstruction1 ''共通仮設費（率分）
                Else
                    directConstructionCosts = _directConstructionCosts2 ''小計金額（直接工事費）
                    commonTemporaryConstruction = _commonTemporaryConstruction2 ''共通仮設費（率分）
                End If

            ElseIf changeTable = ChangeTableCd.First Then
                directConstructionCosts = _directConstructionCosts1 ''小計金額（直接工事費）
                commonTemporaryConstruction = _commonTemporaryConstruction1 ''共通仮設費（率分）

            ElseIf changeTable = ChangeTableCd.Change Then
                directConstructionCosts = _directConstructionCosts2 ''小計金額（直接工事費）
                commonTemporaryConstruction = _commonTemporaryConstruction2 ''共通仮設費（率分）

            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 一般管理費の計算
    ''' </summary>
    ''' <param name="_directConstructionCosts">小計金額（直接工事費）</param>
    ''' <param name="disposalTargetAmount">処分費対象額</param>
    Private Function CulcGeneralManagementCostAmount(ByVal _directConstructionCosts As Hashtable, ByVal _commonTemporaryConstruction As Dic3(Of String, String, Decimal), _
                                                     ByVal disposalTargetAmount As Decimal, ByVal commonTempCost As Decimal, ByVal imageUpCost As Decimal, ByVal siteManagementCost As Decimal) As Decimal
        ' The base is the direct costs under keys "00", "02", "03", "05" and "10", plus the common
        ' temporary amounts for qualifying item keys, plus the four amounts passed in.
        Dim retValue As Decimal
        Dim directConstructionCost As Decimal = 0       '事業損失防止施設費、工事費一般管理及び（純）現場管理費以外、工事原価経費以外、再資源化等に要する費用
        Try
            Dim himokuDef As New DocumentPrintDefinition.Himoku
            For Each _himokuD As KeyValuePair(Of String, String) In himokuDef.n
                ' Item keys "E" and "F" are skipped; each other key is converted to a number, and
                ' only keys below 8 add their "00", "02", "03" and "05" entries.
                If (_himokuD.Key = "E" Or _himokuD.Key = "F") Then
                Else
                    ' 項目が８未満の場合に加算
                    If Int(_himokuD.Key) < 8 Then
                        directConstructionCost += _commonTemporaryConstruction(_himokuD.Key, "00") + _commonTemporaryConstruction(_himokuD.Key, "02") + _commonTemporaryConstruction(_himokuD.Key, "03") + _commonTemporaryConstruction(_himokuD.Key, "05")
                    End If
                End If
            Next
            ' Worked example: direct costs 100, 0, 20, 0 and 5 (125 in all), item sum 30,
            ' commonTempCost 10, imageUpCost 2, siteManagementCost 40 and disposal 3 give 210.
            retValue = _directConstructionCosts("00") + _directConstructionCosts("02") + _directConstructionCosts("03") + _directConstructionCosts("05") + _directConstructionCosts("10") + directConstructionCost + commonTempCost + imageUpCost + siteManagementCost + disposalTargetAmount
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

        Return retValue
    End Function

    ''' <summary>
    ''' 切り替え項目抽出
    ''' </summary>
    ''' <remarks>tk21020007</remarks>
    Private Function SetChangeItem(ByVal changeItem As String) As String
        ' Suppresses the change item while the first construction is selected and passes it
        ' through unchanged otherwise, so printed output shows change-only items only for change
        ' work.
        Dim retValue As String = String.Empty

        Try
            If FirstOrChangeComboBoxEx.SelectedValue = DocumentPrintDefinition.KoujiKbn.first Then
                retValue = ""
            Else
                retValue = changeItem
            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

        Return retValue
    End Function
    ''' <summary>
    ''' 宛名プルダウン
    ''' </summary>
    ''' <param name="pKbn">印字区分</param>
    ''' <remarks>tk21030002</remarks>
    Private Sub SetComboAtena(ByVal pKbn As String)
        ' Loads address names for the print kind; "0" fills Atena0ComboBoxEx and "1" fills
        ' Atena1ComboBoxEx, with AtenaNbr as the value and AtenaName as the display text.
        Dim dt As DataTable
        Using dataOperator As New C0210DataOperator(DatabaseConnectionName)
            Try
                dt = dataOperator.GetGetAtenaNameData(pKbn, String.Empty)
                ' Any other kind still runs the query but fills no combo box.
                Select Case pKbn
                    Case "0"
                        Atena0ComboBoxEx.SetListItems(dt, "AtenaNbr", "AtenaName", True)
                    Case "1"
                        Atena1ComboBoxEx.SetListItems(dt, "AtenaNbr", "AtenaName", True)
                End Select
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Using
    End Sub

#End Region
#Region "指定の文字列の数切り捨て"
    Private Sub HasuCheckBoxEx1_CheckedChanged(sender As Object, e As EventArgs) Handles HasuCheckBoxEx1.CheckedChanged
    End Sub
#End Region

End Class
End Namespace
