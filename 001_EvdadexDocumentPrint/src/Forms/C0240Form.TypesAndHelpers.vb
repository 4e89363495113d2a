' Supports the C0240 form with helpers that load construction and detail data through a data
' operator, name output tables, and pick which cost tables to use. They also add up the general
' management cost base, fill the address combo boxes, and append breakdown detail rows. For each
' expense detail, AdditionSekoUchiawakeData finds the matching title row and skips excluded or
' already-present rows. It then has EditSekouUchiwakeDetailData fill a ConstructionDetailEntity,
' which calls EditTekiyoColumn for the remark text, and passes the entity to
' SetUchiwakeDetailData. The helpers share the form's _initData, the two sets of cost tables,
' _workExpensesBasic and the first-or-change combo selection.
Imports Evdadex.Common
Imports Tortalix.Standard
Imports Tortalix.Standard.CommonFunctions
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities.Parse
Imports Tortalix.Standard.Utilities.Data
Imports Tortalix.Standard.Utilities
Imports Evdadex.DocumentPrint.Definition.DocumentPrintDefinition
Imports Tortalix.Standard.Data.DataOperatorBase
Imports Evdadex.Common.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Entities.DocumentPrintEntity
Imports Evdadex.Common.DocumentPrint.DocumentPrintFunctions
Imports Evdadex.Common.DocumentPrint.DocumentPrintDataPrincipal

Namespace Forms
    Partial Public Class C0240Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

        ''' <summary>コンボボックス一覧取得形状体</summary>
        Private Structure ComboboxListTargets
            ''' <summary>対象コントロール</summary>
            Public TargetControl As Tortalix.Standard.Controls.ComboBoxEx
            ''' <summary>空白行挿入有無（省略可）</summary>
            Public IsInsertBlank As Boolean
            ''' <summary>一件目の値（省略可）</summary>
            Public FirstValue As String
            ''' <summary>一件目の表示項目（省略可）</summary>
            Public FirstDisplay As String
            ''' <summary>コンストラクタ</summary>
            Public Sub New(ByRef targetControl As Tortalix.Standard.Controls.ComboBoxEx, Optional isInsertBlank As Boolean = False,
                           Optional firstValue As String = "", Optional firstDisplay As String = "")
                ' Optional arguments default to no blank row and an empty first value and display
                ' text.
                Me.TargetControl = targetControl
                Me.IsInsertBlank = isInsertBlank
                Me.FirstValue = firstValue
                Me.FirstDisplay = firstDisplay
            End Sub
        End Structure

        ''' <summary>工事割印刷画面帳票区分</summary>
        ''' <remarks></remarks>
        Private Enum ReportKbn
            ''' <summary>合併積算</summary>
            Gsekisan = 1
            ''' <summary>合併積算ベース</summary>
            GsekisanBase = 2
            ''' <summary>内訳C</summary>
            UchiwakeC = 3
            ''' <summary>内訳P</summary>
            UchiwakeP = 4
        End Enum

        ''' <summary>工事割共通項目</summary>
        ''' <remarks></remarks>
        Private Structure C0240UtiwakeField
            ''' <summary>見積書日付</summary>
            Public Const OutputDate As String = "Date"
        End Structure


        ''' <summary>工種明細項目</summary>
        ''' <remarks></remarks>
        Private Enum KoukuDataGridViewRowNo As Integer
            ''' <summary> 工種明細分項目数</summary>
            AreaName = 0
            ''' <summary>
            ''' Values run from 0 to 25 without gaps, so each member can serve directly as a
            ''' zero-based row position.
            ''' </summary>
            KousyuName = 1
            AreaHosei = 2
            ImageUp = 3
            AllChoku = 4
            DisposalCostEtc = 5
            CommonTemporaryCostExempt = 6
            CommonTemporaryConstructionFieldManagementFeeExempt = 7
            FieldManagementGenenalManagementCostsNotCovered = 8
            ExcludedFromExpenses = 9
            PipeMaterialsCosts = 10
            FreeLoanMachineValuation = 11
            SuppliesCosts = 12
            SuppliesCosts_PurchaseCostsSuchAsFigures = 13
            SuppliesCosts_OpticalCable = 14
            JigyoSonsituBousiSisetuHi = 15
            JigyoGenIppanGai = 16
            JigyoKeihiGai = 17
            JigyoSikyuHinHi = 18
            Other = 19
            OtherSyobunHi = 20
            OtherGenbaKanrihiTaisyoGai = 21
            OtherKeihiTaisyoGai = 22
            OtherSikyu = 23
            OtherIkkatuKeijyoPrice = 24
            ''' <summary>
            ''' SuppliesCosts_Special comes last at 25 rather than beside the other SuppliesCosts
            ''' members, so a row's position follows its number, not its grouping.
            ''' </summary>
            SuppliesCosts_Special = 25
        End Enum

        ''' <summary> 単価比率 </summary>
        ''' <remarks></remarks>
        Friend Structure ConstantWord
            ''' <summary>
            ''' Label text and its allowed-range wording for the unit price ratio.
            ''' </summary>
            Public Const TankaRate As String = "単価比率"
            Public Const More01 As String = "0.1以上9.999以下"
        End Structure

#Region "Class"
        ''' <summary>帳票共通項目</summary>
        ''' <remarks></remarks>
        Private Structure FooterField
            ''' <summary>
            ''' Key names for the shared report footer fields.
            ''' </summary>
            Public Const font As String = "font"
            Public Const fontSize As String = "fontSize"
            Public Const tankaYmd As String = "tankaYmd"
            Public Const kakakuYmd As String = "kakakuYmd"
            Public Const hiRitu As String = "hiRitu"
            Public Const page As String = "page"
            Public Const tekiyo As String = "tekiyo"
        End Structure
#End Region

        ''' <summary>見出しタイトル 帳票見出し行用</summary>
        ''' <remarks></remarks>
        Private Structure ReportCellTitle
            ''' <summary>
            ''' Header cell texts for the report heading row; Title12 to Title16 use full-width
            ''' digits.
            ''' </summary>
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

        ''' <summary>工事割データ取得処理</summary>
        ''' <returns>データテーブル</returns>
        Private Function GetconstructionData() As DataTable
            ' Errors are logged and rethrown, so a failure never comes back as Nothing; a Nothing
            ' result can only come from the operator itself.
            Dim dt As DataTable = Nothing

            ' Using disposes the data operator even when the rethrow leaves the block.
            Using dataOperator As New DataOperators.DocumentPrintDataOperator(DatabaseConnectionName)
                Try
                    dt = dataOperator.GetConstructionData(_initData)
                Catch ex As Exception
                    Logger.WriteError(ex)
                    Throw ex
                End Try
            End Using

            Return dt
        End Function

        ''' <summary>工事割工種明細データ取得処理</summary>
        ''' <returns>データテーブル</returns>
        Private Function GetDetailData() As DataTable
            ' Same pattern as GetconstructionData, reading the detail rows for the same _initData.
            Dim dt As DataTable = Nothing

            Using dataOperator As New DataOperators.DocumentPrintDataOperator(DatabaseConnectionName)
                Try
                    dt = dataOperator.GetDetailData(_initData)
                Catch ex As Exception
                    Logger.WriteError(ex)
                    Throw ex
                End Try
            End Using

            Return dt
        End Function

        ''' <summary>テーブル切り分けの処理</summary>
        ''' <param name="Category">フラグ　１（見積）、２（変更）、３（内訳） </param>
        ''' <returns>切り分け処理されたテーブル名</returns>
        Private Function SetTableName(Category As Integer) As String
            ' Builds a table name from a suffix chosen by Category and a prefix chosen by the
            ' form's change-table setting; for example, Category 2 with ChangeTableCd.First gives
            ' "KU_DETAILS".
            Dim reName As String = String.Empty
            Dim findName As String = String.Empty
            Dim formatName As String = String.Empty

            ' Only categories 1 to 5 and 7 select a suffix pattern; category 6 or any other value
            ' matches no case.
            Select Case Category
                Case 1
                    findName = "{0}_HEADER"
                Case 2
                    findName = "{0}_DETAILS"
                Case 3
                    findName = "{0}_HEADERRIGHT"
                Case 4
                    findName = "{0}_FOOTERRIGHT"
                Case 5
                    findName = "{0}_FOOTERLEFT"
                Case 7
                    findName = "{0}_FOOTERCENTER"
            End Select

            ' Estimates use "M", first construction uses "KU" and changes use "KK"; an unknown
            ' setting adds no prefix.
            Select Case _initData.ChangeTableOfCommon
                Case ChangeTableCd.Mitsumori
                    formatName = "M"
                Case ChangeTableCd.First
                    formatName = "KU"
                Case ChangeTableCd.Change
                    formatName = "KK"
                Case Else
                    'Do nothing
            End Select

            reName = String.Format(findName, formatName)
            'テーブルが存在する場合
            RemoveTable(reName)
            ' RemoveTable runs for the name on every call before it is returned, so callers
            ' receive the name only after that step.
            Return reName
        End Function

        ''' <summary>工事割・作業雑費に切り替えて設定する処理</summary>
        ''' <returns>工事割・作業雑費</returns>
        Private Sub ChangeUseTables(ByRef directConstructionCosts As Hashtable, ByRef commonTemporaryConstruction As Dic3(Of String, String, Decimal), changeTable As Integer)
            ' Points the caller's two variables (passed ByRef) at the form's first or second set
            ' of cost tables. For an estimate, the first-or-change combo decides: KoujiKbn.first
            ' picks set 1 and anything else picks set 2. First always picks set 1 and Change
            ' always picks set 2; any other code leaves the caller's variables as they were.
            Try
                If changeTable = C0240Form.ChangeTableCd.Mitsumori Then
                    If (Me.FirstOrChangeComboBoxEx.SelectedValue = KoujiKbn.first) Then
                        directConstructionCosts = _directConstructionCosts1
                        commonTemporaryConstruction = _commonTemporaryConstruction1
                    Else
                        directConstructionCosts = _directConstructionCosts2
                        commonTemporaryConstruction = _commonTemporaryConstruction2
                    End If
                ElseIf changeTable = C0240Form.ChangeTableCd.First Then
                    directConstructionCosts = _directConstructionCosts1
                    commonTemporaryConstruction = _commonTemporaryConstruction1
                ElseIf changeTable = C0240Form.ChangeTableCd.Change Then
                    directConstructionCosts = _directConstructionCosts2
                    commonTemporaryConstruction = _commonTemporaryConstruction2
                End If
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub

        ''' <summary>一般管理費額の計算処理</summary>
        ''' <returns>一般管理費額</returns>
        Private Function CulcGeneralManagementCostAmount(_directConstructionCosts As Hashtable, _commonTemporaryConstruction As Dic3(Of String, String, Decimal),
            disposalTargetAmount As Decimal, commonTempCost As Decimal, imageUpCost As Decimal, siteManagementCost As Decimal) As Decimal

            ' Sums the base amount for general management cost from direct costs, part of the
            ' common temporary costs and the four amounts passed in.
            Dim retAmount As Decimal
            Dim surfaceTreatmentConstructionCost As Decimal = 0
            Dim workExpensesClassification As New Definition.DocumentPrintDefinition.Himoku
            Try
                ' Iterates the key/value pairs of the Himoku instance's n member; keys E and F are
                ' skipped before the numeric test.
                For Each data As KeyValuePair(Of String, String) In workExpensesClassification.n
                    ' “E（表面処理工事費）”と”F（伐採工事費）”を除く合計
                    If (data.Key = "E" Or data.Key = "F") Then Continue For
                    ' Keys whose integer value is below 8 add their "00", "02", "03" and "05"
                    ' entries; for key "3" with 10, 0, 5 and 1, 16 is added.
                    If Int(data.Key) < 8 Then
                        surfaceTreatmentConstructionCost += _commonTemporaryConstruction(data.Key, "00") +
                                            _commonTemporaryConstruction(data.Key, "02") +
                                            _commonTemporaryConstruction(data.Key, "03") +
                                            _commonTemporaryConstruction(data.Key, "05")

                    End If
                Next
                ' Example: direct costs 00=100, 02=20, 03=0, 05=5, 10=10 give 135; adding a
                ' surface total of 40, common 30, image-up 5, site 50 and disposal 10 gives 270.
                retAmount = _directConstructionCosts("00") + _directConstructionCosts("02") + _directConstructionCosts("03") +
                            _directConstructionCosts("05") + _directConstructionCosts("10") + surfaceTreatmentConstructionCost +
                            commonTempCost + imageUpCost + siteManagementCost + disposalTargetAmount

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

            Return retAmount
        End Function

        ''' <summary>
        ''' Returns an empty string when the combo selects first construction and otherwise the
        ''' given text, so change-only items appear only in change output.
        ''' </summary>
        Private Function SetChangeItem(changeItem As String) As String
            Dim returnValue As String = String.Empty
            Try
                If Me.FirstOrChangeComboBoxEx.SelectedValue = KoujiKbn.first Then
                    returnValue = ""
                Else
                    returnValue = changeItem
                End If
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
            Return returnValue
        End Function

        ''' <summary>
        ''' Loads address names for pKbn and binds them to Atena0ComboBoxEx for "0" or
        ''' Atena1ComboBoxEx for "1"; any other value fetches the data but binds nothing.
        ''' </summary>
        Private Sub SetComboAtena(pKbn As String)
            Dim dt As DataTable
            Dim oDataOperator As New DataOperators.C0210DataOperator(DatabaseConnectionName)
            Try
                ' 宛名コンボボックス情報取得
                dt = oDataOperator.GetGetAtenaNameData(pKbn, String.Empty)

                ' コンボボックスにバインド
                Select Case pKbn
                    Case "0"

                        Me.Atena0ComboBoxEx.SetListItems(dt, "AtenaNbr", "AtenaName", True)
                    Case "1"
                        Me.Atena1ComboBoxEx.SetListItems(dt, "AtenaNbr", "AtenaName", True)
                End Select

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            Finally
                ' The operator is disposed in Finally, so it is released on both success and
                ' error.
                If Not oDataOperator Is Nothing Then
                    oDataOperator.Dispose()
                End If
            End Try
        End Sub


        ''' <summary>工事割内訳情報追加処理</summary>
        ''' <param name="data">元データ</param>
        ''' <param name="commonCode">共通コード</param>
        ''' <param name="combinationText">対話組合せキー</param>
        ''' <param name="quantity">数量</param>
        ''' <param name="breakdownTitleData">内訳タイトルデータ</param>
        ''' <param name="breakdownDetailData">内訳詳細データ</param>
        Private Sub AdditionSekoUchiawakeData(ByRef data As DataTable, commonCode As String, combinationText As String,
             quantity As Double, breakdownTitleData As DataTable, breakdownDetailData As DataTable, workAreaOp As Integer)

            ' Uses only the first title row matching the common code and dialogue combination;
            ' without a title row, nothing is added.
            Try
                '検索条件生成
                Dim filter As String = String.Format("{0} = '{1}' And {2} = '{3}'", "common_code", commonCode,
                                                     "taiwa_kumiawase", combinationText)
                Dim drTitles As DataRow() = breakdownTitleData.[Select](filter)

                If IsNull(drTitles) OrElse drTitles.Count <= 0 Then
                    Return
                End If

                '内訳ID
                filter = String.Format("{0} = {1}", "uchiwake_id", Parse.ToInteger(drTitles(0)("uchiwake_id")))

                ' The detail rows are those sharing the title row's uchiwake_id; with none, the
                ' method returns without changes.
                Dim drDetails As DataRow() = breakdownDetailData.[Select](filter)

                If IsNull(drDetails) OrElse drDetails.Count <= 0 Then
                    Return
                Else

                    For Each drDetail As DataRow In drDetails
                        Dim expClass As String = Parse.ToString(drDetail("keihi_kbn")).Trim
                        ' Details whose trimmed expense class is 10000000 or 10110000 are skipped
                        ' entirely.
                        If MatchingValues(expClass,
                            "10000000",
                            "10110000",
                            "10000000"
                            ) Then
                        Else
                            ' A detail is added only if data holds no row with the same
                            ' SyubetsuNbr, TaiwaKumiawase and KeihiKbn, so repeated calls do not
                            ' add the same expense class twice for one combination.
                            Dim filterStr As String = String.Format("{0} = '{1}' And {2} = '{3}'", "SyubetsuNbr", commonCode, "TaiwaKumiawase", combinationText)


                            Dim isExistedFlag As Boolean = False

                            Dim dataRows = data.Select(filterStr)

                            If Not IsNull(dataRows) AndAlso dataRows.Count > 0 Then

                                For Each drData As DataRow In dataRows
                                    If expClass = Parse.ToString(drData("KeihiKbn")).Trim Then
                                        isExistedFlag = True
                                        Exit For
                                    End If
                                Next

                                If isExistedFlag Then
                                    Continue For
                                End If
                            End If

                            ' The fresh entity is filled by EditSekouUchiwakeDetailData and then
                            ' handed to SetUchiwakeDetailData with the same work area.
                            Dim ent As New ConstructionDetailEntity()

                            EditSekouUchiwakeDetailData(quantity, drTitles(0), drDetail, ent, workAreaOp, data)

                            SetUchiwakeDetailData(ent, data, workAreaOp)
                        End If
                    Next
                End If
            Catch ex As Exception
                ' Throw without an argument rethrows the original exception; this method does not
                ' log it itself.
                Throw
            End Try
        End Sub

        ''' <summary>工種内訳の明細データの編集処理</summary>
        Private Sub EditSekouUchiwakeDetailData(quantity As Double, titleRow As DataRow, detailRow As DataRow, _
            ByRef ent As ConstructionDetailEntity, workAreaOp As Integer, data As DataTable)

            Try
                ' Every entity built here is flagged as breakdown detail data, with indent 6 and
                ' KousyuNbr 6.
                ent.BreakdownDetailDataFlag = 1 ' 内訳詳細データ
                ' インデント(6)
                ent.Indent = 6
                ' Row number packs the ids: uchiwake_id 12 and uchiwake_shosai_id 3 give 12*10000
                ' + 3*100 + 1 = 120301.
                ent.Nbr = Parse.ToInteger(detailRow("uchiwake_id")) * 10000 + Parse.ToInteger(detailRow("uchiwake_shosai_id")) * 100 + 1
                ent.KousyuNbr = 6

                ' 品目
                ent.Himoku1 = detailRow("meisyo").ToString()
                ' 規格
                ent.Himoku2 = detailRow("kikaku").ToString()
                ' 摘要
                ent.Himoku3 = detailRow("tekiyo").ToString()
                ' 単位
                ent.Tani = detailRow("tani_name").ToString()
                ' 経費区分
                ent.KeihiKbn = detailRow("keihi_kbn").ToString()
                ' 種別番号
                ent.SyubetsuNbr = detailRow("meisai_common_code").ToString()
                ' 対話組合せ
                ent.TaiwaKumiawase = detailRow("taiwa_kumiawase").ToString()
                ' The work-area key is padded to two digits (3 becomes "03"); remarks are built
                ' only when OutputTekiyo is False, otherwise Tekiyo1 to Tekiyo3 are left
                ' untouched.
                If Not _workExpensesBasic(workAreaOp.ToString.PadLeft(2, "0")).OutputTekiyo Then
                    ' 出力摘要に「しない」の場合、摘要の設定を行わない
                    EditTekiyoColumn(titleRow, detailRow, ent)
                End If

                ' 数量
                ent.Volume1 = quantity
                ' 単価
                Dim tanka As Double = Parse.ToDouble(detailRow("kingaku")) / Parse.ToDouble(titleRow("suryo"))
                ' Unit price is the detail amount divided by the title quantity; kingaku 5000 over
                ' suryo 2 gives 2500, and with quantity 3 Kingaku1 becomes 7500.
                ent.Tanka1 = tanka.ToString()
                ent.Kingaku1 = tanka * quantity

                ' 見積単位数量
                ent.Volume2 = String.Empty
                ' 見積単位金額（単価）
                ent.Tanka2 = String.Empty
                ' 見積単位金額（金額）
                ent.Kingaku2 = String.Empty

                'RowNbrが存在する場合
                If ent.Nbr > 10000 Then
                    ' Probes data for an existing Nbr and steps up by one until a free number is
                    ' found; if 120301 is taken, 120302 is tried. Only numbers above 10000 are
                    ' probed, which holds whenever uchiwake_id is at least 1.
                    Dim isExit As Boolean = False
                    Do
                        Dim filter As String = String.Format("{0}={1}", "Nbr", ent.Nbr)
                        Dim exitRows As DataRow() = data.Select(filter)

                        If IsNull(exitRows) OrElse exitRows.Count = 0 Then
                            isExit = True
                        Else
                            ent.Nbr += 1
                        End If
                    Loop While Not isExit
                End If
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
        End Sub

        ''' <summary>工種内訳の摘要項目の規則：Tekiyo1十Tekiyo2十Tekiyo3 =【作業時間：摘要「1」】+ 【Ｒの場合労務割増：摘要「2」】+【保守対象名／規格／摘要：摘要「3」】 </summary>
        ''' <param name="ent">工種構成物データエンティティ</param>
        Private Sub EditTekiyoColumn(titleRow As DataRow, detailRow As DataRow, ByRef ent As ConstructionDetailEntity)
            Dim tekiyo1 As String = String.Empty
            Dim tekiyo2 As String = String.Empty
            Dim tekiyo3 As String = String.Empty
            Try
                ' The title row's labour rate (roumu) decides the surcharge text for the R, T and
                ' Z branches and the default branch.
                Dim tempRat As Decimal = Parse.ToDecimal(titleRow("roumu"))
                ' 経費区分
                Select Case (Parse.ToString(detailRow("keihi_kbn")).Trim)
                    ' For these four expense classes, Tekiyo1 is an apostrophe plus the line
                    ' number padded to four digits ("'0007"); other classes use the padded detail
                    ' id, a space and the division name.
                    Case "10000000", "70000000", "10110000", "70110000"
                        tekiyo1 = "'" + detailRow("meisai_gyo_nbr").ToString.PadLeft(4, "0")
                    Case Else
                        tekiyo1 = Parse.ToString(detailRow("uchiwake_shosai_id")).PadLeft(4, "0") & " " & ExpensesDivisions.GetDivisionName(Parse.ToString(detailRow("keihi_kbn").trim))
                End Select

                ' 共通コードを指定しない場合 を除外する
                If Not Parse.ToString(detailRow("meisai_common_code")).Trim.Equals(String.Empty) Then
                    ' The master type derived from the detail's common code chooses how Tekiyo2 is
                    ' built.
                    Select Case Evdadex.Common.Utilities.GetMasterTypeOfCommonCode(Parse.ToString(detailRow("meisai_common_code")).Trim, True)
                        Case "M"
                            ' A kadou_kbn1 of zero gives the standard-time text; otherwise the
                            ' value is divided by 10, so 25 gives " t=2.5".
                            If Convert.ToDecimal(detailRow("kadou_kbn1").ToString) = 0 Then
                                tekiyo2 = "標準時間"
                            Else
                                tekiyo2 = " t=" & detailRow("kadou_kbn1").ToString / 10
                            End If

                            ' Trim drops the leading space before the work text is appended; 0 to
                            ' 2 add fixed texts, and any other value adds itself with a percent
                            ' surcharge, e.g. 20 gives "t=2.5 20％割増".
                            Select Case Integer.Parse(detailRow("kadou_kbn3").ToString)
                                Case 0
                                    tekiyo2 = Trim(tekiyo2) & " 標準作業"
                                Case 1
                                    tekiyo2 = Trim(tekiyo2) & " 岩１作業"
                                Case 2
                                    tekiyo2 = Trim(tekiyo2) & " 岩２作業"
                                Case Else
                                    tekiyo2 = Trim(tekiyo2) & " " & detailRow("kadou_kbn3").ToString & "％割増"
                            End Select
                        Case "R", "T"
                            ' Select Case takes the first match, so 1.5, 1.06, 1.14 and 1.55 get
                            ' their own texts, with 1.55 shown as 1.500. Any other rate except 1
                            ' gives a general surcharge, e.g. 1.2 gives "労務割増(1.200)", and a rate
                            ' of exactly 1 leaves Tekiyo2 empty.
                            Select Case tempRat
                                Case Convert.ToDecimal("1.5")
                                    tekiyo2 = String.Format("夜間割増({0})", tempRat.ToString("0.000"))
                                Case Convert.ToDecimal("1.06")
                                    tekiyo2 = String.Format("時間外割増({0})", tempRat.ToString("0.000"))
                                Case Convert.ToDecimal("1.14")
                                    tekiyo2 = String.Format("時間外割増({0})", tempRat.ToString("0.000"))
                                Case Convert.ToDecimal("1.55")
                                    tekiyo2 = String.Format("夜間割増({0})", "1.500")
                                Case Is <> 1
                                    tekiyo2 = String.Format("労務割増({0})", tempRat.ToString("0.000"))
                            End Select

                        Case "Z"
                            ' For type Z, only rates 1.5 and 1.55 produce text, and it carries no
                            ' rate figure.
                            If tempRat = Convert.ToDecimal("1.5") Or tempRat = Convert.ToDecimal("1.55") Then
                                tekiyo2 = "夜間割増"
                            End If

                        Case Else
                            ' 労務費割増率の設定
                            Select Case tempRat
                                Case CDec("1.5")
                                    tekiyo2 = "夜間割増"
                                Case CDec("1.06")
                                    tekiyo2 = "時間制約有"
                                Case CDec("1.14")
                                    tekiyo2 = "時間制約有"
                                Case CDec("1.55")
                                    tekiyo2 = "夜間時間制約有"
                            End Select
                    End Select

                    ' Tekiyo3 starts with the common code; a keijyo_ritsu other than 1 adds "×"
                    ' and the rate in "#0.000 " format (trailing space included), so code C12 with
                    ' rate 0.5 and note N gives "C12×0.500 N".
                    Dim rat As Double = Parse.ToDouble(detailRow("keijyo_ritsu"))
                    tekiyo3 = Parse.ToString(detailRow("meisai_common_code").trim)
                    If rat <> 1 Then
                        tekiyo3 = tekiyo3 & "×" & rat.ToString("#0.000 ") & Parse.ToString(detailRow("bikou1")).Trim
                    Else
                        tekiyo3 = tekiyo3 & " " & Parse.ToString(detailRow("bikou1")).Trim
                    End If
                End If
                ' When the common code is blank, only Tekiyo1 is filled and Tekiyo2 and Tekiyo3
                ' are set empty.
                ent.Tekiyo1 = tekiyo1
                ent.Tekiyo2 = tekiyo2
                ent.Tekiyo3 = tekiyo3

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub

#Region "Enum"

        ''' <summary>
        ''' 設定切り替え条件 CHANGE_OF_TABLE
        ''' </summary>
        Private Enum ChangeTableCd As Integer
            ''' <summary>0：見積</summary>
            Mitsumori = 0
            ''' <summary>1： 工事割</summary>
            First = 1
            ''' <summary>2：工事割変更</summary>
            Change = 2
        End Enum

#End Region

    End Class
End Namespace
