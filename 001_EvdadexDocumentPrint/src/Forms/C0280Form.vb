' Turns one construction's detail rows into Excel detail reports, laid out according to the print
' class chosen in PrintKbnComboBoxEx. ReportPrint empties the shared TEMPDETAIL table, loads
' construction rows into _baseConstraction, and reads the direct (ChangeTableOfCommon 1) and
' indirect (2) detail rows. Heading rows become 'L1' to 'L3' rows; level-6 rows are either priced
' directly or expanded through breakdown tables by the recursive SearchTsumiage, SearchPackage and
' SearchShareSet. Class 1 groups TEMPDETAIL by report kbn into one multi-output workbook, while
' classes 2 to 4 build WK_KU/WK_KK tables down to a heading depth and merge them into one KU
' workbook.
Imports Tortalix.Standard
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Common.DataOperators
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.Common.Entities
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Operation

Namespace Forms

    ''' <summary>
    ''' State is shared through fields rather than passed along. _initData and _baseConstraction(0)
    ''' supply keys and construction flags. _tempDetail collects every generated row. _dataSortNo
    ''' and _dataKbn carry classification between calls, and _checkSyubetsu signals an aborted run.
    ''' Methods that read these fields assume ReportPrint has already filled them in its fixed
    ''' order.
    ''' </summary>
    Public Class C0280Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "Enums"
        ''' <summary>
        ''' These values are compared with PrintKbnComboBoxEx.SelectedValue, whose items come from
        ''' the code master in SetComboBoxListItems. "1" produces the grouped summary through
        ''' ChangeTableNameOutputReport. "2", "3" and "4" produce the heading layout, and
        ''' ReportPrint passes 1, 2 or 3 as the direct table's compLevel.
        ''' </summary>
        Friend Structure PrintKbn

            ''' <summary>出力レベル 1</summary>
            Public Const AllSum As String = "1"
            ''' <summary>出力レベル 1, 2</summary>
            Public Const Kosyu1 As String = "2"
            ''' <summary>出力レベル 1, 2, 3</summary>
            Public Const Kosyu2 As String = "3"
            ''' <summary>出力レベル 1, 2, 3, 4</summary>
            Public Const Kosyu3 As String = "4"
        End Structure

        ''' <summary>
        ''' These are the column names of the single-row footer table that MakeReportDataFooterLeft
        ''' adds for each report kbn. The font, size and unit-price date columns are filled from
        ''' these constants, and the remaining columns are named inline there.
        ''' </summary>
        Private Structure FooterField

            Public Const font As String = "font"
            Public Const fontSize As String = "fontSize"
            Public Const tankaYmd As String = "tankaYmd"
            Public Const kakakuYmd As String = "kakakuYmd"
            Public Const hiRitu As String = "hiRitu"
        End Structure

        ''' <summary>
        ''' These are the TEMPDETAIL column names as created in OutputDetailColumns.
        ''' SetReportTableItem and the sort string in ChangeTableNameOutputReportComp index rows by
        ''' them, so renaming a column means changing OutputDetailColumns, these constants and every
        ''' literal column name used in the filters.
        ''' </summary>
        Private Structure UtiwakeFieldC0280


            Public Const DirectOrCommon As String = "DirectOrCommon"
            Public Const SortNo As String = "SortNo"
            Public Const DKbn As String = "DKbn"
            Public Const CommonCode As String = "CommonCode"
            Public Const SumVolume As String = "SumVolume"
            Public Const SumKingaku As String = "SumKingaku"
            Public Const KousyuNbr As String = "KousyuNbr"
            Public Const Roumu As String = "Roumu"
            Public Const KadouKbn1 As String = "KadouKbn1"
            Public Const KadouKbn2 As String = "KadouKbn2"
            Public Const KadouKbn3 As String = "KadouKbn3"
            Public Const KadouKbn4 As String = "KadouKbn4"
            Public Const TeikyoMoto As String = "TeikyomotoCode"
        End Structure

        ''' <summary>
        ''' These are the name parts of the report tables. Detail, header and bottom tables are
        ''' named '&lt;kbn&gt;_DETAILS', '&lt;kbn&gt;_HEADER' and '&lt;kbn&gt;_BOTTOMS', so report
        ''' kbn Z yields Z_HEADER, Z_DETAILS and Z_BOTTOMS.
        ''' </summary>
        Private Structure ReportTableName

            Public Const Head As String = "_HEADER"
            Public Const Detail As String = "_DETAILS"
            Public Const Bottoms As String = "_BOTTOMS"
            Public Const HeaderRight As String = "HEADERRIGHT"
            Public Const FooterLeft As String = "FOOTERLEFT"
        End Structure

        ''' <summary>
        ''' OutputReportDataToWork stores these values as SortNo, and the class-1 summary sorts
        ''' TEMPDETAIL first on SortNo. That column is a String, so the view orders the numbers as
        ''' text: User (10) sorts before MarketPrice (2), and Material (1) comes first.
        ''' </summary>
        Private Enum WkSordOrder
            Material = 1
            MarketPrice = 2
            Roumu = 3
            Machine = 4
            Supply = 5
            SPack = 6
            UnitPrice = 7
            SharedPrice = 8
            Standard = 9
            User = 10
        End Enum

#End Region

#Region "Private Fields"

        ''' <summary>初期処理用</summary>
        Private _reportData As New DataSet
        ''' <summary>
        ''' The caller hands this entity over in SettingInitializeData. OutputAllKousyuList switches
        ''' its ChangeTableOfCommon between 1 and 2, and SetReportTableItem copies the current value
        ''' into DirectOrCommon on every row it builds. That column is how the later layouts tell
        ''' direct rows from indirect ones.
        ''' </summary>
        Private _initData As DocumentPrintEntity = Nothing
        Private _reportKbn As Integer = 0
        ''' <summary>
        ''' The report kbn and sort number are fields, not locals, and OutputReportDataToWork
        ''' assigns them. A leaf whose common code matches none of its branches and does not start
        ''' with '#' therefore keeps the kbn and sort number from the previous call.
        ''' </summary>
        Private _dataKbn As String
        ''' <summary>工事レベルデータ</summary>
        Private _baseConstraction As New List(Of DirectBaseConstructionDataEntity)
        ''' <summary>SortNo</summary>
        Private _dataSortNo As Integer = 0
        ''' <summary>
        ''' This DataSet holds the TEMPDETAIL table. The table is added once in InitializeLocalForm
        ''' and is never removed, so its rows must be emptied at the start of each ReportPrint.
        ''' </summary>
        Private _tempData As New DataSet
        ''' <summary>
        ''' This is the working table for every generated row. Each report table is made from it
        ''' with Clone, so each starts with the same schema and with the table name TEMPDETAIL until
        ''' it is renamed.
        ''' </summary>
        Private _tempDetail As New DataTable(TempDetail)
        ''' <summary>
        ''' SetDirectCostDetail sets this flag when a level-6 row lacks its syubetsu code.
        ''' ReportPrint resets it before each run and checks it only after both the direct and the
        ''' indirect pass.
        ''' </summary>
        Private _checkSyubetsu As Boolean = False

        ''' <summary>
        ''' Class-Z codes listed here are skipped. OutputReportDataSort, SearchTsumiage,
        ''' SearchPackage and SearchShareSet write no row for them, so their amounts appear in no
        ''' TEMPDETAIL total.
        ''' </summary>
        Private ReadOnly SundryExpensesCodeALL As String() = New String() {"Z00000000000110", "Z00000000000210", "Z00000000000310", "Z00000000000710",
                      "Z00000000001010", "Z00000000002010", "Z00000000003010", "Z00000000004010", "Z00000000005010"}

#End Region

#Region "Constants"

        Private Const ReportDataSetName As String = "REPORTDATASET"

        ''' <summary>
        ''' Excelのフォント
        ''' </summary>
        Private Const FontName As String = "ＭＳ 明朝"

        ''' <summary>
        ''' Excelのフォントサイズ
        ''' </summary>
        Private Const FontSize As Integer = 10

        ''' <summary>一時用データセットテーブル名</summary>
        Private Const TempDetail As String = "TEMPDETAIL"

#End Region

#Region " Protected Methods "

        ''' <exclude/>
        Protected Overrides Sub InitializeForm()

            ' The base initialisation runs first. InitializeLocalForm then reads
            ' _initData.WorkKubun and the database connection name, and catches and shows any
            ' failure itself instead of throwing.
            MyBase.InitializeForm()
            ' 独自の初期化処理を記述
            InitializeLocalForm()
        End Sub

        ''' <exclude/>
        Protected Overrides Sub SettingInitializeData()

            ' With no InitializeData, _initData stays Nothing, and InitializeLocalForm fails on
            ' its first use of it. DirectCast throws InvalidCastException if the object is not a
            ' DocumentPrintEntity.
            If MyBase.InitializeData IsNot Nothing Then

                Me._initData = DirectCast(MyBase.InitializeData, DocumentPrintEntity)

            End If

        End Sub

        ''' <exclude/>
        Protected Overrides Sub SettingComponents()

        End Sub

#End Region

#Region "Private Methods"

        Private Sub CloseButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CloseButton.Click

            ' Closing discards TEMPDETAIL and all collected report data, because they live only in
            ' this form's fields.
            Me.Close()

        End Sub

        Private Sub PrintButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PrintButton.Click

            Try
                ' Exceptions rethrown anywhere inside ReportPrint end up here and are shown to the
                ' user. The progress screen has already been closed by ReportPrint's Finally
                ' block.
                Me.ReportPrint()
            Catch ex As Exception
                ExceptionScreen.Display(ex)
            End Try

        End Sub

        Private Sub InitializeLocalForm()

            ' The steps run in order: title, combo items, input clearing, TEMPDETAIL columns, and
            ' finally registration in _tempData. A failure in any step is logged and shown, not
            ' thrown, so the form stays open with only the earlier steps done.
            Try

                '画面のタイトル設定
                Dim workTypeValue As DocumentPrintDefinition.WorkKbn = CType(System.Int32.Parse(Me._initData.WorkKubun.ToString()), DocumentPrintDefinition.WorkKbn)

                ' WorkKubun is parsed as an integer, cast to WorkKbn, and the enum member name is
                ' looked up in EstimateDivisionNames. A non-numeric WorkKubun makes Int32.Parse
                ' throw.
                Dim workTypeDefinition As String = EstimateDivisionNames.GetValue(workTypeValue.ToString())
                ' The designer text of the form must contain a {0} placeholder. For example, a
                ' text of '{0} print' with the looked-up name X becomes 'X print'; without the
                ' placeholder the text stays unchanged.
                Me.Text = String.Format(Me.Text, workTypeDefinition)

                '印刷区分コンボボックス設定
                Me.SetComboBoxListItems()

                'クリア
                Me.ClearInputItems()

                'Detail
                Me.OutputDetailColumns()

                ' tempDataセット
                Me._tempData.Tables.Add(Me._tempDetail)

            Catch ex As Exception
                Logger.WriteError(ex)
                ExceptionScreen.Display(ex)
            End Try

        End Sub

        ''' <summary>印刷区分の設定</summary>
        Private Sub SetComboBoxListItems()

            Try

                ' The operator is disposed when the Using block ends. The lookup asks for code id
                ' KJP01007, effective today, with the date text produced by CType(Date.Today,
                ' String) in the current culture.
                Using dOp As New CodeDataMasterDataOperator(MyBase.DatabaseConnectionName)
                    Dim ecpmCondition As New CodeDataEntity
                    Dim effectiveDate As String = CType(Date.Today, String)
                    ecpmCondition.EffectiveDate = effectiveDate
                    ecpmCondition.CodeId = "KJP01007"

                    Dim dt As DataTable = dOp.GetCodeDataMasterData(ecpmCondition)
                    ' When no rows come back, the combo keeps whatever items it already had.
                    ' SelectedValue then may match none of the PrintKbn values, and nothing is
                    ' printed.
                    If dt.Rows.Count > 0 Then
                        Me.PrintKbnComboBoxEx.SetListItems(dt, "code_key", "name1", False)
                    End If

                End Using


            Catch e As Exception
                ' The exception is rethrown unchanged; InitializeLocalForm logs it and shows it.
                Throw
            End Try

        End Sub

        ''' <summary>
        ''' This is the entry point for the print button, and its order matters. TEMPDETAIL is
        ''' emptied, the progress screen opened, construction rows loaded (later steps read them at
        ''' index 0), and detail rows expanded into TEMPDETAIL; only then is the selected class
        ''' turned into a workbook. Only ArgumentException is logged here before rethrowing. Every
        ''' exception still reaches PrintButton_Click, and the Finally closes the progress screen on
        ''' every path, including the early Return.
        ''' </summary>
        Private Sub ReportPrint()

            Dim printItemCount As Integer = 0
            _checkSyubetsu = False
            Try
                ' Dataの初期化
                If Me._tempData.Tables(TempDetail).Rows.Count > 0 Then
                    ' Rows are deleted from the last index down. Rows added with Rows.Add are
                    ' still in the Added state, and Delete removes such rows from the collection
                    ' at once, so a forward loop would skip every other row as the indices shift.
                    For i As Integer = Me._tempData.Tables(TempDetail).Rows.Count - 1 To 0 Step -1
                        Me._tempData.Tables(TempDetail).Rows(i).Delete()
                    Next
                End If

                ProgressScreen.DisplayMinisize(Me.Text)
                ProgressScreen.SetMessage("出力中...", Tortalix.Standard.Utilities.Definition.ProgressMessageKind.Normal)
                ' Data取得
                '初期処理用
                Me.GetBaseConstractonData()

                ' This fills TEMPDETAIL from both the direct and the indirect detail tables. A
                ' missing syubetsu code stops the affected pass before it writes any rows and sets
                ' _checkSyubetsu.
                Me.OutputAllKousyuList()

                ' The message box about the missing code has already been shown, so output simply
                ' stops. Rows already written stay in TEMPDETAIL until the next ReportPrint
                ' deletes them.
                If Me._checkSyubetsu Then
                    ProgressScreen.Close()
                    Return
                End If


                ' This local DataSet hides the _reportData field. Classes 2 to 4 fill and print
                ' this local one, while class 1 goes through ChangeTableNameOutputReport, which
                ' fills the field instead.
                Dim _reportData As New DataSet
                ' Excel_出力
                Select Case Me.PrintKbnComboBoxEx.SelectedValue

                    Case PrintKbn.AllSum

                        ' Class 1 builds and writes its workbook inside this call, so the
                        ' row-count check below is skipped for it.
                        Me.ChangeTableNameOutputReport()

                    Case PrintKbn.Kosyu1

                        ' The direct side (himokuKbn 1) is laid out to heading level 1 and the
                        ' indirect side (2) also to level 1. Each call adds WK_KU_DETAILS or
                        ' WK_KK_DETAILS to the local DataSet, or an empty table when that side has
                        ' no rows.
                        Me.ChangeTableNameOutputReportComp(_reportData, 1, 1)
                        Me.ChangeTableNameOutputReportComp(_reportData, 2, 1)

                    Case PrintKbn.Kosyu2

                        ' The direct headings go down to level 2. The indirect side stays at level
                        ' 1, which matches the fact that level-2 headings are only created while
                        ' ChangeTableOfCommon is 1.
                        Me.ChangeTableNameOutputReportComp(_reportData, 1, 2)
                        Me.ChangeTableNameOutputReportComp(_reportData, 2, 1)

                    Case PrintKbn.Kosyu3

                        ' The direct headings go down to level 3; the indirect side stays at level
                        ' 1, as for the other heading classes.
                        Me.ChangeTableNameOutputReportComp(_reportData, 1, 3)
                        Me.ChangeTableNameOutputReportComp(_reportData, 2, 1)

                End Select

                ' Rows are counted across every table in the local DataSet. When both work tables
                ' are empty, the user gets the no-output message instead of an empty workbook.
                If Me.PrintKbnComboBoxEx.SelectedValue <> PrintKbn.AllSum AndAlso Not CommonFunctions.IsNull(_reportData) Then

                    For Each datatable As DataTable In _reportData.Tables
                        If Not CommonFunctions.IsNull(datatable) Then
                            printItemCount += datatable.Rows.Count
                        End If
                    Next
                    If printItemCount > 0 Then
                        ' This merges WK_KU_DETAILS and WK_KK_DETAILS into one KU_DETAILS table
                        ' and writes the workbook.
                        Me.ChangeTableNameOutputReportLv1(_reportData)
                    Else
                        ProgressScreen.Close()
                        Messenger.Show(Me, "出力情報がありませんでした。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    End If

                End If

            Catch ex As ArgumentException
                Logger.WriteError(ex)
                Throw
            Finally
                ProgressScreen.Close()
            End Try

        End Sub
        ''' <summary>
        ''' The same detail read runs twice, with _initData.ChangeTableOfCommon set to 1 and then 2.
        ''' GetDetailData receives _initData with the flag set, and every row written during a pass
        ''' stores that flag as DirectOrCommon. The flag stays at 2 once this method returns.
        ''' </summary>
        Private Sub OutputAllKousyuList()
            Try

                '直接工事費
                Me._initData.ChangeTableOfCommon = 1

                Dim detailTable As DataTable = Me.GetConstractionDetailDataMain

                ' A result that is Nothing or empty skips this pass without any message.
                If Not detailTable Is Nothing AndAlso detailTable.Rows.Count > 0 Then

                    Me.SetDirectCostDetail(detailTable)

                End If

                '間接工事費
                Me._initData.ChangeTableOfCommon = 2

                detailTable = Me.GetConstractionDetailDataMain

                If Not detailTable Is Nothing AndAlso detailTable.Rows.Count > 0 Then

                    Me.SetDirectCostDetail(detailTable)

                End If


            Catch exception As Exception
                Logger.WriteError(exception)
                Throw
            End Try
        End Sub
        ''' <summary>
        ''' フォーマット、出力ファイル設定
        ''' </summary>
        Private Sub SetReportPath(ByRef inputfile As String, ByRef outputfile As String, ByVal kbn As String)

            ' The template and output name are picked from the print class. Class 1 uses
            ' D0003_ReportTemplate.xlsx; classes 2 to 4 share D0010_ReportTemplate.xlsx and differ
            ' only in the name suffix. Both paths are returned through the ByRef arguments, and a
            ' value outside 1 to 4 leaves the template name empty.
            Try

                Dim reportFormat As String = String.Empty
                ' The name is ConstructionNumber, an underscore, today's date text with its
                ' slashes removed, and then a class label appended below. Two prints on the same
                ' day therefore produce the same output path.
                Dim reportName As String = Me._initData.ConstructionNumber & "_" & Replace(CStr(Today()), "/", "")


                ' The combo's value is compared with an Integer, so the value "1" matches 1
                ' through implicit conversion.
                If Me.PrintKbnComboBoxEx.SelectedValue = 1 Then
                    '印刷区分================================================================================
                    reportName &= "使用資材一覧表"
                    reportFormat = "D0003_ReportTemplate.xlsx"
                ElseIf Me.PrintKbnComboBoxEx.SelectedValue = 2 Then
                    '印刷区分================================================================================
                    reportName &= "資材明細書_1"
                    reportFormat = "D0010_ReportTemplate.xlsx"
                ElseIf Me.PrintKbnComboBoxEx.SelectedValue = 3 Then
                    '印刷区分================================================================================
                    reportName &= "資材明細書_2"
                    reportFormat = "D0010_ReportTemplate.xlsx"
                ElseIf Me.PrintKbnComboBoxEx.SelectedValue = 4 Then
                    '印刷区分================================================================================
                    reportName &= "資材明細書_3"
                    reportFormat = "D0010_ReportTemplate.xlsx"
                End If

                inputfile = Evdadex.Common.Utilities.MakeReportTemplatePath(reportFormat)
                outputfile = Evdadex.Common.Utilities.MakeOutputReportDirectory(Me._initData.ConstructionNumber, reportName)

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try

        End Sub
        ''' <summary>
        ''' 見積書フォルダ取得
        ''' </summary>
        Private Function GetReportPath() As DataTable
            ' This reads code master id ZZA03002 with key 02 through GetCodeMasterDataList. It
            ' returns whatever table the operator yields, which may be empty.
            Dim rtn As DataTable = Nothing
            Dim condition As New CodeDataEntity
            Try
                Using dOp As New CodeDataMasterDataOperator(MyBase.DatabaseConnectionName)
                    ' id=ZZA03002 / key=02
                    condition.CodeId = "ZZA03002"
                    condition.CodeKey = "02"
                    rtn = Me.GetCodeMasterDataList(dOp, condition)
                End Using
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
            Return rtn
        End Function


        ''' <summary>
        ''' This is a thin wrapper that logs and rethrows. The operator is passed ByRef but never
        ''' reassigned, so the caller's Using instance is the one that gets disposed.
        ''' </summary>
        Private Function GetCodeMasterDataList(ByRef dop As CodeDataMasterDataOperator, ByVal ent As CodeDataEntity) As DataTable
            Dim rtn As DataTable = Nothing
            Try

                rtn = dop.GetCodeDataMasterData(ent)

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
            Return rtn
        End Function

        '=================================================
        '  工事レベルデータ取得
        '=================================================
        Private Sub GetBaseConstractonData()
            Try

                Dim baseConstructionTable As DataTable
                ' Every ReportPrint appends the fetched construction rows to _baseConstraction,
                ' and nothing in this class empties that list. All readers use element 0, which is
                ' the first row loaded since the form opened.
                baseConstructionTable = GetConstractionDataMain()

                ' The rows are mapped one to one by SetBaseDirectDetailData. A table of Nothing
                ' makes this loop throw, and the error is logged and rethrown.
                For Each row As DataRow In baseConstructionTable.Rows
                    _baseConstraction.Add(SetBaseDirectDetailData(row))
                Next

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
        End Sub
        ''' <summary>
        ''' A DocumentPrintDataOperator is opened for each call and returns GetConstructionData for
        ''' _initData. The nested Catch blocks only rethrow, so errors reach GetBaseConstractonData,
        ''' which logs them.
        ''' </summary>
        Private Function GetConstractionDataMain() As DataTable
            Dim Dt As DataTable = Nothing
            Try
                Using dOp = New Evdadex.DocumentPrint.DataOperators.DocumentPrintDataOperator(MyBase.DatabaseConnectionName)
                    Try
                        Dt = dOp.GetConstructionData(Me._initData)

                    Catch ex As Exception
                        Throw
                    End Try
                End Using

            Catch ex As Exception
                Throw
            End Try

            Return Dt

        End Function
        ''' <summary>
        ''' This builds '&lt;dataKbn&gt;_HEADER' with a single row taken from the first construction
        ''' entry. When _baseConstraction is empty, the table has its columns but no row. The layout
        ''' methods add one such header per report kbn, or one for 'KU'.
        ''' </summary>
        Private Function MakeHeaderDataMain(ByVal dataKbn As String) As DataTable

            Dim tableName As String = "{0}_HEADER"
            tableName = String.Format(tableName, dataKbn)
            Dim Dt As DataTable = New DataTable(tableName)
            Try
                Dt.Columns.Add("Title", GetType(String))
                Dt.Columns.Add("Tousyo", GetType(String))
                Dt.Columns.Add("KojiNo", GetType(String))
                Dt.Columns.Add("AreaName", GetType(String))
                Dt.Columns.Add("KojiName", GetType(String))
                Dt.Columns.Add("KojiPlace", GetType(String))
                Dt.Columns.Add("FirstOrChange", GetType(String))

                Dim dr As DataRow = Dt.NewRow()
                If _baseConstraction IsNot Nothing AndAlso _baseConstraction.Count > 0 Then

                    dr("Title") = "資　材　明　細　書"
                    ' ConstructionKbn is compared with 1 as a number: 1 selects the
                    ' initial-construction label, and any other value selects the change label.
                    If _baseConstraction(0).ConstructionKbn = 1 Then
                        dr.Item("Tousyo") = "(当 初)"
                    Else
                        dr.Item("Tousyo") = "(変 更)"
                    End If
                    ' KojiNo gets a leading apostrophe in front of the construction number.
                    ' FirstOrChange is always left blank.
                    dr.Item("KojiNo") = "'" & _baseConstraction(0).ConstructionNumber
                    dr.Item("KojiName") = _baseConstraction(0).ConstructionName
                    dr.Item("KojiPlace") = _baseConstraction(0).ConstructionPlace

                    dr.Item("AreaName") = _baseConstraction(0).AreaName

                    dr.Item("FirstOrChange") = ""
                    Dt.Rows.Add(dr)
                End If

            Catch ex As ArgumentException
                Logger.WriteError(ex)
                Throw
            End Try

            Return Dt

        End Function
        ''' <summary>
        ''' The whole table is validated before anything is emitted. The first level-6 row with an
        ''' empty syubetsu_nbr shows its nbr in a message box, sets _checkSyubetsu and returns, so
        ''' no row of this table is written. Valid tables then go row by row to the routine for the
        ''' print class: class 1 keeps only level-6 rows, and classes 2 to 4 also write heading rows
        ''' down to level 1, 2 or 3.
        ''' </summary>
        Private Sub SetDirectCostDetail(ByVal detailData As DataTable)

            Try

                For Each detail As DataRow In detailData.Rows
                    ' The kousyu_nbr text is compared numerically with 6. A DBNull syubetsu_nbr
                    ' turns into "" through ToString, so it is caught here as well.
                    If detail("kousyu_nbr").ToString = 6 AndAlso detail("syubetsu_nbr").ToString = "" Then
                        MsgBox(detail("nbr").ToString & "番の種別コードは設定されていません。", , "単価算出")
                        Me._checkSyubetsu = True
                        Return

                    End If

                Next
                For Each detail As DataRow In detailData.Rows
                    Select Case Me.PrintKbnComboBoxEx.SelectedValue
                        Case "1"
                            Me.DisplayDirectCostsListRow(detail)
                        Case "2"
                            Me.DisplayDirectCostsListRowLevel1(detail)
                        Case "3"
                            Me.DisplayDirectCostsListRowLevel2(detail)
                        Case "4"
                            Me.DisplayDirectCostsListRowLevel3(detail)

                    End Select
                Next

                '================================================================================
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try

        End Sub
        ''' <summary>
        ''' This follows the same pattern as GetConstractionDataMain but calls GetDetailData. The
        ''' result depends on the ChangeTableOfCommon value set just before the call.
        ''' </summary>
        Private Function GetConstractionDetailDataMain() As DataTable
            Dim dt As DataTable = Nothing
            Try
                Using dOp = New Evdadex.DocumentPrint.DataOperators.DocumentPrintDataOperator(MyBase.DatabaseConnectionName)
                    Try

                        dt = dOp.GetDetailData(Me._initData)

                    Catch ex As Exception
                        Throw
                    End Try

                End Using
            Catch ex As Exception
                Throw
            End Try
            Return dt
        End Function

        ''' <summary>
        ''' This maps one construction row to the entity that later code reads as
        ''' _baseConstraction(0). ConstructionKbn picks Tanka or Tanka2 and the header label,
        ''' ConstructionOrder is compared with "01" in the machine cost code, and
        ''' UnitPriceEffectiveDate dates the provider-name lookups. A blank productivity_years makes
        ''' the Integer conversion throw.
        ''' </summary>
        Private Function SetBaseDirectDetailData(ByVal rowData As DataRow) As DirectBaseConstructionDataEntity
            Dim _ent As DirectBaseConstructionDataEntity = Nothing
            Try
                _ent = New DirectBaseConstructionDataEntity
                With _ent
                    .ContractId = rowData("contract_id").ToString()
                    .EstimateDivision = rowData("work_kbn").ToString()
                    .ConstructionNumber = rowData("kouji_nbr").ToString()
                    .AreaCode = rowData("tiku_code").ToString()
                    .ConstructionName = rowData("kouji_name").ToString()
                    .ConstructionPlace = rowData("kouji_basyo").ToString()

                    .ConstractionKbnName = rowData("henkou_name").ToString()
                    .AreaName = rowData("tiku_name").ToString()
                    .UnitPriceEffectiveDate = rowData("tan_tek_ymd").ToString()
                    .YardstickAppliedYear = CType(rowData("productivity_years").ToString(), Integer)

                    ' The order and kbn codes are kept as trimmed text, so comparisons elsewhere
                    ' such as ConstructionOrder = "01" depend on the exact zero-padded form.
                    .ConstructionOrder = Parse.ToString(rowData("hatyu"), False).Trim
                    .ConstructionKbn = Parse.ToString(rowData("kouji_kbn"), False).Trim
                End With
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
            Return _ent
        End Function
        ''' <summary>
        ''' This copies a level-6 detail row into an edit entity, but Suryo1 comes from the volume
        ''' argument (the CalcVolume result), not from the row's suryo1. The numeric columns are
        ''' converted from their text, so an empty or DBNull value in kousyu_nbr, suryo2,
        ''' keijyo_ritsu, roumu, the kadou_kbn columns, the tanka columns or the kingaku columns
        ''' throws InvalidCastException, which is logged and rethrown.
        ''' </summary>
        Private Function SetDirectDetailData(ByVal rowData As DataRow, ByVal volume As Decimal) As DirectConstructionDataEditEntity
            Dim _ent As New DirectConstructionDataEditEntity
            Try
                _ent = New DirectConstructionDataEditEntity
                With _ent
                    .ContractId = rowData("contract_id").ToString()
                    .WorkKubun = rowData("work_kbn").ToString()
                    .TypeNbr = rowData("type_nbr").ToString()
                    .KoujiNbr = Trim(rowData("kouji_nbr").ToString())
                    .Nbr = Integer.Parse(rowData("nbr").ToString())
                    .KousyuNbr = CType(rowData("kousyu_nbr").ToString(), Integer)
                    .SyubetsuNbr = Trim(rowData("syubetsu_nbr").ToString())
                    .Meisyo = rowData("meisyo").ToString()
                    .Kikaku = rowData("kikaku").ToString()
                    .Tekiyo1 = rowData("tekiyo1").ToString()
                    .Tekiyo2 = rowData("tekiyo2").ToString()
                    .Suryo1 = volume
                    .Suryo2 = CType(rowData("suryo2").ToString(), Double)
                    .TaniCode = rowData("tani_code").ToString()
                    .TaniName = rowData("tani_name").ToString()

                    .KeijyoRitsu = CType(rowData("keijyo_ritsu").ToString(), Decimal)

                    .Roumu = CType(Trim(rowData("roumu").ToString()), Decimal)
                    .KeihiKbn = rowData("keihi_kbn").ToString()
                    .KadouKbn1 = CType(rowData("kadou_kbn1").ToString(), Decimal)
                    .KadouKbn2 = CType(rowData("kadou_kbn2").ToString(), Integer)
                    .KadouKbn3 = CType(rowData("kadou_kbn3").ToString(), Integer)
                    .KadouKbn4 = CType(rowData("kadou_kbn4").ToString(), Integer)
                    .TikuCode = rowData("tiku_code").ToString
                    .TanTekYmd = rowData("tan_tek_ymd").ToString
                    .Tanka = CType(rowData("tanka").ToString(), Double)
                    .Kingaku = CType(rowData("kingaku").ToString(), Decimal)
                    .Tanka2 = CType(rowData("tanka2").ToString(), Double)
                    .Kingaku2 = CType(rowData("kingaku2").ToString(), Decimal)
                    .Bikou1 = Trim(rowData("bikou1").ToString())
                    .Bikou2 = Trim(rowData("bikou2").ToString())
                    .Bikou3 = Trim(rowData("bikou3").ToString())
                    .Bikou4 = Trim(rowData("bikou4").ToString())
                    .TaiwaSentakuJyoken = rowData("taiwa_sentaku_jyoken").ToString()
                    .TaiwaKumiawase = Trim(rowData("taiwa_kumiawase").ToString)
                    .TeikyomotoCode = Trim(rowData("teikyomoto_code").ToString())
                End With

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try

            Return _ent

        End Function

        ''' <summary>
        ''' This turns one breakdown line (packsekoDetailData) under a breakdown header
        ''' (packSekoData) into a level-6 edit entity. KousyuNbr is forced to 6, and Nbr is the
        ''' originating detail's number, so every expanded line stays within that detail's Nbr
        ''' range. Area, labour factor and price date come from the header row; everything else
        ''' comes from the line. Kind 'P' takes the quantity stored on the line, and any other kind
        ''' uses volume1.
        ''' </summary>
        Private Function SetSekoUchiwakeDetailData(ByVal volume1 As Double, ByVal packSekoData As DataRow, _
                                               ByRef packsekoDetailData As DataRow, ByVal syubetsuKbn As String, ByVal detailNbr As Integer) As DirectConstructionDataEditEntity

            Dim _ent As New DirectConstructionDataEditEntity
            Try

                _ent.ContractId = packsekoDetailData("contract_id").ToString()
                _ent.WorkKubun = packsekoDetailData("work_kbn").ToString()
                _ent.TypeNbr = packsekoDetailData("type_nbr").ToString()
                _ent.KoujiNbr = packsekoDetailData("kouji_nbr").ToString()
                _ent.Nbr = detailNbr
                _ent.KousyuNbr = 6
                _ent.SyubetsuNbr = Trim(packsekoDetailData("meisai_common_code").ToString())
                ' A '#' code gets the line's common_code appended after one space, so '#A' with
                ' common code K01 becomes '#A K01'. This combined text later becomes both
                ' CommonCode and Tekiyo3, so different common codes under the same '#' code are
                ' summed separately.
                If _ent.SyubetsuNbr.Trim().StartsWith("#") Then
                    _ent.SyubetsuNbr += Space(1) & Trim(packsekoDetailData("common_code").ToString())
                End If

                _ent.Meisyo = packsekoDetailData("meisyo").ToString()
                _ent.Kikaku = packsekoDetailData("kikaku").ToString()
                _ent.Tekiyo1 = packsekoDetailData("tekiyo").ToString()
                _ent.Tekiyo2 = ""
                If syubetsuKbn = "P" Then

                    _ent.Suryo1 = Parse.ToDecimal(packsekoDetailData("suryo"), False)

                Else

                    _ent.Suryo1 = volume1

                End If

                ' The second quantity is 0 because CalcVolume has already produced the quantity
                ' used for pricing. Amounts are recomputed in OutputReportDataToWork from Suryo1
                ' and the unit price.
                _ent.Suryo2 = 0
                _ent.TaniCode = packsekoDetailData("tani_code").ToString()
                _ent.TaniName = packsekoDetailData("tani_name").ToString()
                _ent.KeijyoRitsu = CType(packsekoDetailData("keijyo_ritsu").ToString(), Decimal)
                _ent.KeihiKbn = packsekoDetailData("keihi_kbn").ToString()
                _ent.KadouKbn1 = CType(packsekoDetailData("kadou_kbn1").ToString(), Decimal)
                _ent.KadouKbn2 = CType(packsekoDetailData("kadou_kbn2").ToString(), Integer)
                _ent.KadouKbn3 = CType(packsekoDetailData("kadou_kbn3").ToString(), Integer)
                _ent.KadouKbn4 = CType(packsekoDetailData("kadou_kbn4").ToString(), Integer)
                _ent.Tanka = CType(packsekoDetailData("tanka").ToString(), Double)
                _ent.Kingaku = CType(packsekoDetailData("kingaku").ToString(), Decimal)
                ' 内訳明細の単価は一つだけなので、変更工事（単価２を使う）でも同じ単価にする（0 では金額が 0 になる）
                _ent.Tanka2 = _ent.Tanka
                _ent.Kingaku2 = New Decimal(0)
                _ent.Bikou1 = packsekoDetailData("bikou1").ToString()
                _ent.Bikou2 = packsekoDetailData("bikou2").ToString()
                _ent.Bikou3 = packsekoDetailData("bikou3").ToString()
                _ent.Bikou4 = packsekoDetailData("bikou4").ToString()
                _ent.TeikyomotoCode = Trim(packsekoDetailData("teikyomoto_code").ToString())
                ' Area code, labour factor and unit-price date come from the breakdown header, so
                ' all lines of one breakdown share them.
                _ent.TikuCode = packSekoData("tiku_code").ToString()
                _ent.Roumu = CType(packSekoData("roumu").ToString(), Decimal)
                _ent.TanTekYmd = packSekoData("tan_tek_ymd").ToString()
                _ent.TaiwaKumiawase = packsekoDetailData("taiwa_kumiawase").ToString()

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try

            Return _ent

        End Function
        ''' <summary>
        ''' This defines the TEMPDETAIL schema that every report table copies with Clone. The
        ''' display columns (Volume1, Tanka1, Kingaku1 and the second set) are String. SumVolume and
        ''' SumKingaku are Decimal so that DataTable.Compute can total them, and Roumu and the four
        ''' KadouKbn columns are Decimal and serve as grouping keys. SortNo, DKbn and DirectOrCommon
        ''' are String, so sorting on them compares text.
        ''' </summary>
        Private Sub OutputDetailColumns()

            Try
                Me._tempDetail.Columns.Add("DirectOrCommon", GetType(String))
                Me._tempDetail.Columns.Add("SortNo", GetType(String))
                Me._tempDetail.Columns.Add("DKbn", GetType(String))
                Me._tempDetail.Columns.Add("KousyuNbr", GetType(Integer))
                Me._tempDetail.Columns.Add("Indent", GetType(Integer))
                Me._tempDetail.Columns.Add("Nbr", GetType(Integer))
                Me._tempDetail.Columns.Add("Himoku1", GetType(String))
                Me._tempDetail.Columns.Add("Himoku2", GetType(String))
                Me._tempDetail.Columns.Add("Himoku3", GetType(String))
                Me._tempDetail.Columns.Add("Volume1", GetType(String))
                Me._tempDetail.Columns.Add("Tani", GetType(String))
                Me._tempDetail.Columns.Add("Tanka1", GetType(String))
                Me._tempDetail.Columns.Add("Kingaku1", GetType(String))
                Me._tempDetail.Columns.Add("Volume2", GetType(String))
                Me._tempDetail.Columns.Add("Tanka2", GetType(String))
                Me._tempDetail.Columns.Add("Kingaku2", GetType(String))
                Me._tempDetail.Columns.Add("Tekiyo1", GetType(String))
                Me._tempDetail.Columns.Add("Tekiyo2", GetType(String))
                Me._tempDetail.Columns.Add("Tekiyo3", GetType(String))
                Me._tempDetail.Columns.Add("CommonCode", GetType(String))
                Me._tempDetail.Columns.Add("SumVolume", GetType(Decimal))
                Me._tempDetail.Columns.Add("SumKingaku", GetType(Decimal))
                Me._tempDetail.Columns.Add("Roumu", GetType(Decimal))
                Me._tempDetail.Columns.Add("KadouKbn1", GetType(Decimal))
                Me._tempDetail.Columns.Add("KadouKbn2", GetType(Decimal))
                Me._tempDetail.Columns.Add("KadouKbn3", GetType(Decimal))
                Me._tempDetail.Columns.Add("KadouKbn4", GetType(Decimal))
                Me._tempDetail.Columns.Add("TeikyomotoCode", GetType(String))
            Catch ex As ArgumentException
                Logger.WriteError(ex)
                Throw
            End Try
        End Sub

        Private Sub DisplayDirectCostsListRow(ByVal detailRow As DataRow)

            Try

                ' Print class 1 keeps only detail rows: headings (kousyu_nbr below 6) are dropped,
                ' and everything from 6 up is expanded. CInt on a DBNull kousyu_nbr throws.
                If CInt(detailRow("kousyu_nbr")) < 6 Then
                    Return
                Else

                    Me.OutputReportDataSort(detailRow)

                End If

                '================================================================================
            Catch ex As ArgumentException
                Logger.WriteError(ex)
                Throw
            End Try

        End Sub

        Private Sub DisplayDirectCostsListRowLevel1(ByVal detail As DataRow)

            Try

                Dim entity As New DocumentPrintEntity

                ' Print class 2 writes level-1 headings as 'L1' rows and expands level-6 rows.
                ' Level-2 rows match a Case that has no statements, and rows of any other level
                ' match no Case at all.
                Select Case detail("kousyu_nbr")

                    Case DocumentPrintDefinition.KousyuLevelNumber.Level1
                        '工種レベル１
                        '================================================================================
                        Me.OutputReportDataToWorkLevel1(detail, "L1")

                    Case DocumentPrintDefinition.KousyuLevelNumber.Level2
                        '工種レベル2
                        '================================================================================

                    Case DocumentPrintDefinition.KousyuLevelNumber.Level6
                        '工種レベル6
                        '================================================================================
                        Me.OutputReportDataSort(detail)

                End Select

            Catch ex As ArgumentException
                Logger.WriteError(ex)
                Throw
            End Try

        End Sub

        Private Sub DisplayDirectCostsListRowLevel2(ByVal detail As DataRow)

            Try

                Dim entity As New DocumentPrintEntity

                ' Print class 3 writes level-1 headings for both sides, but 'L2' headings only
                ' while ChangeTableOfCommon is 1. Indirect rows therefore never get level-2
                ' headings, which fits ReportPrint laying out the indirect side at level 1.
                Select Case detail("kousyu_nbr")

                    Case DocumentPrintDefinition.KousyuLevelNumber.Level1
                        '工種レベル１
                        '================================================================================
                        Me.OutputReportDataToWorkLevel1(detail, "L1")

                    Case DocumentPrintDefinition.KousyuLevelNumber.Level2
                        '工種レベル２
                        '================================================================================
                        If _initData.ChangeTableOfCommon = 1 Then
                            Me.OutputReportDataToWorkLevel1(detail, "L2")
                        End If

                    Case DocumentPrintDefinition.KousyuLevelNumber.Level6
                        '工種レベル6
                        '================================================================================
                        Me.OutputReportDataSort(detail)

                End Select

            Catch ex As ArgumentException
                Logger.WriteError(ex)
                Throw
            End Try

        End Sub

        Private Sub DisplayDirectCostsListRowLevel3(ByVal detail As DataRow)

            Try

                Dim entity As New DocumentPrintEntity

                ' Print class 4 follows class 3 and adds 'L3' headings, again for the direct side
                ' only.
                Select Case detail("kousyu_nbr")

                    Case DocumentPrintDefinition.KousyuLevelNumber.Level1
                        '工種レベル１
                        '================================================================================
                        Me.OutputReportDataToWorkLevel1(detail, "L1")

                    Case DocumentPrintDefinition.KousyuLevelNumber.Level2
                        '工種レベル２
                        '================================================================================
                        If _initData.ChangeTableOfCommon = 1 Then
                            Me.OutputReportDataToWorkLevel1(detail, "L2")
                        End If


                    Case DocumentPrintDefinition.KousyuLevelNumber.Level3
                        '工種レベル３
                        '================================================================================
                        If _initData.ChangeTableOfCommon = 1 Then
                            Me.OutputReportDataToWorkLevel1(detail, "L3")
                        End If

                    Case DocumentPrintDefinition.KousyuLevelNumber.Level6
                        '工種レベル6
                        '================================================================================
                        Me.OutputReportDataSort(detail)

                End Select

            Catch ex As ArgumentException
                Logger.WriteError(ex)
                Throw
            End Try

        End Sub

        ''' <summary>
        ''' Excel出力処理地
        ''' </summary>
        Private Function SetReportTableItem(ByVal ent As DocumentPrintEntity, ByRef outputTable As DataTable) As DataRow
            ' This builds a row of outputTable from a print entity but does not add it; callers
            ' add it with Rows.Add. DirectOrCommon is taken from _initData when the call is made,
            ' not from the entity. The second volume, price and amount columns are always blank.
            Dim dr As DataRow = outputTable.NewRow
            Try

                dr(UtiwakeFieldC0280.DirectOrCommon) = _initData.ChangeTableOfCommon
                dr(UtiwakeFieldC0280.SortNo) = ent.ReportD0003SortNo
                dr(UtiwakeFieldC0280.DKbn) = ent.ReportD0003DKbn
                dr("Indent") = ent.ReportD0003Indent
                dr("Nbr") = ent.ReportD0003Nbr
                dr("KousyuNbr") = ent.ReportD0003KousyuNbr
                dr("Himoku1") = ent.ReportD0003ItemName1
                dr("Himoku2") = ent.ReportD0003ItemName2
                dr("Himoku3") = ent.ReportD0003ItemName3
                dr("Volume1") = ent.ReportD0003Volume
                dr("Tani") = ent.ReportD0003Unit
                dr("Tanka1") = ent.ReportD0003Tanka
                dr("Kingaku1") = ent.ReportD0003Kingaku
                dr("Volume2") = ""
                dr("Tanka2") = ""
                dr("Kingaku2") = ""
                dr("Tekiyo1") = ent.ReportD0003Tekiyo1
                dr("Tekiyo2") = ent.ReportD0003Tekiyo2
                ' A Tekiyo3 that starts with '#' is blanked, so '#' codes show no code text, while
                ' CommonCode still holds the code for grouping. StartsWith is called on the value,
                ' so a Tekiyo3 of Nothing throws.
                If ent.ReportD0003Tekiyo3.StartsWith("#") Then
                    dr("Tekiyo3") = String.Empty
                Else
                    dr("Tekiyo3") = ent.ReportD0003Tekiyo3
                End If
                dr("CommonCode") = ent.ReportD0003CommonCode
                dr("SumVolume") = ent.ReportD0003SumVolume
                dr("SumKingaku") = ent.ReportD0003SumKingaku
                dr.Item("Roumu") = ent.ReportD0003Roumu
                dr.Item("KadouKbn1") = ent.ReportD0003KadouKbn1
                dr.Item("KadouKbn2") = ent.ReportD0003KadouKbn2
                dr.Item("KadouKbn3") = ent.ReportD0003KadouKbn3
                dr.Item("KadouKbn4") = ent.ReportD0003KadouKbn4
                dr.Item("TeikyomotoCode") = ent.ReportD0003TeikyomotoCode

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try

            Return dr

        End Function

        ''' <summary>
        ''' This writes one heading row. DKbn is the level tag, Indent is its last digit ('L2' gives
        ''' 2), and SortNo is 0. The names come from meisyo and kikaku, and kingaku goes into both
        ''' the display amount and SumKingaku; volume, unit and price stay blank.
        ''' ChangeTableNameOutputReportComp later finds these rows by DKbn and Nbr to mark where
        ''' each heading's range starts and ends.
        ''' </summary>
        Private Function OutputReportDataToWorkLevel1(ByVal detail As DataRow, ByVal levelKbn As String) As DocumentPrintEntity

            Dim ent As New DocumentPrintEntity

            Try

                ent.ReportD0003SortNo = 0
                ent.ReportD0003DKbn = levelKbn
                ent.ReportD0003Indent = CType(Strings.Right(levelKbn, 1), Integer)
                ent.ReportD0003Nbr = CType(detail("nbr"), Integer)
                ent.ReportD0003KousyuNbr = CType(detail("kousyu_nbr"), Integer)
                ent.ReportD0003ItemName1 = CType(detail("meisyo"), String)
                ent.ReportD0003ItemName2 = CType(detail("kikaku"), String)
                ent.ReportD0003ItemName3 = ""
                ent.ReportD0003Volume = ""
                ent.ReportD0003Unit = ""
                ent.ReportD0003Tanka = ""
                ent.ReportD0003Kingaku = CType(detail("kingaku"), String)
                ent.ReportD0003Tekiyo1 = ""
                ent.ReportD0003Tekiyo2 = ""
                ent.ReportD0003Tekiyo3 = ""
                ent.ReportD0003CommonCode = ""
                ent.ReportD0003SumVolume = 0
                ' SumKingaku is filled so that the 'KALL' row in ChangeTableNameOutputReportLv1
                ' can total the level-1 headings. A DBNull kingaku makes the cast throw.
                ent.ReportD0003SumKingaku = CType(detail("kingaku"), Decimal)

                Dim dr As DataRow = Me.SetReportTableItem(ent, Me._tempDetail)
                Me._tempDetail.Rows.Add(dr)

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try

            Return ent

        End Function

        ''' <summary>
        ''' This expands one breakdown, keyed by work kbn, type, construction number, common code,
        ''' combination and cost kind, scaled to the requested quantity. The header's suryo is the
        ''' base, and andRitsu = suryo / base. Leaf lines (M, R, D, H, labour or machine U, Z codes
        ''' outside SundryExpensesCodeALL, and '#' codes) are collected and written after the loop.
        ''' Nested breakdown, package and shared-set lines are expanded immediately, so nested rows
        ''' reach TEMPDETAIL before this level's leaf rows.
        ''' </summary>
        Private Sub SearchTsumiage(ByVal sekoUchiwake As KjSekouchiwakeEditEntity, ByVal suryo As Decimal, _
                             ByVal dop As SekoUchiwakeDataOperator, _
                             ByVal detailNbr As Integer)
            Dim HaveSetData As DataTable = Nothing
            Try

                '' 施工内訳取得
                HaveSetData = dop.GetKjSekoUchiwakeEditData(sekoUchiwake)

                Dim baseVolume As Decimal

                ' When there is no header row, nothing is written for this code and no error is
                ' raised.
                If HaveSetData IsNot Nothing AndAlso HaveSetData.Rows.Count > 0 Then

                    baseVolume = Parse.ToDecimal(HaveSetData.Rows(0)("suryo"), False)

                    ' 按分率計算
                    Dim andRitsu As Decimal = 0
                    ' A zero base volume leaves the ratio at 0, so every line of this breakdown,
                    ' and of any breakdown nested under it, gets volume 0 instead of a division
                    ' error.
                    If Not baseVolume = Decimal.Zero Then
                        andRitsu = suryo / baseVolume
                    End If

                    '' 按分計算後の数量取得
                    Dim aftetCalcVolum As DataTable = Nothing
                    Dim key As New KjSekouchiwakeDEditEntity
                    key.WorkKbn = sekoUchiwake.WorkKbn
                    key.TypeNbr = sekoUchiwake.TypeNbr
                    key.KoujiNbr = sekoUchiwake.KoujiNbr
                    key.CommonCode = sekoUchiwake.CommonCode
                    key.UchiwakeId = Parse.ToInteger(HaveSetData.Rows(0)("uchiwake_id"), False)
                    aftetCalcVolum = dop.GetkjSekoUchiwakeDEditData(key)

                    If aftetCalcVolum IsNot Nothing AndAlso aftetCalcVolum.Rows.Count > 0 Then

                        Dim Rs As DataRow() = aftetCalcVolum.Select()

                        Dim taniFlagList As New List(Of DirectConstructionDataEditEntity)
                        For Each SekoRs As DataRow In aftetCalcVolum.Rows()
                            Dim volume2 As Decimal = CommonDocumentPrint.RoundingUchiwakeSuryo( _
                                Me._initData.WorkKubun, Me._baseConstraction(0).ConstructionOrder, CType(SekoRs("suryo"), Decimal))
                            ' For example, suryo 30 with base 10 gives andRitsu 3. A line whose
                            ' rounded quantity is 1.255 then gives 3.765, and rounding to two
                            ' places away from zero makes it 3.77.
                            Dim volume1 As Decimal = Math.Round(andRitsu * volume2, 2, MidpointRounding.AwayFromZero)

                            ' Lines with an empty meisai_common_code are skipped entirely.
                            If SekoRs("meisai_common_code").ToString() <> "" Then
                                Dim commonCode As String = Parse.ToString(SekoRs("meisai_common_code"), False).Trim()
                                ' The class letter returned here drives every branch below. A
                                ' class that matches none of them, and a code that does not start
                                ' with '#', adds nothing.
                                Dim commonCodeKbn As String = Evdadex.Common.Utilities.GetMasterTypeOfCommonCode(commonCode, True)
                                Dim unitPriceKbn As UserCommonCodeDataTypes = Nothing

                                ' The user unit-price type is looked up only for class U. For the
                                ' other classes it stays Nothing, and the U conditions below never
                                ' reach it.
                                If commonCodeKbn.Equals("U") Then
                                    unitPriceKbn = Evdadex.Common.Utilities.GetUserUnitPriceType(dop, sekoUchiwake.WorkKbn, sekoUchiwake.KoujiNbr, commonCode)
                                End If

                                If CommonFunctions.MatchingValues(commonCodeKbn, "M", "R", "D", "H") OrElse
                                        (commonCodeKbn = "U" AndAlso
                                        CommonFunctions.MatchingValues(unitPriceKbn, UserCommonCodeDataTypes.Labor, UserCommonCodeDataTypes.Machine)) Then
                                    taniFlagList.Add(SetSekoUchiwakeDetailData(CType(volume1, Double), HaveSetData.Rows(0), SekoRs, "T", detailNbr))
                                ElseIf commonCodeKbn.Equals("Z") Then
                                    If Not CommonFunctions.MatchingValues(commonCode, SundryExpensesCodeALL) Then
                                        taniFlagList.Add(SetSekoUchiwakeDetailData(CType(volume1, Double), HaveSetData.Rows(0), SekoRs, "T", detailNbr))
                                    End If
                                ElseIf CommonFunctions.MatchingValues(commonCodeKbn, "T", "N", "S") OrElse
                                    (commonCodeKbn = "U" AndAlso unitPriceKbn = UserCommonCodeDataTypes.AB_Cost) Then
                                    Dim key2 As New KjSekouchiwakeEditEntity

                                    key2.WorkKbn = SekoRs("work_kbn").ToString()
                                    key2.TypeNbr = SekoRs("type_nbr").ToString()
                                    key2.KoujiNbr = SekoRs("kouji_nbr").ToString()
                                    key2.CommonCode = SekoRs("meisai_common_code").ToString()
                                    key2.TaiwaKumiawase = Parse.ToString(SekoRs("taiwa_kumiawase"), False)
                                    ' Nested lookups keep the current pass's cost kind, so a
                                    ' nested breakdown is read from the same direct or indirect
                                    ' side as its parent.
                                    key2.HiyoShubetsu = Me._initData.ChangeTableOfCommon

                                    ' Recursion passes the already scaled volume1, so the ratios
                                    ' multiply down the levels. A line worth 3.77 here, inside a
                                    ' nested breakdown whose base is 2, gives andRitsu 1.885
                                    ' there.
                                    SearchTsumiage(key2, volume1, dop, detailNbr)

                                ElseIf commonCodeKbn = "P" Then
                                    Dim setDetail As New DirectConstructionDataEditEntity

                                    setDetail = SetSekoUchiwakeDetailData(CType(volume1, Double), HaveSetData.Rows(0), SekoRs, "T", detailNbr)
                                    ' setDetail is built with kind 'T', so its Suryo1 is volume1.
                                    ' SearchPackage takes its key fields, KeijyoRitsu and Nbr from
                                    ' this entity.
                                    SearchPackage(setDetail, volume1)

                                ElseIf commonCodeKbn = "C" Then
                                    Dim keySeko As New KjSekouchiwakeEditEntity()
                                    keySeko.WorkKbn = SekoRs("work_kbn").ToString()
                                    keySeko.TypeNbr = SekoRs("type_nbr").ToString()
                                    keySeko.KoujiNbr = SekoRs("kouji_nbr").ToString()
                                    keySeko.CommonCode = SekoRs("meisai_common_code").ToString()
                                    keySeko.TaiwaKumiawase = Parse.ToString(SekoRs("taiwa_kumiawase"), False)
                                    keySeko.HiyoShubetsu = Me._initData.ChangeTableOfCommon

                                    ' A shared set is expanded like a breakdown, except that its
                                    ' line volumes are not rounded to two places.
                                    SearchShareSet(keySeko, volume1, dop, detailNbr)
                                ElseIf Parse.ToString(SekoRs("meisai_common_code"), False).StartsWith("#") Then
                                    taniFlagList.Add(SetSekoUchiwakeDetailData(CType(volume1, Double), HaveSetData.Rows(0), SekoRs, "T", detailNbr))
                                End If
                            End If
                        Next

                        For i As Integer = 0 To taniFlagList.Count - 1

                            ' Rows written here always pass False for the supply and
                            ' generated-product flags, so they never get the 'SK' kbn or a negated
                            ' amount.
                            Me.OutputReportDataToWork(taniFlagList(i), False, False)

                        Next

                    End If

                End If

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try

        End Sub

        ''' <summary>
        ''' This handles one level-6 detail row. CalcVolume gives the row's volume, the row is
        ''' copied with that volume, and it is routed by the expense class from JudgeExpensesCode
        ''' and by the class of its common code. An empty expense class skips the row. The row is
        ''' then either written directly or expanded as a breakdown, shared set or package.
        ''' </summary>
        Private Sub OutputReportDataSort(ByVal detailRow As DataRow)

            Dim In_Detail As New DirectConstructionDataEditEntity

            Try

                Dim patitonData As New DirectConstructionDataEditEntity
                ' This entity only carries the three inputs of CalcVolume; the full copy is made
                ' after the volume is known.
                patitonData.Suryo1 = CType(detailRow("suryo1").ToString, Double)
                patitonData.Suryo2 = detailRow("suryo2").ToString
                patitonData.KeijyoRitsu = CType(detailRow("keijyo_ritsu").ToString(), Double)
                Dim volume1 As Decimal = Me.CalcVolume(patitonData)

                In_Detail = Me.SetDirectDetailData(detailRow, volume1)
                Dim keihiSupply As Boolean = False
                Dim keihiGeneratedProduct As Boolean = False
                Dim keihiTemp As String

                '費用系の場合
                keihiTemp = CommonDocumentPrint.JudgeExpensesCode(In_Detail.KeihiKbn)
                ' An empty expense class means the row produces no output at all.
                If keihiTemp.ToString.Equals(String.Empty) Then
                    Return
                End If


                ' The expense class is compared as a number. '9' is written directly as a supply
                ' item, '12' and anything up to '8' go on to code classification, and a
                ' non-numeric value makes CType throw.
                If CType(keihiTemp, Integer) > 8 AndAlso (CType(keihiTemp, Double) <> 12) Then
                    keihiSupply = True
                    Me.OutputReportDataToWork(In_Detail, keihiSupply, keihiGeneratedProduct)
                Else
                    Dim commonCode As String = Parse.ToString(detailRow("syubetsu_nbr"), False).Trim()
                    Dim commonCodeKbn As String = Evdadex.Common.Utilities.GetMasterTypeOfCommonCode(commonCode, True)
                    Dim unitPriceKbn As UserCommonCodeDataTypes = Nothing

                    ' User codes are remapped: AB_Cost becomes 'T' and is searched as a breakdown,
                    ' while machine or labour becomes 'Z' and is written directly. Any other user
                    ' type keeps 'U', which the Select below also treats as a breakdown.
                    If commonCodeKbn.Equals("U") Then

                        unitPriceKbn = Evdadex.Common.Utilities.GetUserUnitPriceType(Parse.ToString(detailRow("work_kbn"), False), Parse.ToString(detailRow("kouji_nbr"), False), commonCode)
                        Select Case unitPriceKbn
                            Case UserCommonCodeDataTypes.AB_Cost
                                commonCodeKbn = "T"
                            Case UserCommonCodeDataTypes.Machine, UserCommonCodeDataTypes.Labor
                                commonCodeKbn = "Z"
                        End Select

                    End If

                    ' Class 12 continues through normal routing but sets the flag that makes
                    ' OutputReportDataToWork negate the amount, so such rows lower their group
                    ' totals.
                    If CType(keihiTemp, Double) = 12 Then
                        keihiGeneratedProduct = True
                    End If

                    Select Case commonCodeKbn

                        Case "M"
                            Me.OutputReportDataToWork(In_Detail, keihiSupply, keihiGeneratedProduct)

                        Case "T", "N", "S", "U"
                            Dim key As New KjSekouchiwakeEditEntity()

                            key.WorkKbn = In_Detail.WorkKubun
                            key.TypeNbr = In_Detail.TypeNbr
                            key.KoujiNbr = In_Detail.KoujiNbr
                            key.CommonCode = In_Detail.SyubetsuNbr

                            key.TaiwaKumiawase = In_Detail.TaiwaKumiawase
                            key.HiyoShubetsu = Me._initData.ChangeTableOfCommon

                            ' One operator is opened per detail row and passed down the whole
                            ' recursion, so nested searches share its connection. SearchPackage
                            ' opens its own operator instead.
                            Using dop As New SekoUchiwakeDataOperator(MyBase.DatabaseConnectionName)
                                Try
                                    ' The detail's nbr becomes the Nbr of every row expanded from
                                    ' it, which keeps the expanded rows inside the heading range
                                    ' of that detail.
                                    SearchTsumiage(key, volume1, dop, CType(detailRow("nbr"), Integer))
                                Catch ex As Exception
                                    Logger.WriteError(ex)
                                    Throw
                                End Try
                            End Using

                        Case "C"

                            Dim key As New KjSekouchiwakeEditEntity()

                            key.WorkKbn = In_Detail.WorkKubun
                            key.TypeNbr = In_Detail.TypeNbr
                            key.KoujiNbr = In_Detail.KoujiNbr
                            key.CommonCode = In_Detail.SyubetsuNbr

                            key.TaiwaKumiawase = In_Detail.TaiwaKumiawase
                            key.HiyoShubetsu = Me._initData.ChangeTableOfCommon

                            Using dop As New SekoUchiwakeDataOperator(MyBase.DatabaseConnectionName)

                                Try
                                    SearchShareSet(key, volume1, dop, CType(detailRow("nbr"), Integer))

                                Catch ex As Exception
                                    Logger.WriteError(ex)
                                    Throw
                                End Try
                            End Using

                        Case "Z"
                            ' Codes in SundryExpensesCodeALL fall into this empty branch and
                            ' produce no row.
                            If CommonFunctions.MatchingValues(commonCode, SundryExpensesCodeALL) Then

                            Else
                                Me.OutputReportDataToWork(In_Detail, keihiSupply, keihiGeneratedProduct)

                            End If

                        Case "R"
                            Me.OutputReportDataToWork(In_Detail, keihiSupply, keihiGeneratedProduct)

                        Case "D"
                            Me.OutputReportDataToWork(In_Detail, keihiSupply, keihiGeneratedProduct)

                        Case "H"
                            Me.OutputReportDataToWork(In_Detail, keihiSupply, keihiGeneratedProduct)

                        Case "P"
                            ' The package search uses the row's own volume and keijyo ratio;
                            ' SetDirectDetailData has already placed them in In_Detail.
                            Me.SearchPackage(In_Detail, volume1)

                    End Select
                End If

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try

        End Sub

        ''' <summary>
        ''' This expands a package code. It reads the breakdown header, then the header's lines
        ''' keyed by construction number, common code and uchiwake_id, with work kbn and type taken
        ''' from _initData. It hands the volume, keijyo ratio and lines to
        ''' CalculationPackageQuantity before classifying them. Leaf lines are built with kind 'P',
        ''' so each takes the value in its line's suryo column; nested breakdowns and shared sets
        ''' are also searched with that suryo.
        ''' </summary>
        Private Sub SearchPackage(ByVal detailList As DirectConstructionDataEditEntity, ByVal volume1 As Decimal)
            Try
                Dim HaveSetData As DataTable = Nothing
                Dim key As New KjSekouchiwakeEditEntity

                key.WorkKbn = detailList.WorkKubun
                key.TypeNbr = detailList.TypeNbr
                key.KoujiNbr = detailList.KoujiNbr
                key.CommonCode = detailList.SyubetsuNbr
                key.TaiwaKumiawase = detailList.TaiwaKumiawase
                key.HiyoShubetsu = Me._initData.ChangeTableOfCommon

                Using dop As New SekoUchiwakeDataOperator(MyBase.DatabaseConnectionName)
                    Try

                        HaveSetData = dop.GetKjSekoUchiwakeEditData(key)

                        If HaveSetData IsNot Nothing AndAlso HaveSetData.Rows.Count > 0 Then


                            Dim aftetCalcVolum As DataTable = Nothing

                            Dim secondKey As New KjSekouchiwakeDEditEntity()
                            secondKey.WorkKbn = _initData.WorkKubun
                            secondKey.TypeNbr = _initData.TypeNbr
                            secondKey.KoujiNbr = HaveSetData.Rows(0)("kouji_nbr").ToString()
                            secondKey.CommonCode = HaveSetData.Rows(0)("common_code").ToString()
                            ' A blank uchiwake_id makes the Integer conversion throw. The error is
                            ' logged by both Catch blocks before it reaches the caller.
                            secondKey.UchiwakeId = CType(HaveSetData.Rows(0)("uchiwake_id").ToString(), Integer)
                            aftetCalcVolum = dop.GetkjSekoUchiwakeDEditData(secondKey)

                            If aftetCalcVolum IsNot Nothing AndAlso aftetCalcVolum.Rows.Count > 0 Then

                                ' Rs holds the same DataRow objects as the table, so whatever
                                ' CalculationPackageQuantity writes into them is what the loop
                                ' below reads.
                                Dim Rs As DataRow() = aftetCalcVolum.Select()

                                Evdadex.Operation.UnitPriceAcquisition.CalculationPackageQuantity( _
                                    CDbl(volume1), CDbl(detailList.KeijyoRitsu), HaveSetData.Rows(0), Rs)

                                Dim taniFlagList As New List(Of DirectConstructionDataEditEntity)

                                For Each SekoRs As DataRow In Rs
                                    Dim commonCode As String = Parse.ToString(SekoRs("meisai_common_code"), False).Trim
                                    Dim commonCodeKbn As String = Evdadex.Common.Utilities.GetMasterTypeOfCommonCode(commonCode, True)
                                    Dim unitPriceKBn As UserCommonCodeDataTypes = Nothing
                                    If commonCodeKbn.Equals("U") Then
                                        unitPriceKBn = Evdadex.Common.Utilities.GetUserUnitPriceType(dop, detailList.WorkKubun, detailList.KoujiNbr, commonCode)
                                    End If
                                    If CommonFunctions.MatchingValues(commonCodeKbn, "M", "R", "D", "H") OrElse
                                        (commonCodeKbn = "U" AndAlso
                                        CommonFunctions.MatchingValues(unitPriceKBn, UserCommonCodeDataTypes.Labor, UserCommonCodeDataTypes.Machine)) Then

                                        taniFlagList.Add(SetSekoUchiwakeDetailData(volume1, HaveSetData.Rows(0), SekoRs, "P", detailList.Nbr))

                                    ElseIf commonCodeKbn.Equals("Z") Then

                                        If Not CommonFunctions.MatchingValues(commonCode, SundryExpensesCodeALL) Then
                                            taniFlagList.Add(SetSekoUchiwakeDetailData(volume1, HaveSetData.Rows(0), SekoRs, "P", detailList.Nbr))

                                        End If

                                    ElseIf (CommonFunctions.MatchingValues(commonCodeKbn, "T", "N", "S")) OrElse
                                    (commonCodeKbn = "U" AndAlso unitPriceKBn = UserCommonCodeDataTypes.AB_Cost) Then

                                        Dim key2 As New KjSekouchiwakeEditEntity

                                        key2.WorkKbn = SekoRs("work_kbn").ToString()
                                        key2.TypeNbr = SekoRs("type_nbr").ToString()
                                        key2.KoujiNbr = SekoRs("kouji_nbr").ToString()
                                        key2.CommonCode = SekoRs("meisai_common_code").ToString()
                                        key2.TaiwaKumiawase = CType(SekoRs("taiwa_kumiawase"), String)
                                        key2.TokyoTankaFlag = 0
                                        key2.HiyoShubetsu = Me._initData.ChangeTableOfCommon
                                        ' Unlike SearchTsumiage, the nested volume here is the
                                        ' line's own suryo as read after the package calculation,
                                        ' not a ratio-scaled value.
                                        SearchTsumiage(key2, CType(SekoRs("suryo").ToString(), Decimal), dop, detailList.Nbr)

                                    ElseIf commonCodeKbn.Equals("C") Then

                                        Dim keySeko As New KjSekouchiwakeEditEntity
                                        keySeko.WorkKbn = SekoRs("work_kbn").ToString()
                                        keySeko.TypeNbr = SekoRs("type_nbr").ToString()
                                        keySeko.KoujiNbr = SekoRs("kouji_nbr").ToString()
                                        keySeko.CommonCode = SekoRs("meisai_common_code").ToString()
                                        keySeko.TaiwaKumiawase = CType(SekoRs("taiwa_kumiawase"), String)
                                        keySeko.TokyoTankaFlag = 0
                                        keySeko.HiyoShubetsu = Me._initData.ChangeTableOfCommon
                                        SearchShareSet(keySeko, CType(SekoRs("suryo").ToString(), Decimal), dop, detailList.Nbr)

                                    ElseIf Parse.ToString(SekoRs("meisai_common_code"), False).StartsWith("#") Then

                                        taniFlagList.Add(SetSekoUchiwakeDetailData(volume1, HaveSetData.Rows(0), SekoRs, "P", detailList.Nbr))

                                    End If
                                Next
                                For i As Integer = 0 To taniFlagList.Count - 1

                                    ' Leaf rows are written after the loop, so the rows of nested
                                    ' breakdowns and shared sets appear in TEMPDETAIL ahead of
                                    ' them.
                                    Me.OutputReportDataToWork(taniFlagList(i), False, False)

                                Next


                            End If


                        End If

                    Catch ex As Exception
                        Logger.WriteError(ex)
                        Throw
                    End Try

                End Using

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try


        End Sub

        ''' <summary>
        ''' This writes one priced leaf row to TEMPDETAIL. The unit price is Tanka for an initial
        ''' construction (ConstructionKbn 1) and Tanka2 otherwise, and the amount is CalcKingaku of
        ''' Suryo1 and that price. The common-code class sets the sort number, the report kbn and
        ''' the remarks: machines get 'K', labour 'R', and the other classes 'Z'. The supply flag
        ''' overrides these with Supply and 'SK'.
        ''' </summary>
        Private Sub OutputReportDataToWork(ByVal detail As DirectConstructionDataEditEntity, ByVal keihiSupply As Boolean, ByVal keihiGeneratedProduct As Boolean)

            Dim ent As New DocumentPrintEntity

            Try

                Dim strTanka As Decimal = Nothing

                strTanka = 0
                ' ConstructionKbn is read from _baseConstraction(0), so every row of one print
                ' uses the same choice between the initial and the changed price.
                If CType(Me._baseConstraction(0).ConstructionKbn, Double) = 1 Then
                    strTanka = New Decimal(detail.Tanka)
                Else
                    strTanka = New Decimal(detail.Tanka2)
                End If

                ' For example, Suryo1 12.5 at price 800 with a unit other than C1 passes 10000 to
                ' TC.
                Dim strBookings As Decimal = Me.CalcKingaku(detail.Suryo1, strTanka, detail.TaniCode)

                If keihiGeneratedProduct Then

                    ' Generated products are stored with a negative amount, so the later
                    ' SUM(SumKingaku) totals subtract them.
                    strBookings = strBookings * -1

                End If

                Dim showUnitName As String = detail.TaniName
                Dim showTekiyo1 As String = String.Empty
                Dim showTekiyo2 As String = String.Empty

                Select Case Evdadex.Common.Utilities.GetMasterTypeOfCommonCode(detail.SyubetsuNbr, True)

                    Case "M"
                        Me._dataSortNo = WkSordOrder.Machine
                        Me._dataKbn = "K"
                        showTekiyo2 = "標準時間 "
                        ' For example, KadouKbn1 6.5 with KadouKbn3 0 gives 't = 6.5 ' followed by
                        ' the standard-work text; with KadouKbn1 0 the standard-time prefix is
                        ' kept instead. KadouKbn3 1 and 2 append the two fixed rock texts, and any
                        ' other value appends the number with a percent suffix, except on supply
                        ' rows.
                        If Not detail.KadouKbn1 = Decimal.Zero Then


                            showTekiyo2 = "t = " & CType(detail.KadouKbn1, String) & Space(1)


                        End If
                        Select Case detail.KadouKbn3
                            Case 0
                                showTekiyo2 = showTekiyo2 & "標準作業"
                            Case 1
                                showTekiyo2 = showTekiyo2 & "岩１作業"
                            Case 2
                                showTekiyo2 = showTekiyo2 & "岩２作業"
                            Case Else
                                If keihiSupply = False Then
                                    showTekiyo2 = showTekiyo2 & CType(detail.KadouKbn3, String) & "％割増"
                                End If
                        End Select

                        ' KadouKbn2 1, 3 or 6 show the common-use-day unit, and 4 or 7 show the
                        ' day unit. Each adds a per-unit Tekiyo1 text, but only on supply rows;
                        ' other values keep the master unit name.
                        If (detail.KadouKbn2 = 1 Or detail.KadouKbn2 = 3 Or detail.KadouKbn2 = 6) Then
                            showUnitName = "供用日"
                            If keihiSupply Then
                                showTekiyo1 = "供用日当たり"
                            End If
                        ElseIf (detail.KadouKbn2 = 4 Or detail.KadouKbn2 = 7) Then
                            showUnitName = "日"
                            If keihiSupply Then
                                showTekiyo1 = "日当たり"
                            End If
                        End If

                    Case "Z"
                        Me._dataSortNo = WkSordOrder.Material
                        Me._dataKbn = "Z"

                    Case "R"
                        Me._dataSortNo = WkSordOrder.Roumu
                        Me._dataKbn = "R"
                        ' The labour factor is shown with three decimals, so 1.2 becomes '1.200'
                        ' after the fixed prefix.
                        showTekiyo2 = "労務割増 " & detail.Roumu.ToString("0.000")

                    Case "U"
                        Me._dataSortNo = WkSordOrder.User
                        Me._dataKbn = "Z"

                    Case "D"
                        Me._dataSortNo = WkSordOrder.MarketPrice
                        Me._dataKbn = "Z"

                    Case "H"
                        Me._dataSortNo = WkSordOrder.Standard
                        Me._dataKbn = "Z"

                    Case Else
                        ' '#' codes are treated as materials. Codes that match no class and do not
                        ' start with '#' keep the previous row's sort number and kbn, because
                        ' those are fields.
                        If detail.SyubetsuNbr.StartsWith("#") Then
                            Me._dataSortNo = WkSordOrder.Material
                            Me._dataKbn = "Z"
                        End If

                End Select

                ' The supply flag overrides whatever the class chose, so supply rows always land
                ' in the 'SK' group whatever their code.
                If keihiSupply Then
                    Me._dataSortNo = WkSordOrder.Supply
                    Me._dataKbn = "SK"

                End If

                ent.ReportD0003SortNo = Me._dataSortNo
                ent.ReportD0003DKbn = Me._dataKbn
                ent.ReportD0003Indent = 0
                ent.ReportD0003Nbr = detail.Nbr
                ent.ReportD0003KousyuNbr = detail.KousyuNbr
                ent.ReportD0003ItemName1 = detail.Meisyo
                ent.ReportD0003ItemName2 = detail.Kikaku
                ent.ReportD0003ItemName3 = ""
                ' The volume is written as text in the current culture for display. SumVolume
                ' keeps the numeric value that the totals use.
                ent.ReportD0003Volume = detail.Suryo1.ToString()
                ent.ReportD0003Unit = showUnitName
                ent.ReportD0003Tanka = strTanka

                ent.ReportD0003Kingaku = strBookings
                ent.ReportD0003Tekiyo1 = showTekiyo1
                ent.ReportD0003Tekiyo2 = showTekiyo2
                ' The code fills both Tekiyo3, which is blanked for '#' codes in
                ' SetReportTableItem, and CommonCode, which is the grouping key in both layouts.
                ent.ReportD0003Tekiyo3 = detail.SyubetsuNbr
                ent.ReportD0003CommonCode = detail.SyubetsuNbr
                ent.ReportD0003SumVolume = detail.Suryo1
                ent.ReportD0003SumKingaku = strBookings
                ent.ReportD0003Roumu = detail.Roumu
                ent.ReportD0003KadouKbn1 = detail.KadouKbn1
                ent.ReportD0003KadouKbn2 = detail.KadouKbn2
                ent.ReportD0003KadouKbn3 = detail.KadouKbn3
                ent.ReportD0003KadouKbn4 = detail.KadouKbn4
                ent.ReportD0003TeikyomotoCode = detail.TeikyomotoCode
                Dim dr As DataRow = Me.SetReportTableItem(ent, Me._tempDetail)
                Me._tempDetail.Rows.Add(dr)


            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try

        End Sub

        ''' <summary>
        ''' This works like SearchTsumiage but builds lines with kind 'C' and keeps volume1 =
        ''' andRitsu × rounded quantity unrounded. Ratio 3 and quantity 1.255 give 3.765 here, where
        ''' SearchTsumiage gives 3.77. Kind 'C' is not 'P', so leaf rows still take volume1 as their
        ''' quantity.
        ''' </summary>
        Private Sub SearchShareSet(ByVal sekoUchiwake As KjSekouchiwakeEditEntity, ByVal suryo As Decimal, _
                             ByVal dop As SekoUchiwakeDataOperator, ByVal detailNbr As Integer)

            Dim HaveSetData As DataTable = Nothing
            Try

                '' 施工内訳取得
                HaveSetData = dop.GetKjSekoUchiwakeEditData(sekoUchiwake)

                Dim baseVolume As Decimal

                If HaveSetData IsNot Nothing AndAlso HaveSetData.Rows.Count > 0 Then

                    baseVolume = Parse.ToDecimal(HaveSetData.Rows(0)("suryo"), False)

                    ' 按分率計算
                    Dim andRitsu As Decimal = 0
                    If Not baseVolume = Decimal.Zero Then
                        ' A zero base leaves the ratio at 0, so the lines of this set, and of
                        ' anything nested under it, get volume 0.
                        andRitsu = suryo / baseVolume
                    End If

                    '' 按分計算後の数量取得
                    Dim aftetCalcVolum As DataTable = Nothing
                    Dim key As New KjSekouchiwakeDEditEntity
                    key.WorkKbn = sekoUchiwake.WorkKbn
                    key.TypeNbr = sekoUchiwake.TypeNbr
                    key.KoujiNbr = sekoUchiwake.KoujiNbr
                    key.CommonCode = sekoUchiwake.CommonCode
                    key.UchiwakeId = Parse.ToInteger(HaveSetData.Rows(0)("uchiwake_id"), False)
                    aftetCalcVolum = dop.GetkjSekoUchiwakeDEditData(key)

                    If aftetCalcVolum IsNot Nothing AndAlso aftetCalcVolum.Rows.Count > 0 Then

                        Dim Rs As DataRow() = aftetCalcVolum.Select()

                        Dim taniFlagList As New List(Of DirectConstructionDataEditEntity)
                        For Each SekoRs As DataRow In aftetCalcVolum.Rows()
                            Dim volume2 As Decimal = CommonDocumentPrint.RoundingUchiwakeSuryo( _
                                Me._initData.WorkKubun, Me._baseConstraction(0).ConstructionOrder, CType(SekoRs("suryo"), Decimal))
                            Dim volume1 As Decimal = andRitsu * volume2

                            If SekoRs("meisai_common_code").ToString() <> "" Then
                                Dim commonCode As String = Parse.ToString(SekoRs("meisai_common_code"), False).Trim()
                                Dim commonCodeKbn As String = Evdadex.Common.Utilities.GetMasterTypeOfCommonCode(commonCode, True)
                                Dim unitPriceKbn As UserCommonCodeDataTypes = Nothing

                                If commonCodeKbn.Equals("U") Then
                                    unitPriceKbn = Evdadex.Common.Utilities.GetUserUnitPriceType(dop, sekoUchiwake.WorkKbn, sekoUchiwake.KoujiNbr, commonCode)
                                End If

                                If CommonFunctions.MatchingValues(commonCodeKbn, "M", "R", "D", "H") OrElse
                                        (commonCodeKbn = "U" AndAlso
                                        CommonFunctions.MatchingValues(unitPriceKbn, UserCommonCodeDataTypes.Labor, UserCommonCodeDataTypes.Machine)) Then
                                    taniFlagList.Add(SetSekoUchiwakeDetailData(CType(volume1, Double), HaveSetData.Rows(0), SekoRs, "C", detailNbr))
                                ElseIf commonCodeKbn.Equals("Z") Then
                                    If Not CommonFunctions.MatchingValues(commonCode, SundryExpensesCodeALL) Then
                                        taniFlagList.Add(SetSekoUchiwakeDetailData(CType(volume1, Double), HaveSetData.Rows(0), SekoRs, "C", detailNbr))
                                    End If
                                ElseIf CommonFunctions.MatchingValues(commonCodeKbn, "T", "N", "S") OrElse
                                    (commonCodeKbn = "U" AndAlso unitPriceKbn = UserCommonCodeDataTypes.AB_Cost) Then
                                    Dim key2 As New KjSekouchiwakeEditEntity

                                    key2.WorkKbn = SekoRs("work_kbn").ToString()
                                    key2.TypeNbr = SekoRs("type_nbr").ToString()
                                    key2.KoujiNbr = SekoRs("kouji_nbr").ToString()
                                    key2.CommonCode = SekoRs("meisai_common_code").ToString()
                                    key2.TaiwaKumiawase = Parse.ToString(SekoRs("taiwa_kumiawase"), False)
                                    key2.HiyoShubetsu = Me._initData.ChangeTableOfCommon

                                    SearchTsumiage(key2, CType(volume1, Decimal), dop, detailNbr)

                                ElseIf commonCodeKbn = "P" Then
                                    Dim setDetail As New DirectConstructionDataEditEntity

                                    setDetail = SetSekoUchiwakeDetailData(CType(volume1, Double), HaveSetData.Rows(0), SekoRs, "C", detailNbr)
                                    SearchPackage(setDetail, volume1)

                                ElseIf commonCodeKbn.Equals("C") Then
                                    Dim keySeko As New KjSekouchiwakeEditEntity()
                                    keySeko.WorkKbn = SekoRs("work_kbn").ToString()
                                    keySeko.TypeNbr = SekoRs("type_nbr").ToString()
                                    keySeko.KoujiNbr = SekoRs("kouji_nbr").ToString()
                                    keySeko.CommonCode = SekoRs("meisai_common_code").ToString()
                                    keySeko.TaiwaKumiawase = Parse.ToString(SekoRs("taiwa_kumiawase"), False)
                                    keySeko.HiyoShubetsu = Me._initData.ChangeTableOfCommon

                                    ' A shared set inside a shared set recurses with the unrounded
                                    ' volume, so the ratios multiply across the levels.
                                    SearchShareSet(keySeko, volume1, dop, detailNbr)
                                ElseIf Parse.ToString(SekoRs("meisai_common_code"), False).StartsWith("#") Then
                                    taniFlagList.Add(SetSekoUchiwakeDetailData(CType(volume1, Double), HaveSetData.Rows(0), SekoRs, "C", detailNbr))
                                End If
                            End If
                        Next

                        For i As Integer = 0 To taniFlagList.Count - 1

                            Me.OutputReportDataToWork(taniFlagList(i), False, False)

                        Next

                    End If

                End If

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try

        End Sub

        ''' <summary>
        ''' 単価算出Ｂ数量算出
        ''' </summary>
        Private Function CalcVolume(ByVal detail As DirectConstructionDataEditEntity) As Decimal
            Try

                ' An initial construction (ConstructionKbn 1) scales Suryo1, and any other kind
                ' scales Suryo2, each by KeijyoRitsu. For example, Suryo1 4 with ratio 1.5 gives
                ' 6. The change case multiplies in Double and converts the product to Decimal.
                If CType(Me._baseConstraction(0).ConstructionKbn, Double) = 1 Then
                    ' 当初
                    Return detail.Suryo1 * detail.KeijyoRitsu
                Else
                    Return New Decimal(detail.Suryo2 * CType(detail.KeijyoRitsu, Double))
                End If

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try

        End Function

        ''' <summary>
        ''' 単価算出Ｂ金額算出
        ''' </summary>
        Private Function CalcKingaku(ByVal volume As Decimal, ByVal tanka As Decimal, ByVal taniCode As String) As Decimal

            Try

                ' Unit code C1 is priced per 100 units: volume 250 at 40 gives 250 / 100 × 40 =
                ' 100 before TC. Any other unit gives volume × price. Both results go through TC
                ' with argument 1.
                If taniCode = "C1" Then
                    Return TC(volume / New Decimal(100) * tanka, 1)
                Else
                    Return TC(volume * tanka, 1)
                End If

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try

        End Function

        ''' <summary>
        ''' This handles print class 1. TEMPDETAIL is sorted into a copy, and for each distinct
        ''' report kbn a header table, a detail table with one row per key, a bottom table with the
        ''' kbn total, and header-right and footer-left tables are built. Everything goes into the
        ''' _reportData field, which is cleared first. The result is written to one workbook in
        ''' multi-output mode, unless a window title shows the output file is already open.
        ''' </summary>
        Private Sub ChangeTableNameOutputReport()

            Dim templatePath As String = String.Empty
            Dim _outputFile As String = String.Empty
            Try
                Dim view As DataView = New DataView(_tempData.Tables(TempDetail))
                ' Sorting by SortNo and then by every grouping key puts rows with the same code
                ' next to each other whenever the other keys also agree. SortNo is compared as
                ' text.
                view.Sort = ("SortNo , CommonCode , Roumu , KadouKbn1 , KadouKbn2 , KadouKbn3 , KadouKbn4 , TeikyomotoCode , Nbr")
                Dim dtsortNo As DataTable = _tempData.Tables(TempDetail).Clone

                For Each v As DataRowView In view
                    ' ImportRow copies the rows, so the edits made to them below change this
                    ' sorted copy, not TEMPDETAIL.
                    dtsortNo.ImportRow(v.Row)
                Next

                Dim distinct As Boolean = True
                Dim column As String() = {"DKbn"}
                ' The distinct DKbn values, taken in view order, decide which tables exist and in
                ' what order. Z rows with sort number 1 come first, followed by R (3) and K (4).
                Dim dtSortDistinct As DataTable = view.ToTable(distinct, column)


                Dim detailsTableName As String = String.Empty
                Dim commonCodeK As String = String.Empty

                Dim roumuK As String = String.Empty
                Dim kadouKbm1K As String = String.Empty
                Dim kadouKbm2K As String = String.Empty
                Dim kadouKbm3K As String = String.Empty
                Dim kadouKbm4K As String = String.Empty
                Dim teikyomotoCodeK As String = String.Empty

                If Not CommonFunctions.IsNull(Me._reportData) AndAlso Not CommonFunctions.IsNull(Me._reportData.Tables) AndAlso Me._reportData.Tables.Count > 0 Then
                    ' The field is cleared so that a second class-1 print does not add tables
                    ' whose names already exist.
                    Me._reportData.Tables.Clear()
                End If

                For Each rowHead As DataRow In dtSortDistinct.Rows
                    'ヘッダーデータ作成

                    Me._reportData.Tables.Add(MakeHeaderDataMain(rowHead("DKbn").ToString()))
                    ' tableCount numbers the emitted rows 1, 2, 3 within each kbn, and this
                    ' replaces their original Nbr.
                    Dim tableCount As Integer = 1
                    ' 区分ごとに前行のキーを戻す（前の区分の最終行と同じコードの先頭行を飛ばさない）
                    commonCodeK = String.Empty
                    detailsTableName = String.Format("{0}_DETAILS", rowHead("DKbn"))
                    Dim dt As DataTable = _tempData.Tables(TempDetail).Clone
                    dt.TableName = detailsTableName

                    For Each rowCommon As DataRow In dtsortNo.Rows

                        If rowHead("DKbn") = rowCommon("DKbn") Then
                            If Parse.ToString(rowCommon("DKbn"), False).Trim.Equals("K") Then
                                ' Machine rows ('K') are skipped only when code, labour factor,
                                ' all four KadouKbn values and provider code equal those of the
                                ' previously emitted row. The sum filter below already covers
                                ' every row with that key, so the skipped row's amount is still
                                ' counted once.
                                If commonCodeK = rowCommon("CommonCode").ToString() _
                                    AndAlso roumuK = rowCommon("Roumu").ToString() AndAlso kadouKbm1K = rowCommon("KadouKbn1").ToString() AndAlso kadouKbm2K = rowCommon("KadouKbn2").ToString() _
                                    AndAlso kadouKbm3K = rowCommon("KadouKbn3").ToString() AndAlso kadouKbm4K = rowCommon("KadouKbn4").ToString() AndAlso teikyomotoCodeK = rowCommon("TeikyomotoCode").ToString() Then
                                    Continue For
                                End If

                            Else

                                '機械賃料以外の時かつ摘要欄と歩掛補正が一緒の時は行を作りなし（労務の時のみフラグ有り）
                                If commonCodeK = rowCommon("CommonCode").ToString() AndAlso roumuK = rowCommon("Roumu").ToString() _
                                    AndAlso teikyomotoCodeK = rowCommon("TeikyomotoCode").ToString() Then
                                    ' For the other kbns, only code, labour factor and provider
                                    ' code decide whether a row is skipped, so different KadouKbn
                                    ' values merge into one row.
                                    Continue For
                                End If
                            End If

                            Dim dr As DataRow = dt.NewRow()
                            ' dr is rebound to the sorted copy's own row, so the edits below are
                            ' made on that row before ImportRow copies it into dt.
                            dr = rowCommon

                            '摘要・摘要２設定

                            '摘要変更のため、汎用ロジックをコーディング 
                            Dim tekiyo1 As String = String.Empty

                            If dr("TeikyomotoCode").ToString <> String.Empty Then
                                ' The provider codes are comma-separated. 'A1,B2' becomes the
                                ' names of A1 and B2 joined by one space, each looked up under kbn
                                ' "3" at the unit-price effective date.
                                Dim ListCode As String() = dr("TeikyomotoCode").ToString.Split(","c)
                                For i As Integer = 0 To ListCode.Count - 1
                                    If i = 0 Then
                                        tekiyo1 = Me.GetCodeMasterDataName("3", ListCode(i), Me._baseConstraction(0).UnitPriceEffectiveDate)
                                    Else
                                        tekiyo1 &= " " & Me.GetCodeMasterDataName("3", ListCode(i), Me._baseConstraction(0).UnitPriceEffectiveDate)
                                    End If
                                Next

                            End If
                            dr("Tekiyo1") = tekiyo1

                            ' 同じコードでも区分（機械・材料・労務・支給品）が違う行は合算しない
                            Dim filter As String = "DKbn = '" & rowCommon("DKbn").ToString() & "' and CommonCode = '" & rowCommon("CommonCode").ToString() & "' and "
                            ' Decimal key columns are matched against their quoted text form,
                            ' which the DataTable expression converts to the column type.
                            If Parse.ToString(rowCommon("DKbn"), False).Trim.Equals("K") Then
                                filter &= "Roumu = '" & rowCommon("Roumu").ToString() & "' and KadouKbn1 = '" & rowCommon("KadouKbn1").ToString() & "' and KadouKbn2 = '" & rowCommon("KadouKbn2").ToString() & "' and KadouKbn3 = '" & rowCommon("KadouKbn3").ToString() & "' and KadouKbn4 = '" & rowCommon("KadouKbn4").ToString() & "' and TeikyomotoCode = '" & rowCommon("TeikyomotoCode").ToString() & "' "
                            Else
                                filter &= "Roumu = '" & rowCommon("Roumu").ToString() & "' and TeikyomotoCode = '" & rowCommon("TeikyomotoCode").ToString() & "' "
                            End If

                            dr("Nbr") = tableCount
                            ' The shown volume and amount are the sums over every row of the key.
                            ' For example, rows with volumes 3.5 and 1.5 give 5 on the single
                            ' emitted row.
                            dr("Volume1") = dtsortNo.Compute("SUM(SumVolume)", filter)
                            dr("Kingaku1") = dtsortNo.Compute("SUM(SumKingaku)", filter)
                            ' Column lookup ignores case, so these two lines overwrite SumVolume
                            ' and SumKingaku of the source row with the key totals.
                            dr("sumVolume") = dtsortNo.Compute("SUM(SumVolume)", filter)
                            dr("sumKingaku") = dtsortNo.Compute("SUM(SumKingaku)", filter)
                            dt.ImportRow(dr)
                            commonCodeK = rowCommon("CommonCode").ToString()
                            roumuK = rowCommon("Roumu").ToString()
                            kadouKbm1K = rowCommon("KadouKbn1").ToString()
                            kadouKbm2K = rowCommon("KadouKbn2").ToString()
                            kadouKbm3K = rowCommon("KadouKbn3").ToString()
                            kadouKbm4K = rowCommon("KadouKbn4").ToString()
                            teikyomotoCodeK = rowCommon("TeikyomotoCode").ToString()
                            tableCount = tableCount + 1
                        End If

                    Next

                    Me._reportData.Tables.Add(dt)

                    Dim bottomsTableName As String = String.Empty
                    bottomsTableName = String.Format("{0}_BOTTOMS", rowHead("DKbn"))
                    Dim dtBottoms As DataTable = _tempData.Tables(TempDetail).Clone
                    dtBottoms.TableName = bottomsTableName

                    Dim workReportDataEntity As New DocumentPrintEntity
                    Dim f As String = "DKbn = '" & rowHead("DKbn").ToString() & "'"
                    Dim total As Decimal = Nothing
                    If dt.Rows.Count > 0 Then
                        ' On an empty detail table the Compute is skipped and total stays 0.
                        total = CType(dt.Compute("SUM(SumKingaku)", f), Decimal)
                    End If

                    Dim strDKbn As String = String.Empty
                    ' Kbns outside this list get an empty label, so their total row shows only the
                    ' fixed suffix.
                    Select Case rowHead("DKbn").ToString()

                        Case "M", "K" ' 機械は区分 "K" で集計される
                            strDKbn = "機械"

                        Case "Z"
                            strDKbn = "材料"

                        Case "R"
                            strDKbn = "労務"

                        Case "S"
                            strDKbn = "市場単価"

                        Case "SK"
                            strDKbn = "支給品"

                        Case Else

                    End Select

                    strDKbn = String.Format("{0}費合計", strDKbn)
                    ' The total row uses SortNo 9 and a blank DKbn, and lives in its own
                    ' '<kbn>_BOTTOMS' table, so it takes no part in the detail sums.
                    workReportDataEntity.ReportD0003SortNo = 9
                    workReportDataEntity.ReportD0003DKbn = ""
                    workReportDataEntity.ReportD0003Indent = 0
                    workReportDataEntity.ReportD0003Nbr = 0
                    workReportDataEntity.ReportD0003ItemName1 = strDKbn
                    workReportDataEntity.ReportD0003ItemName2 = ""
                    workReportDataEntity.ReportD0003ItemName3 = ""
                    workReportDataEntity.ReportD0003Volume = ""
                    workReportDataEntity.ReportD0003Unit = ""
                    workReportDataEntity.ReportD0003Tanka = ""
                    workReportDataEntity.ReportD0003Kingaku = total
                    workReportDataEntity.ReportD0003Tekiyo1 = ""
                    workReportDataEntity.ReportD0003Tekiyo2 = ""
                    workReportDataEntity.ReportD0003Tekiyo3 = ""
                    workReportDataEntity.ReportD0003CommonCode = ""
                    workReportDataEntity.ReportD0003SumVolume = 0
                    workReportDataEntity.ReportD0003SumKingaku = total

                    Dim drBottoms As DataRow = Me.SetReportTableItem(workReportDataEntity, dtBottoms)
                    dtBottoms.Rows.Add(drBottoms)
                    Me._reportData.Tables.Add(dtBottoms)

                    ' The header-right and footer-left tables are added per kbn, after the kbn's
                    ' header, detail and bottom tables.
                    Me.MakeReportDataHeader(Me._reportData, rowHead("DKbn").ToString())
                    Me.MakeReportDataFooterLeft(Me._reportData, rowHead("DKbn").ToString())
                Next rowHead

                '出力ファイルパス設定
                Me.SetReportPath(templatePath, _outputFile, kbn:="0")

                ' The shared window list is emptied so that titles from an earlier check do not
                ' block this one.
                If Not CommonDocumentPrint._hasExcelWindowList Is Nothing Then
                    CommonDocumentPrint._hasExcelWindowList.Clear()
                End If

                If CommonDocumentPrint.EnumWindows(New CommonDocumentPrint.EnumExcelWindowsListDelegate(AddressOf CommonDocumentPrint.GetEnumExcelWindowsList), IntPtr.Zero) Then

                    Dim fileName As String = _outputFile.Substring(_outputFile.LastIndexOf("\") + 1)
                    For Each key As IntPtr In CommonDocumentPrint._hasExcelWindowList.Keys
                        ' A title such as 'abc.xlsx - Excel' has 'Excel' at index 11; subtracting
                        ' 3 for ' - ' leaves 'abc.xlsx', which is compared with the output file
                        ' name. Titles containing the saved-message text are first rewritten to
                        ' contain 'Excel'.
                        If (CommonDocumentPrint._hasExcelWindowList.Item(key).Replace("保存しました", "Excel").IndexOf("Excel") - 3 > 0) AndAlso
                            (CommonDocumentPrint._hasExcelWindowList.Item(key).Substring(0, CommonDocumentPrint._hasExcelWindowList.Item(key).Replace("保存しました", "Excel").IndexOf("Excel") - 3) = fileName) Then
                            MessageBox.Show(String.Format("{0}は開かれています。", _outputFile))
                            ' Returning here leaves _reportData filled but writes nothing, and the
                            ' user only sees the file-open message.
                            Return
                        End If
                    Next

                End If

                ' Multi-output mode is passed as True here, whereas the heading layout passes
                ' False.
                Me.MakeExcelReport(templatePath, _outputFile, True, _reportData)
                OutputReport.FileOpen(_outputFile)

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try

        End Sub

        ''' <summary>
        ''' This builds 'KU_DETAILS' by copying every WK_KU_DETAILS row, then a 'KALL' row, then
        ''' every WK_KK_DETAILS row. Both work tables must be in the passed DataSet: Tables(name)
        ''' returns Nothing for a missing name and the loop then throws. A KU header, header-right
        ''' and footer-left table are added, and the workbook is written in single-output mode.
        ''' </summary>
        Private Sub ChangeTableNameOutputReportLv1(ByRef _reportData As DataSet)

            Try

                Dim nbrs As New ArrayList

                Dim templatePath As String = String.Empty
                Dim outputFile As String = String.Empty

                Dim himokuKbName As String = "KU"
                Dim detailsTableName As String = String.Format("{0}_DETAILS", himokuKbName)
                Dim directWorkTableName As String = "WK_" & String.Format("{0}_DETAILS", "KU")
                Dim indirectWorkTableName As String = "WK_" & String.Format("{0}_DETAILS", "KK")

                Dim dt As DataTable = _tempData.Tables(TempDetail).Clone
                dt.TableName = detailsTableName
                _reportData.Tables.Add(MakeHeaderDataMain(himokuKbName))


                For Each rowCommon As DataRow In _reportData.Tables(directWorkTableName).Rows


                    dt.ImportRow(rowCommon)

                Next

                Dim detailCount As Integer = 0

                For Each rowCommon As DataRow In _reportData.Tables(indirectWorkTableName).Rows

                    ' The 'KALL' row is inserted just before the first indirect row, so it is
                    ' absent when the indirect table is empty.
                    If detailCount = 0 Then

                        Dim filter As String = "DKbn = 'L1'"
                        Dim drAll As DataRow = dt.NewRow()
                        drAll("Nbr") = 0
                        drAll("DKbn") = "KALL"
                        drAll("Indent") = 0
                        drAll("Himoku1") = "共通仮設費積上分"
                        drAll("Himoku2") = ""
                        drAll("Himoku3") = ""
                        drAll("Volume1") = ""
                        drAll("Tani") = ""
                        drAll("Tanka1") = ""
                        ' This sums SumKingaku over the indirect 'L1' rows. Those rows carry
                        ' kingaku in SumKingaku, so the value is the total of the indirect level-1
                        ' headings.
                        drAll("Kingaku1") = _reportData.Tables(indirectWorkTableName).Compute("SUM(SumKingaku)", filter)
                        drAll("Volume2") = ""
                        drAll("Tanka2") = ""
                        drAll("Kingaku2") = ""
                        drAll("Tekiyo1") = ""
                        drAll("Tekiyo2") = ""
                        drAll("Tekiyo3") = ""
                        drAll("SumKingaku") = _reportData.Tables(indirectWorkTableName).Compute("SUM(SumKingaku)", filter)

                        dt.Rows.Add(drAll)

                    End If


                    dt.ImportRow(rowCommon)

                    detailCount = detailCount + 1
                Next

                _reportData.Tables.Add(dt)

                Me.MakeReportDataHeader(_reportData, himokuKbName)
                Me.MakeReportDataFooterLeft(_reportData, himokuKbName)
                Me.SetReportPath(templatePath, outputFile, kbn:="1")

                If Not CommonDocumentPrint._hasExcelWindowList Is Nothing Then
                    CommonDocumentPrint._hasExcelWindowList.Clear()
                End If

                If CommonDocumentPrint.EnumWindows(New CommonDocumentPrint.EnumExcelWindowsListDelegate(AddressOf CommonDocumentPrint.GetEnumExcelWindowsList), IntPtr.Zero) Then

                    Dim fileName As String = outputFile.Substring(outputFile.LastIndexOf("\") + 1)
                    For Each key As IntPtr In CommonDocumentPrint._hasExcelWindowList.Keys
                        If ((CommonDocumentPrint._hasExcelWindowList.Item(key).Replace("保存しました", "Excel").IndexOf("Excel") - 3) > 0) AndAlso
                            (CommonDocumentPrint._hasExcelWindowList.Item(key).Substring(0, CommonDocumentPrint._hasExcelWindowList.Item(key).Replace("保存しました", "Excel").IndexOf("Excel") - 3) = fileName) Then
                            MessageBox.Show(String.Format("{0}は開かれています。", outputFile))
                            Return
                        End If
                    Next

                End If

                ' Multi-output mode is False because a single KU table set is written.
                Me.MakeExcelReport(templatePath, outputFile, False, _reportData)
                OutputReport.FileOpen(outputFile)

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try

        End Sub
        ''' <summary>
        ''' This builds 'WK_KU_DETAILS' (himokuKbn 1) or 'WK_KK_DETAILS' (2) from that side's
        ''' TEMPDETAIL rows in Nbr order. Headings above compLevel are copied as they are. Each
        ''' heading at compLevel is copied and followed, for every report kbn in its range, by a
        ''' '&lt;kbn&gt;ALL' subtotal row and then one row per common code with summed volume and
        ''' amount. Finally the first row's Kingaku1 becomes the sum of all the subtotal rows.
        ''' </summary>
        Private Sub ChangeTableNameOutputReportComp(ByRef _reportData As DataSet, ByVal himokuKbn As Integer, ByVal compLevel As Integer)

            Dim himokuKbName As String = String.Empty

            If himokuKbn = 1 Then
                himokuKbName = "KU"
            Else
                himokuKbName = "KK"
            End If

            Try

                Dim view As DataView = New DataView(_tempData.Tables(TempDetail))
                view.Sort = ("DirectOrCommon , Nbr")

                Dim dtHimokuKbn As DataTable = _tempData.Tables(TempDetail).Clone

                For Each v As DataRowView In view

                    ' Only rows whose DirectOrCommon equals himokuKbn are kept, so direct and
                    ' indirect rows never mix in one work table.
                    If himokuKbn = CType(v("DirectOrCommon").ToString(), Double) Then
                        dtHimokuKbn.ImportRow(v.Row)
                    End If
                Next

                Dim previousCommonCode As String = String.Empty

                Dim workTableName As String = String.Empty
                workTableName = "WK_" & String.Format("{0}_DETAILS", himokuKbName)

                Dim dt As DataTable = _tempData.Tables(TempDetail).Clone
                dt.TableName = workTableName

                ' An empty side still gets an empty work table, which
                ' ChangeTableNameOutputReportLv1 requires and ReportPrint counts as zero rows.
                If dtHimokuKbn.Rows.Count = 0 Then
                    _reportData.Tables.Add(dt)

                    Return
                End If


                Dim addNbr As Integer = 1

                For i As Integer = 0 To dtHimokuKbn.Rows.Count - 1
                    ' Only heading rows drive this loop; level-6 rows are reached through the
                    ' range selects below.
                    If CInt(dtHimokuKbn.Rows(i).Item("KousyuNbr")) <> 6 Then
                        ' The level is the last character of the heading tag, so 'L2' gives 2.
                        ' Headings deeper than compLevel are neither copied nor used as range
                        ' starts.
                        Dim digit As Integer = CInt(Strings.Right(dtHimokuKbn.Rows(i).Item("DKbn").ToString(), 1))

                        ' Ancestor headings are copied unchanged, with their own kingaku, and get
                        ' no child rows.
                        If digit < compLevel Then

                            Dim drAll As DataRow = dt.NewRow()
                            drAll("Nbr") = dtHimokuKbn.Rows(i).Item("Nbr")
                            drAll("DKbn") = dtHimokuKbn.Rows(i).Item("DKbn")
                            drAll("Indent") = dtHimokuKbn.Rows(i).Item("Indent")
                            drAll("Himoku1") = dtHimokuKbn.Rows(i).Item("Himoku1")
                            drAll("Himoku2") = dtHimokuKbn.Rows(i).Item("Himoku2")
                            drAll("Himoku3") = dtHimokuKbn.Rows(i).Item("Himoku3")
                            drAll("Volume1") = dtHimokuKbn.Rows(i).Item("Volume1")
                            drAll("Tani") = dtHimokuKbn.Rows(i).Item("Tani")
                            drAll("Tanka1") = dtHimokuKbn.Rows(i).Item("Tanka1")
                            drAll("Kingaku1") = dtHimokuKbn.Rows(i).Item("Kingaku1")
                            drAll("Volume2") = dtHimokuKbn.Rows(i).Item("Volume2")
                            drAll("Tanka2") = dtHimokuKbn.Rows(i).Item("Tanka2")
                            drAll("Kingaku2") = dtHimokuKbn.Rows(i).Item("Kingaku2")
                            drAll("Tekiyo1") = dtHimokuKbn.Rows(i).Item("Tekiyo1")
                            drAll("Tekiyo2") = dtHimokuKbn.Rows(i).Item("Tekiyo2")
                            drAll("Tekiyo3") = dtHimokuKbn.Rows(i).Item("Tekiyo3")
                            drAll("SumKingaku") = dtHimokuKbn.Rows(i).Item("SumKingaku")

                            dt.Rows.Add(drAll)

                        ElseIf digit = compLevel Then

                            ' The heading itself is copied first, so its children follow it
                            ' directly in dt.
                            Dim drAll As DataRow = dt.NewRow()

                            drAll("Nbr") = dtHimokuKbn.Rows(i).Item("Nbr")
                            drAll("DKbn") = dtHimokuKbn.Rows(i).Item("DKbn")
                            drAll("Indent") = dtHimokuKbn.Rows(i).Item("Indent")
                            drAll("Himoku1") = dtHimokuKbn.Rows(i).Item("Himoku1")
                            drAll("Himoku2") = dtHimokuKbn.Rows(i).Item("Himoku2")
                            drAll("Himoku3") = dtHimokuKbn.Rows(i).Item("Himoku3")
                            drAll("Volume1") = dtHimokuKbn.Rows(i).Item("Volume1")
                            drAll("Tani") = dtHimokuKbn.Rows(i).Item("Tani")
                            drAll("Tanka1") = dtHimokuKbn.Rows(i).Item("Tanka1")
                            drAll("Kingaku1") = dtHimokuKbn.Rows(i).Item("Kingaku1")
                            drAll("Volume2") = dtHimokuKbn.Rows(i).Item("Volume2")
                            drAll("Tanka2") = dtHimokuKbn.Rows(i).Item("Tanka2")
                            drAll("Kingaku2") = dtHimokuKbn.Rows(i).Item("Kingaku2")
                            drAll("Tekiyo1") = dtHimokuKbn.Rows(i).Item("Tekiyo1")
                            drAll("Tekiyo2") = dtHimokuKbn.Rows(i).Item("Tekiyo2")
                            drAll("Tekiyo3") = dtHimokuKbn.Rows(i).Item("Tekiyo3")
                            drAll("SumKingaku") = dtHimokuKbn.Rows(i).Item("SumKingaku")

                            dt.Rows.Add(drAll)

                            Dim indexNext As Integer = 0
                            ' The range ends at the next heading one level up. For example, with
                            ' L1 at Nbr 1, L2 at 2 and 6, and L1 at 10, the heading at 2 gets
                            ' indexNext 10.
                            Dim filter As String = "DKbn = 'L" & (compLevel - 1) & "' And Nbr > " & CType(dtHimokuKbn.Rows(i).Item("Nbr").ToString(), Integer)
                            Dim dr As DataRow() = dtHimokuKbn.Select(filter, "Nbr")

                            If Not dr Is Nothing AndAlso dr.Count > 0 Then
                                indexNext = CType(dr(0).Item("Nbr").ToString(), Integer)
                            Else
                                ' Without a later parent heading, the range runs to the largest
                                ' Nbr plus one, so the last section takes every remaining row.
                                indexNext = CType(dtHimokuKbn.Select("Nbr= Max(Nbr)")(0).Item("Nbr").ToString(), Integer) + 1
                            End If

                            Dim indexLevel As Integer = 0
                            ' A sibling heading at the same level ends the range sooner. In the
                            ' example, the L2 at 6 makes indexLevel 6, so the heading at 2 covers
                            ' Nbr 3 to 5.
                            Dim filterLevel As String = "DKbn = 'L" & compLevel & "' And Nbr > " & CType(dtHimokuKbn.Rows(i).Item("Nbr").ToString(), Integer) & " And Nbr < " & indexNext
                            Dim drLevel As DataRow() = dtHimokuKbn.Select(filterLevel, "Nbr")

                            If Not drLevel Is Nothing AndAlso drLevel.Count > 0 Then
                                indexLevel = CType(drLevel(0).Item("Nbr").ToString(), Integer)
                            Else
                                indexLevel = indexNext
                            End If

                            Dim dtTemp As DataTable = dt.Clone()
                            ' The children are ordered by KousyuNbr, then by DKbn descending (Z,
                            ' SK, R, K), then by sort number and code. A change of DKbn therefore
                            ' starts a new block, and equal codes sit together.
                            Dim SortTemp As String = String.Format("{0}, {1} Desc, {2}, {3}", _
                                                                    UtiwakeFieldC0280.KousyuNbr, _
                                                                    UtiwakeFieldC0280.DKbn, _
                                                                    UtiwakeFieldC0280.SortNo, _
                                                                    UtiwakeFieldC0280.CommonCode _
                                                                    )

                            Dim filterTemp As String = "Nbr > " & CType(dtHimokuKbn.Rows(i).Item("Nbr").ToString(), Integer) & " And Nbr < " & indexLevel
                            Dim rowTemps As DataRow() = dtHimokuKbn.Select(filterTemp, SortTemp)
                            Dim dKbnOld As String = String.Empty
                            Dim detailNbr As Integer = 0
                            For Each row As DataRow In rowTemps
                                ' Each new kbn in the range starts with a subtotal row, and both
                                ' the code numbering and the previous code are reset.
                                If row("DKbn").ToString() <> dKbnOld Then
                                    detailNbr = 0
                                    previousCommonCode = String.Empty
                                    Dim dr1 As DataRow = dt.NewRow()
                                    Dim keihi As String = String.Empty

                                    Dim rowfilter As String = String.Empty
                                    Select Case row("DKbn").ToString()
                                        Case "K"
                                            keihi = "　　　　機械費"
                                        Case "Z"
                                            keihi = "　　　　材料費"
                                        Case "R"
                                            keihi = "　　　　労務費"
                                        Case "S"
                                            keihi = "　　　　市場単価"
                                        Case "SK"
                                            keihi = "　　　　支給品費"
                                    End Select

                                    rowfilter = "DKbn = '" & row("DKbn").ToString() & "' And Nbr > " & CType(dtHimokuKbn.Rows(i).Item("Nbr").ToString(), Integer) & " And Nbr < " & indexLevel
                                    addNbr = addNbr + 1
                                    dr1("Nbr") = addNbr
                                    ' The subtotal row's Nbr ends up as 99. Its DKbn gets 'ALL'
                                    ' appended, which is what the final '%ALL' filter looks for.
                                    dr1("Nbr") = 99
                                    dr1("DKbn") = row("DKbn").ToString() & "ALL"
                                    dr1("Indent") = 0
                                    dr1("Himoku1") = ""
                                    dr1("Himoku2") = "　" & keihi
                                    dr1("Himoku3") = ""
                                    dr1("Volume1") = ""
                                    dr1("Tani") = ""
                                    dr1("Tanka1") = ""
                                    ' The subtotal is SumKingaku over that kbn's rows strictly
                                    ' inside the range, for example Nbr 3 to 5.
                                    dr1("Kingaku1") = dtHimokuKbn.Compute("SUM(SumKingaku)", rowfilter)
                                    dr1("Volume2") = ""
                                    dr1("Tanka2") = ""
                                    dr1("Kingaku2") = ""
                                    dr1("Tekiyo1") = ""
                                    dr1("Tekiyo2") = ""
                                    dr1("Tekiyo3") = ""
                                    dr1("SumKingaku") = dtHimokuKbn.Compute("SUM(SumKingaku)", rowfilter)
                                    dt.Rows.Add(dr1)
                                    dKbnOld = row("DKbn").ToString()
                                End If


                                ' Here grouping keys only on DKbn and CommonCode. Unlike the
                                ' class-1 summary, rows that differ only in labour factor,
                                ' KadouKbn values or provider code are merged.
                                If previousCommonCode <> row("CommonCode").ToString Then

                                    Dim dr1 As DataRow = dt.NewRow()
                                    If row(UtiwakeFieldC0280.KousyuNbr) = DocumentPrintDefinition.KousyuLevelNumber.Level6 Then
                                        ' For level-6 rows, dr1 becomes the copied source row
                                        ' itself, so its names are prefixed in dtHimokuKbn before
                                        ' ImportRow copies it.
                                        dr1 = row
                                        If himokuKbn = 1 Then
                                            ' The number is detailNbr + 1 padded to three digits,
                                            ' so the first code under a kbn reads '001 ' after two
                                            ' full-width spaces. Both branches apply the same
                                            ' text.
                                            dr1("Himoku1") = "　　" & (detailNbr + 1).ToString.PadLeft(3, "0"c) & " " & dr1("Himoku1")
                                            dr1("Himoku2") = "　　" & "    " & dr1("Himoku2")
                                            dr1("Himoku3") = "　　" & "    " & dr1("Himoku3")
                                        Else
                                            dr1("Himoku1") = "　　" & (detailNbr + 1).ToString.PadLeft(3, "0"c) & " " & dr1("Himoku1")
                                            dr1("Himoku2") = "　　" & "    " & dr1("Himoku2")
                                            dr1("Himoku3") = "　　" & "    " & dr1("Himoku3")
                                        End If
                                        previousCommonCode = row("CommonCode").ToString
                                        detailNbr = detailNbr + 1
                                    End If

                                    ' "Nbr > heading - 1" includes the heading's own number. The
                                    ' sums take the rows with this code in the range, within this
                                    ' row's block (区分).
                                    Dim filterChildRe As String = "DKbn = '" & row("DKbn").ToString() & "' And CommonCode = '" & row("CommonCode").ToString() & "' And Nbr > " & CType(dtHimokuKbn.Rows(i).Item("Nbr").ToString(), Integer) - 1 & " And Nbr < " & indexLevel
                                    Dim drChildRe As DataRow() = dtHimokuKbn.Select(filterChildRe)
                                    addNbr = addNbr + 1
                                    If row(UtiwakeFieldC0280.KousyuNbr) = DocumentPrintDefinition.KousyuLevelNumber.Level6 Then

                                        ' Volume and amount are replaced by the totals for this
                                        ' code within the range, so the single emitted row carries
                                        ' the sum of all rows with that code.
                                        dr1("Volume1") = dtHimokuKbn.Compute("SUM(SumVolume)", filterChildRe)
                                        dr1("Kingaku1") = dtHimokuKbn.Compute("SUM(SumKingaku)", filterChildRe)

                                    End If

                                    dr1("sumVolume") = dtHimokuKbn.Compute("SUM(SumVolume)", filterChildRe)
                                    dr1("sumKingaku") = dtHimokuKbn.Compute("SUM(SumKingaku)", filterChildRe)
                                    ' ImportRow copies dr1 into dt. For non-level-6 rows, dr1 is a
                                    ' fresh row holding only the sums.
                                    dt.ImportRow(dr1)
                                    previousCommonCode = row("CommonCode").ToString
                                End If
                            Next
                        End If
                    End If
                Next

                If Not CommonFunctions.IsNull(dt) AndAlso dt.Rows.Count > 0 Then

                    Dim filter As String = "DKbn Like  '%ALL' "
                    ' The first row of dt, which is the first copied heading, shows the total of
                    ' every '<kbn>ALL' subtotal in this table.
                    dt.Rows(0)("Kingaku1") = dt.Compute("SUM(SumKingaku)", filter)
                    _reportData.Tables.Add(dt)

                End If

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try

        End Sub
        Private Sub MakeExcelReport(ByVal templateFileName As String, ByVal outputFileName As String, ByVal MultiOutput As Boolean, ByVal reportData As DataSet)

            Dim nbrs As New ArrayList
            Dim outputReport As New OutputReport
            ' The template's Config section is read before the Try, so a failure there reaches the
            ' caller without being logged here.
            outputReport.ReadConfig(templateFileName, "Config")

            Try
                ' nbrs is passed as a new, empty list. MultiOutput is True for the class-1 summary
                ' and False for the KU layout.
                outputReport.MultiExecuteWrite(reportData, outputFileName, templateFileName, nbrs, MultiOutput)
            Catch e As Exception
                Logger.WriteError(e)
                Throw
            End Try

        End Sub

        Private Sub MakeReportDataBottom(ByRef reportData As DataSet, ByVal row As DataRow, ByVal total As Double)

            Try

                ' This builds a '<kbn>_BOTTOMS' table with one formatted Total; 1234567.8 becomes
                ' '1,234,568' with the '#,0' format.
                Dim bottomDataName As String = row("DKbn").ToString() & "_BOTTOMS"
                Dim dt As DataTable = New DataTable(bottomDataName)

                dt.Columns.Add("Total", GetType(String))

                Dim dr As DataRow = dt.NewRow()

                dr.Item("Total") = total.ToString("#,0")

                dt.Rows.Add(dr)
                reportData.Tables.Add(dt)

            Catch ex As System.Data.Common.DbException

                Logger.WriteError(ex)
                Throw
            End Try

        End Sub

        Private Sub MakeReportDataHeader(ByRef data As DataSet, ByVal dataKbn As String)

            Try

                ' The table name comes from CommonDocumentPrint.SetTableName with code 3 and the
                ' kbn, so every kbn gets its own settings table.
                Dim tableName As String = CommonDocumentPrint.SetTableName(3, dataKbn)
                Dim dt As DataTable = New DataTable(tableName)

                dt.Columns.Add("font", GetType(String))
                dt.Columns.Add("fontSize", GetType(String))
                dt.Columns.Add("page", GetType(Boolean))
                dt.Columns.Add("adjust", GetType(String))

                Dim dr As DataRow = dt.NewRow()
                Dim i As Integer = 0
                ' The Do loop starts with i = 0, runs its body once, and stops because 1 <= 0 is
                ' false, so exactly one row is filled and added.
                Do

                    dr.Item("font") = FontName
                    dr.Item("fontSize") = "10"
                    dr.Item("page") = True
                    dr.Item("adjust") = "          "


                    i = i + 1
                Loop While i <= 0
                dt.Rows.Add(dr)
                data.Tables.Add(dt)

            Catch ex As System.Data.Common.DbException

                Logger.WriteError(ex)
                Throw
            End Try

        End Sub

        Private Sub MakeReportDataFooterLeft(ByRef data As DataSet, ByVal dataKbn As String)

            Try

                ' The unit-price date text is read before the table is built; it is empty when the
                ' lookup returns no rows.
                Dim unitPriceApplication As String = GetUnitPriceApplication()

                ' Code 5 with the kbn names the footer-left table, paired with the header table
                ' built for the same kbn.
                Dim tableName As String = CommonDocumentPrint.SetTableName(5, dataKbn)


                Dim dt As DataTable = New DataTable(tableName)

                dt.Columns.Add(FooterField.font, GetType(String))
                dt.Columns.Add(FooterField.fontSize, GetType(String))
                dt.Columns.Add(FooterField.tankaYmd, GetType(String))
                dt.Columns.Add(FooterField.kakakuYmd, GetType(String))
                dt.Columns.Add("rakusetuR", GetType(String))

                Dim dr As DataRow = dt.NewRow()
                Dim i As Integer = 0
                Do

                    dr.Item(FooterField.font) = FontName
                    dr.Item(FooterField.fontSize) = "10"
                    dr.Item(FooterField.tankaYmd) = unitPriceApplication
                    dr.Item(FooterField.kakakuYmd) = ""
                    dr.Item("rakusetuR") = ""

                    i = i + 1
                Loop While i <= 0
                dt.Rows.Add(dr)
                data.Tables.Add(dt)

            Catch ex As System.Data.Common.DbException

                Logger.WriteError(ex)
                Throw
            End Try

        End Sub

        ''機械仮設材　センテンス番号：45～インプット	

        Private Function GetMachineUnitPrice(ByVal data As MachineMasterDataEntity, ByVal detail As DirectConstructionDataEditEntity) As Decimal
            ' This prices machine use. T0 is StandardRunningTime / StandardCommonUseDay. A zero t
            ' (KadouKbn1) uses the standard calculation; otherwise t is compared with T0, and
            ' values within ±20% use the standard calculation with a recomputed T0, while others
            ' use StandardSonryoCalcOther with t.
            Dim rtnKingaku As Decimal = Nothing
            Try
                ' 残存率率算出

                Dim machineRentFor As New MachineMasterDataEntity
                machineRentFor = SetMachineRentForEntities(data, detail)
                Dim T0 As Double

                ' T0 stays unrounded only when WorkKubun is 1 and ConstructionOrder is "01"; every
                ' other case rounds it to one decimal. For example, 1274 / 200 = 6.37 becomes 6.4.
                If CType(Me._initData.WorkKubun, Double) = 1 AndAlso CType(Me._baseConstraction(0).ConstructionOrder, Double) > 0 Then

                    If Me._baseConstraction(0).ConstructionOrder = "01" Then
                        T0 = data.StandardRunningTime / data.StandardCommonUseDay
                    Else
                        T0 = CType(Round(CType(data.StandardRunningTime / data.StandardCommonUseDay, Decimal), 1), Double)

                    End If

                Else

                    T0 = CType(Round(CType(data.StandardRunningTime / data.StandardCommonUseDay, Decimal), 1), Double)

                End If

                If detail.KadouKbn1 = 0 Then

                    rtnKingaku = StandardSonryoCalc(detail, data, machineRentFor, T0)

                Else

                    ' Before the ±20% check, T0 is rounded to one decimal again whatever the
                    ' earlier branch chose.
                    T0 = CType(Round(CType(data.StandardRunningTime / data.StandardCommonUseDay, Decimal), 1), Double)
                    Dim T1 As Double = CType(detail.KadouKbn1, Double)

                    ' With T0 6.4 the band is 5.12 to 7.68: t = 7 uses the standard calculation,
                    ' and t = 8 uses the other one.
                    If T1 >= 0.8 * T0 And T1 <= 1.2 * T0 Then

                        T0 = GetStandardRunningTime(data)
                        rtnKingaku = StandardSonryoCalc(detail, data, machineRentFor, T0)

                    Else

                        rtnKingaku = StandardSonryoCalcOther(detail, data, machineRentFor, T0, T1)

                    End If

                End If

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
            Return rtnKingaku

        End Function

        ''' <summary>
        ''' This copies the rates into a working entity, each divided by 100 and converted to
        ''' Integer. DuringYearStandard falls back from standard running time, to standard running
        ''' days, to standard common-use days, taking the first value above zero. The rock
        ''' corrections come from KadouKbn3.
        ''' </summary>
        Private Function SetMachineRentForEntities(ByVal data As MachineMasterDataEntity, ByVal detail As DirectConstructionDataEditEntity) As MachineMasterDataEntity

            Dim machineRentFor As New MachineMasterDataEntity

            Try

                machineRentFor.SurvivalRate = CType(data.SurvivalRate / 100, Integer)
                machineRentFor.ControlCostRate = CType(data.ControlCostRate / 100, Integer)
                machineRentFor.MaintenanceRepairRatio = CType(data.MaintenanceRepairRatio / 100, Integer)
                machineRentFor.StandardUseYear = data.StandardUseYear
                Dim DuringYearStandardData As Double
                If data.StandardRunningTime > 0 Then
                    DuringYearStandardData = data.StandardRunningTime
                ElseIf data.StandardRunningDay > 0 Then
                    DuringYearStandardData = data.StandardRunningDay
                Else
                    DuringYearStandardData = data.StandardCommonUseDay
                End If
                machineRentFor.DuringYearStandard = DuringYearStandardData

                Dim beforeMaintenanceCorrection As Double
                Dim afterMaintenanceCorrection As Double

                Select Case CInt(detail.KadouKbn3)
                    Case 0
                        beforeMaintenanceCorrection = 1.0
                        afterMaintenanceCorrection = 1.0
                    Case 1
                        beforeMaintenanceCorrection = 1.05
                        afterMaintenanceCorrection = 1.1
                    Case 2
                        beforeMaintenanceCorrection = 1.125
                        afterMaintenanceCorrection = 1.25
                    Case Else
                        ' Other KadouKbn3 values use 1 + k/200 and 1 + k/100, so 20 gives 1.1 and
                        ' 1.2. Cases 1 and 2 equal this formula with k = 10 and k = 25.
                        beforeMaintenanceCorrection = 1.0 + detail.KadouKbn3 / 200.0
                        afterMaintenanceCorrection = 1.0 + detail.KadouKbn3 / 100.0
                End Select

                machineRentFor.RockCorrection1 = beforeMaintenanceCorrection
                machineRentFor.RockCorrection2 = afterMaintenanceCorrection

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try

            Return machineRentFor

        End Function
        ''' <summary>
        ''' KadouKbn2 chooses one of eight KikaiSonryo functions (0 gives 12, 1 gives 14, 2 gives 8,
        ''' 3 gives 10, 4 gives 9, 5 gives M8, 6 gives M10, 7 gives M9). Its result is multiplied by
        ''' BasePrice/1000 and rounded by SonryoRound to three digits. With a nonzero KadouKbn3,
        ''' outside WorkKubun 1 and order "01", the price is built from TT4 and TT5 instead. A
        ''' KadouKbn2 outside 0 to 7 leaves the price at 0.
        ''' </summary>
        Private Function StandardSonryoCalc(ByVal detail As DirectConstructionDataEditEntity, _
                                            ByVal data As MachineMasterDataEntity, _
                                            ByRef machineRentFor As MachineMasterDataEntity, ByRef T0 As Double) As Decimal
            Const KIKBN As Integer = 3

            Dim rtnKingaku As Decimal

            Dim sonryoKikai As Double = 0
            Dim tankaSon As Double = data.BasePrice

            Dim son1 As Decimal
            Dim kikaiTeiSon As Integer

            Try
                If detail.KadouKbn3 = 0 Then

                    Select Case detail.KadouKbn2

                        Case 0

                            sonryoKikai = KikaiSonryo12(data, machineRentFor)

                        Case 1

                            sonryoKikai = KikaiSonryo14(data, machineRentFor)

                        Case 2

                            sonryoKikai = KikaiSonryo8(data, machineRentFor)

                        Case 3

                            sonryoKikai = KikaiSonryo10(data, machineRentFor)

                        Case 4

                            sonryoKikai = KikaiSonryo9(data, machineRentFor)

                        Case 5

                            sonryoKikai = KikaiSonryoM8(data, machineRentFor)

                        Case 6

                            sonryoKikai = KikaiSonryoM10(data, machineRentFor)

                        Case 7

                            sonryoKikai = KikaiSonryoM9(data, machineRentFor)

                    End Select

                    ' For example, 412 × 3,000,000 × 10^-6 × 1000 = 1,236,000, which SonryoRound
                    ' turns into 1,240,000.
                    son1 = CType(sonryoKikai * 1.0E-06 * tankaSon * 1000.0, Decimal)
                    kikaiTeiSon = KIKBN
                    rtnKingaku = SonryoRound(son1, kikaiTeiSon)

                Else

                    If CType(_initData.WorkKubun, Double) = 1 AndAlso _baseConstraction(0).ConstructionOrder = "01" Then

                        Select Case detail.KadouKbn2

                            Case 0

                                sonryoKikai = KikaiSonryo12(data, machineRentFor)

                            Case 1

                                sonryoKikai = KikaiSonryo14(data, machineRentFor)

                            Case 2

                                sonryoKikai = KikaiSonryo8(data, machineRentFor)

                            Case 3

                                sonryoKikai = KikaiSonryo10(data, machineRentFor)

                            Case 4

                                sonryoKikai = KikaiSonryo9(data, machineRentFor)

                            Case 5

                                sonryoKikai = KikaiSonryoM8(data, machineRentFor)

                            Case 6

                                sonryoKikai = KikaiSonryoM10(data, machineRentFor)

                            Case 7

                                sonryoKikai = KikaiSonryoM9(data, machineRentFor)

                        End Select

                        son1 = CType(sonryoKikai * 1.0E-06 * tankaSon * 1000.0, Decimal)
                        kikaiTeiSon = KIKBN
                        rtnKingaku = SonryoRound(son1, kikaiTeiSon)

                    Else

                        Dim stRockCorrection1 As Double = machineRentFor.RockCorrection1
                        Dim stRockCorrection2 As Double = machineRentFor.RockCorrection2

                        ' The corrections are set to 1.0 on the caller's entity, because it is
                        ' passed ByRef, before TT4 and TT5 are priced.
                        machineRentFor.RockCorrection1 = 1.0
                        machineRentFor.RockCorrection2 = 1.0

                        son1 = CType(KikaiSonryo8(data, machineRentFor) * 1.0E-06 * tankaSon * 1000.0, Decimal)
                        kikaiTeiSon = KIKBN
                        Dim TT4 As Decimal = SonryoRound(son1, kikaiTeiSon)

                        ' KikaiSonryo10 takes ent ByRef and sets its DuringYearStandard to
                        ' StandardCommonUseDay. The KikaiSonryo12, 9 and M8 calls later in this
                        ' branch therefore divide by that value.
                        son1 = CType(KikaiSonryo10(data, machineRentFor) * 1.0E-06 * tankaSon * 1000.0, Decimal)
                        kikaiTeiSon = KIKBN
                        Dim TT5 As Decimal = SonryoRound(son1, kikaiTeiSon)

                        Select Case detail.KadouKbn2

                            Case 0

                                If data.StandardRunningTime > 0 Then

                                    ' TT4 is scaled by the correction and TT5 is divided by T0,
                                    ' which is the hours-based T0 passed in by the caller.
                                    son1 = CType(CType(TT4, Double) * machineRentFor.RockCorrection2 + CType(TT5, Double) / T0, Decimal)
                                    kikaiTeiSon = KIKBN
                                    rtnKingaku = SonryoRound(son1, kikaiTeiSon)

                                ElseIf data.StandardRunningDay > 0 Then

                                    ' T0 is ByRef, so the running-day ratio, rounded to two
                                    ' places, replaces the caller's value.
                                    T0 = CType(Round(CType(data.StandardRunningDay / data.StandardCommonUseDay, Decimal), 2), Double)
                                    son1 = CType(CType(TT4, Double) * machineRentFor.RockCorrection2 + CType(TT5, Double) / T0, Decimal)
                                    kikaiTeiSon = KIKBN
                                    rtnKingaku = SonryoRound(son1, kikaiTeiSon)

                                Else
                                    sonryoKikai = KikaiSonryo12(data, machineRentFor)
                                    son1 = CType(sonryoKikai * 1.0E-06 * tankaSon * 1000.0, Decimal)
                                    kikaiTeiSon = KIKBN
                                    rtnKingaku = SonryoRound(son1, kikaiTeiSon)

                                End If

                            Case 1

                                If data.StandardRunningTime > 0 Then

                                    ' In the time-based variant, TT4 is multiplied by T0 and TT5
                                    ' is added unchanged.
                                    son1 = CType(CType(TT4, Double) * machineRentFor.RockCorrection2 * T0 + CType(TT5, Double), Decimal)
                                    kikaiTeiSon = KIKBN
                                    rtnKingaku = SonryoRound(son1, kikaiTeiSon)

                                ElseIf data.StandardRunningDay > 0 Then

                                    T0 = CType(Round(CType(data.StandardRunningDay / data.StandardCommonUseDay, Decimal), 2), Double)
                                    son1 = CType(CType(TT4, Double) * machineRentFor.RockCorrection2 * T0 + CType(TT5, Double), Decimal)
                                    kikaiTeiSon = KIKBN
                                    rtnKingaku = SonryoRound(son1, kikaiTeiSon)

                                Else
                                    sonryoKikai = KikaiSonryo14(data, machineRentFor)
                                    son1 = CType(sonryoKikai * 1.0E-06 * tankaSon * 1000.0, Decimal)
                                    kikaiTeiSon = KIKBN
                                    rtnKingaku = SonryoRound(son1, kikaiTeiSon)

                                End If

                            Case 2

                                If data.StandardRunningDay > 0 Then

                                    son1 = CType(CType(TT4, Double) * machineRentFor.RockCorrection2, Decimal)
                                    kikaiTeiSon = KIKBN
                                    rtnKingaku = SonryoRound(son1, kikaiTeiSon)

                                Else
                                    rtnKingaku = TT4

                                End If

                            Case 3

                                rtnKingaku = TT5

                            Case 4

                                sonryoKikai = KikaiSonryo9(data, machineRentFor)

                                If data.StandardRunningDay > 0 Then

                                    son1 = CType(sonryoKikai * 1.0E-06 * tankaSon * 1000.0 * machineRentFor.RockCorrection2, Decimal)
                                    kikaiTeiSon = KIKBN
                                    rtnKingaku = SonryoRound(son1, kikaiTeiSon)

                                Else
                                    son1 = CType(sonryoKikai * 1.0E-06 * tankaSon * 1000.0, Decimal)
                                    kikaiTeiSon = KIKBN
                                    rtnKingaku = SonryoRound(son1, kikaiTeiSon)

                                End If

                            Case 5

                                sonryoKikai = KikaiSonryoM8(data, machineRentFor)
                                son1 = CType(sonryoKikai * 1.0E-06 * tankaSon * 1000.0, Decimal)
                                kikaiTeiSon = KIKBN
                                rtnKingaku = SonryoRound(son1, kikaiTeiSon)

                            Case 6

                                sonryoKikai = KikaiSonryoM10(data, machineRentFor)
                                son1 = CType(sonryoKikai * 1.0E-06 * tankaSon * 1000.0, Decimal)
                                kikaiTeiSon = KIKBN
                                rtnKingaku = SonryoRound(son1, kikaiTeiSon)

                            Case 7

                                sonryoKikai = KikaiSonryoM9(data, machineRentFor)
                                son1 = CType(sonryoKikai * 1.0E-06 * tankaSon * 1000.0, Decimal)
                                kikaiTeiSon = KIKBN
                                rtnKingaku = SonryoRound(son1, kikaiTeiSon)

                        End Select

                    End If
                End If

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try

            Return rtnKingaku

        End Function

        Private Function StandardSonryoCalcOther(ByVal detail As DirectConstructionDataEditEntity, _
                                                 ByVal data As MachineMasterDataEntity, _
                                                 ByRef machineRentFor As MachineMasterDataEntity, ByRef T0 As Double, ByVal T1 As Double) As Decimal
            Const KIKBN As Integer = 3
            Dim rtnKingaku As Decimal

            Dim sonryoKikai As Double = 0
            Dim tankaSon As Double = data.BasePrice

            Dim son1 As Decimal
            Dim kikaiTeiSon As Integer

            ' The corrections are reset to 1.0 before anything else; the caller's entity keeps
            ' that change because it is passed ByRef.
            machineRentFor.RockCorrection1 = 1.0
            machineRentFor.RockCorrection2 = 1.0

            ' TT4 and TT5 are priced before the Try, so errors here reach the caller without being
            ' logged.
            son1 = CType(KikaiSonryo8(data, machineRentFor) * 1.0E-06 * tankaSon * 1000.0, Decimal)
            kikaiTeiSon = KIKBN
            Dim TT4 As Decimal = SonryoRound(son1, kikaiTeiSon)

            son1 = CType(KikaiSonryo10(data, machineRentFor) * 1.0E-06 * tankaSon * 1000.0, Decimal)
            kikaiTeiSon = KIKBN
            Dim TT5 As Decimal = SonryoRound(son1, kikaiTeiSon)

            Try

                Select Case detail.KadouKbn2

                    Case 0

                        If CType(data.StandardRunningTime, Decimal) > 0 Then

                            ' This mirrors the standard time-based formula but divides TT5 by the
                            ' given t (T1) instead of T0.
                            son1 = CType(CType(TT4, Double) * machineRentFor.RockCorrection2 + CType(TT5, Double) / T1, Decimal)
                            kikaiTeiSon = KIKBN
                            rtnKingaku = SonryoRound(son1, kikaiTeiSon)

                        ElseIf CType(data.StandardRunningDay, Decimal) > 0 Then

                            If machineRentFor.RockCorrection2 <> 1.0 Then
                                T0 = CType(Round(CType(data.StandardRunningDay / data.StandardCommonUseDay, Decimal), 2), Double)
                                son1 = CType(CType(TT4, Double) * machineRentFor.RockCorrection2 + CType(TT5, Double) * T0, Decimal)
                                kikaiTeiSon = KIKBN
                                rtnKingaku = SonryoRound(son1, kikaiTeiSon)
                            Else
                                sonryoKikai = KikaiSonryo12(data, machineRentFor)
                                son1 = CType(sonryoKikai * 1.0E-06 * tankaSon * 1000.0, Decimal)
                                kikaiTeiSon = KIKBN
                                rtnKingaku = SonryoRound(son1, kikaiTeiSon)

                            End If

                        Else
                            sonryoKikai = KikaiSonryo12(data, machineRentFor)
                            son1 = CType(sonryoKikai * 1.0E-06 * tankaSon * 1000.0, Decimal)
                            kikaiTeiSon = KIKBN
                            rtnKingaku = SonryoRound(son1, kikaiTeiSon)

                        End If


                    Case 1

                        If CType(data.StandardRunningTime, Decimal) > 0 Then

                            ' The day-based variant multiplies TT4 by t and then adds TT5.
                            son1 = CType(CType(TT4, Double) * machineRentFor.RockCorrection2 * T1 + CType(TT5, Double), Decimal)
                            kikaiTeiSon = KIKBN
                            rtnKingaku = SonryoRound(son1, kikaiTeiSon)

                        ElseIf CType(data.StandardRunningDay, Decimal) > 0 Then

                            If machineRentFor.RockCorrection2 <> 1.0 Then
                                T0 = CType(Round(CType(data.StandardRunningDay / data.StandardCommonUseDay, Decimal), 2), Double)
                                son1 = CType(CType(TT4, Double) * machineRentFor.RockCorrection2 / T0 + CType(TT5, Double), Decimal)
                                kikaiTeiSon = KIKBN
                                rtnKingaku = SonryoRound(son1, kikaiTeiSon)

                            Else
                                sonryoKikai = KikaiSonryo14(data, machineRentFor)
                                son1 = CType(sonryoKikai * 1.0E-06 * tankaSon * 1000.0, Decimal)
                                kikaiTeiSon = KIKBN
                                rtnKingaku = SonryoRound(son1, kikaiTeiSon)

                            End If

                        Else
                            sonryoKikai = KikaiSonryo14(data, machineRentFor)
                            son1 = CType(sonryoKikai * 1.0E-06 * tankaSon * 1000.0, Decimal)
                            kikaiTeiSon = KIKBN
                            rtnKingaku = SonryoRound(son1, kikaiTeiSon)

                        End If

                    Case 2

                        If CType(data.StandardRunningTime, Decimal) > 0 Then

                            ' TT4 is scaled by the ratio t / T0. For example, t 8 with T0 6.4
                            ' multiplies it by 1.25.
                            son1 = CType(CType(TT4, Double) * machineRentFor.RockCorrection2 * T1 / T0, Decimal)
                            kikaiTeiSon = KIKBN
                            rtnKingaku = SonryoRound(son1, kikaiTeiSon)

                        ElseIf CType(data.StandardRunningDay, Decimal) > 0 Then

                            son1 = CType(CType(TT4, Double) * machineRentFor.RockCorrection2, Decimal)
                            kikaiTeiSon = KIKBN
                            rtnKingaku = SonryoRound(son1, kikaiTeiSon)

                        Else
                            rtnKingaku = TT4

                        End If

                    Case 3

                        son1 = TT5
                        kikaiTeiSon = KIKBN
                        rtnKingaku = SonryoRound(son1, kikaiTeiSon)

                    Case 4

                        If CType(data.StandardRunningTime, Decimal) > 0 Then

                            son1 = CType(CType(TT4, Double) * machineRentFor.RockCorrection2 * T1, Decimal)
                            kikaiTeiSon = KIKBN
                            rtnKingaku = SonryoRound(son1, kikaiTeiSon)

                        ElseIf CType(data.StandardRunningDay, Decimal) > 0 Then

                            son1 = CType(CType(TT4, Double) * machineRentFor.RockCorrection2, Decimal)
                            kikaiTeiSon = KIKBN
                            rtnKingaku = SonryoRound(son1, kikaiTeiSon)

                        Else
                            rtnKingaku = TT4

                        End If

                    Case 5

                        If CType(data.StandardRunningDay, Decimal) > 0 Then

                            ' This follows KikaiSonryoM8 without a rock correction: half of (1 −
                            ' survival + maintenance) per useful year, per million and per yearly
                            ' standard.
                            sonryoKikai = (1 - machineRentFor.SurvivalRate + machineRentFor.MaintenanceRepairRatio) / 2.0 / machineRentFor.StandardUseYear * 1000000 / machineRentFor.DuringYearStandard

                        Else
                            sonryoKikai = ((1 - machineRentFor.SurvivalRate + machineRentFor.MaintenanceRepairRatio) / machineRentFor.StandardUseYear + machineRentFor.ControlCostRate) * 1000000 / machineRentFor.DuringYearStandard

                        End If

                        sonryoKikai = CType(Round(CType(sonryoKikai, Decimal), 1), Double)
                        son1 = CType(sonryoKikai * 1.0E-06 * tankaSon * 1000.0, Decimal)
                        kikaiTeiSon = KIKBN
                        rtnKingaku = SonryoRound(son1, kikaiTeiSon)

                    Case 6

                        ' The yearly standard is switched to common-use days before the M10-style
                        ' formula.
                        machineRentFor.DuringYearStandard = data.StandardCommonUseDay

                        If CType(data.StandardRunningDay, Decimal) > 0 Then

                            sonryoKikai = ((1 - machineRentFor.SurvivalRate + machineRentFor.MaintenanceRepairRatio) / 2.0 / machineRentFor.StandardUseYear + machineRentFor.ControlCostRate) * 1000000 / machineRentFor.DuringYearStandard

                        Else

                            sonryoKikai = ((1 - machineRentFor.SurvivalRate + machineRentFor.MaintenanceRepairRatio) / machineRentFor.StandardUseYear + machineRentFor.ControlCostRate) * 1000000 / machineRentFor.DuringYearStandard

                        End If

                        sonryoKikai = CType(Round(CType(sonryoKikai, Decimal), 1), Double)
                        son1 = CType(sonryoKikai * 1.0E-06 * tankaSon * 1000.0, Decimal)
                        kikaiTeiSon = KIKBN
                        rtnKingaku = SonryoRound(son1, kikaiTeiSon)

                    Case 7

                        If CType(data.StandardRunningDay, Decimal) > 0 Then

                            ' With standard running days set, the yearly standard becomes those
                            ' days for the M9-style formula.
                            machineRentFor.DuringYearStandard = data.StandardRunningDay
                            sonryoKikai = (1 - machineRentFor.SurvivalRate + machineRentFor.MaintenanceRepairRatio) / 2.0 / machineRentFor.StandardUseYear * 1000000 / machineRentFor.DuringYearStandard

                        Else
                            sonryoKikai = ((1 - machineRentFor.SurvivalRate + machineRentFor.MaintenanceRepairRatio) / machineRentFor.StandardUseYear + machineRentFor.ControlCostRate) * 1000000 / machineRentFor.DuringYearStandard


                        End If

                        sonryoKikai = CType(Round(CType(sonryoKikai, Decimal), 1), Double)
                        son1 = CType(sonryoKikai * 1.0E-06 * tankaSon * 1000.0, Decimal)
                        kikaiTeiSon = KIKBN
                        rtnKingaku = SonryoRound(son1, kikaiTeiSon)

                End Select

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try

            Return rtnKingaku
        End Function

        ''' <summary>
        ''' This returns running time per common-use day, unrounded only for WorkKubun 1 with order
        ''' "01" and rounded to one decimal otherwise. ConstructionOrder is compared as a number
        ''' first, so a non-numeric order makes CType throw.
        ''' </summary>
        Public Function GetStandardRunningTime(ByVal data As MachineMasterDataEntity) As Double

            Dim rtnKingaku As Double = 0
            Try

                If CType(_initData.WorkKubun, Double) = 1 AndAlso CType(Me._baseConstraction(0).ConstructionOrder, Double) > 0 Then

                    rtnKingaku = data.StandardRunningTime / data.StandardCommonUseDay
                    If Me._baseConstraction(0).ConstructionOrder = "01" Then
                        rtnKingaku = data.StandardRunningTime / data.StandardCommonUseDay
                    Else
                        rtnKingaku = CType(Round(CType(data.StandardRunningTime / data.StandardCommonUseDay, Decimal), 1), Double)
                    End If


                Else
                    rtnKingaku = CType(Round(CType(data.StandardRunningTime / data.StandardCommonUseDay, Decimal), 1), Double)


                End If

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
            Return rtnKingaku

        End Function

        ''' <summary>
        ''' With running days set, the rock corrections weight depreciation and maintenance
        ''' separately; otherwise the plain annual formula is used. For example, survival 0,
        ''' maintenance 1, control 0, 5 years and a yearly standard of 200 give (1 + 1) / 5 × 10^6 /
        ''' 200 = 2000.
        ''' </summary>
        Public Function KikaiSonryo12(ByVal KBuf As MachineMasterDataEntity, ByVal ent As MachineMasterDataEntity) As Double

            Dim sonryoKikai As Double = 0
            If CType(KBuf.StandardRunningDay, Decimal) > 0 Then

                sonryoKikai = ((ent.RockCorrection1 * (1 - ent.SurvivalRate) + ent.RockCorrection2 * ent.MaintenanceRepairRatio) / ent.StandardUseYear + ent.ControlCostRate) * 1000000 / ent.DuringYearStandard

            Else

                sonryoKikai = ((1 - ent.SurvivalRate + ent.MaintenanceRepairRatio) / ent.StandardUseYear + ent.ControlCostRate) * 1000000 / ent.DuringYearStandard

            End If


            ' The code after its first character is compared as a number. Values strictly between
            ' 4001000 and 4400000 keep one decimal, and all others are rounded to whole units.
            If KBuf.MachineCommonCode.Substring(1) > 4001000 And KBuf.MachineCommonCode.Substring(1) < 4400000 Then
                sonryoKikai = CType(Round(CType(sonryoKikai, Decimal), 1), Double)
            Else
                sonryoKikai = CType(Round(CType(sonryoKikai, Decimal), 0), Double)
            End If

            KikaiSonryo12 = sonryoKikai

        End Function

        ''' <summary>
        ''' ent is ByRef and its DuringYearStandard is overwritten with common-use days, so the
        ''' caller's entity keeps that value after the call.
        ''' </summary>
        Public Function KikaiSonryo14(ByVal KBuf As MachineMasterDataEntity, ByRef ent As MachineMasterDataEntity) As Double

            Dim sonryoKikai As Double = 0
            ent.DuringYearStandard = KBuf.StandardCommonUseDay
            If CType(KBuf.StandardRunningDay, Decimal) > 0 Then

                sonryoKikai = ((ent.RockCorrection1 * (1 - ent.SurvivalRate) + ent.RockCorrection2 * ent.MaintenanceRepairRatio) / ent.StandardUseYear + ent.ControlCostRate) * 1000000 / ent.DuringYearStandard

            Else

                sonryoKikai = ((1 - ent.SurvivalRate + ent.MaintenanceRepairRatio) / ent.StandardUseYear + ent.ControlCostRate) * 1000000 / ent.DuringYearStandard

            End If


            If KBuf.MachineCommonCode.Substring(1) > 4001000 And KBuf.MachineCommonCode.Substring(1) < 4400000 Then
                sonryoKikai = CType(Round(CType(sonryoKikai, Decimal), 1), Double)
            Else
                sonryoKikai = CType(Round(CType(sonryoKikai, Decimal), 0), Double)
            End If

            KikaiSonryo14 = sonryoKikai


        End Function

        ''' <summary>
        ''' With running days set, half the depreciation plus maintenance per year is scaled by the
        ''' second rock correction. The result is rounded to whole units.
        ''' </summary>
        Public Function KikaiSonryo8(ByVal KBuf As MachineMasterDataEntity, ByVal ent As MachineMasterDataEntity) As Double

            Dim sonryoKikai As Double = 0
            If CType(KBuf.StandardRunningDay, Decimal) > 0 Then

                sonryoKikai = ((1 - ent.SurvivalRate) / 2 + ent.MaintenanceRepairRatio) / ent.StandardUseYear * ent.RockCorrection2 * 1000000 / ent.DuringYearStandard

            Else

                sonryoKikai = ((1 - ent.SurvivalRate + ent.MaintenanceRepairRatio) / ent.StandardUseYear + ent.ControlCostRate) * 1000000 / ent.DuringYearStandard

            End If
            sonryoKikai = CType(Round(CType(sonryoKikai, Decimal), 0), Double)

            KikaiSonryo8 = sonryoKikai

        End Function

        ''' <summary>
        ''' ent is ByRef, and DuringYearStandard is replaced with common-use days before either
        ''' formula is applied. The caller keeps that value, which affects every later calculation
        ''' that reads it.
        ''' </summary>
        Public Function KikaiSonryo10(ByVal KBuf As MachineMasterDataEntity, ByRef ent As MachineMasterDataEntity) As Double


            Dim sonryoKikai As Double = 0
            ent.DuringYearStandard = KBuf.StandardCommonUseDay
            If CType(KBuf.StandardRunningDay, Decimal) > 0 Then

                sonryoKikai = ((1 - ent.SurvivalRate) / 2 / ent.StandardUseYear + ent.ControlCostRate) * 1000000 / ent.DuringYearStandard

            Else

                sonryoKikai = ((1 - ent.SurvivalRate + ent.MaintenanceRepairRatio) / ent.StandardUseYear + ent.ControlCostRate) * 1000000 / ent.DuringYearStandard


            End If

            sonryoKikai = CType(Round(CType(sonryoKikai, Decimal), 0), Double)
            KikaiSonryo10 = sonryoKikai

        End Function

        ''' <summary>
        ''' With running days set, ent's DuringYearStandard becomes those days, and because ent is
        ''' ByRef the caller sees the change.
        ''' </summary>
        Public Function KikaiSonryo9(ByVal KBuf As MachineMasterDataEntity, ByRef ent As MachineMasterDataEntity) As Double

            Dim sonryoKikai As Double = 0
            If CType(KBuf.StandardRunningDay, Decimal) > 0 Then

                ent.DuringYearStandard = KBuf.StandardRunningDay
                sonryoKikai = ((1 - ent.SurvivalRate) / 2 + ent.MaintenanceRepairRatio) / ent.StandardUseYear * ent.RockCorrection2 * 1000000 / ent.DuringYearStandard

            Else

                sonryoKikai = ((1 - ent.SurvivalRate + ent.MaintenanceRepairRatio) / ent.StandardUseYear + ent.ControlCostRate) * 1000000 / ent.DuringYearStandard

            End If
            sonryoKikai = CType(Round(CType(sonryoKikai, Decimal), 0), Double)

            KikaiSonryo9 = sonryoKikai

        End Function

        ''' <summary>
        ''' With running days set, half of the depreciation plus maintenance per year is used; the
        ''' result keeps one decimal.
        ''' </summary>
        Public Function KikaiSonryoM8(ByVal KBuf As MachineMasterDataEntity, ByRef ent As MachineMasterDataEntity) As Double
            Dim sonryoKikai As Double = 0
            If CType(KBuf.StandardRunningDay, Decimal) > 0 Then

                sonryoKikai = (1 - ent.SurvivalRate + ent.MaintenanceRepairRatio) / 2 / ent.StandardUseYear * 1000000 / ent.DuringYearStandard

            Else

                sonryoKikai = ((1 - ent.SurvivalRate + ent.MaintenanceRepairRatio) / ent.StandardUseYear + ent.ControlCostRate) * 1000000 / ent.DuringYearStandard

            End If
            sonryoKikai = CType(Round(CType(sonryoKikai, Decimal), 1), Double)
            KikaiSonryoM8 = sonryoKikai

        End Function

        ''' <summary>
        ''' The yearly standard is set to common-use days before either branch; the result keeps one
        ''' decimal.
        ''' </summary>
        Public Function KikaiSonryoM10(ByRef KBuf As MachineMasterDataEntity, ByVal ent As MachineMasterDataEntity) As Double

            Dim sonryoKikai As Double = 0
            ent.DuringYearStandard = KBuf.StandardCommonUseDay
            If CType(KBuf.StandardRunningDay, Decimal) > 0 Then

                sonryoKikai = ((1 - ent.SurvivalRate + ent.MaintenanceRepairRatio) / 2.0 / ent.StandardUseYear + ent.ControlCostRate) * 1000000 / ent.DuringYearStandard

            Else

                sonryoKikai = ((1 - ent.SurvivalRate + ent.MaintenanceRepairRatio) / ent.StandardUseYear + ent.ControlCostRate) * 1000000 / ent.DuringYearStandard

            End If
            sonryoKikai = CType(Round(CType(sonryoKikai, Decimal), 1), Double)
            KikaiSonryoM10 = sonryoKikai

        End Function

        ''' <summary>
        ''' With running days set, the yearly standard becomes those days and half of the
        ''' depreciation plus maintenance is used; the result keeps one decimal.
        ''' </summary>
        Public Function KikaiSonryoM9(ByRef KBuf As MachineMasterDataEntity, ByVal ent As MachineMasterDataEntity) As Double

            Dim sonryoKikai As Double = 0
            If CType(KBuf.StandardRunningDay, Decimal) > 0 Then

                ent.DuringYearStandard = KBuf.StandardRunningDay
                sonryoKikai = (1 - ent.SurvivalRate + ent.MaintenanceRepairRatio) / 2.0 / ent.StandardUseYear * 1000000 / ent.DuringYearStandard

            Else

                sonryoKikai = ((1 - ent.SurvivalRate + ent.MaintenanceRepairRatio) / ent.StandardUseYear + ent.ControlCostRate) * 1000000 / ent.DuringYearStandard

            End If
            sonryoKikai = CType(Round(CType(sonryoKikai, Decimal), 1), Double)
            KikaiSonryoM9 = sonryoKikai

        End Function

        ''' <summary>
        ''' This rounds a price to YUKO significant digits. Values of 1000 or more are first cut to
        ''' whole units, and smaller ones are rounded to whole units. For example, 1,236,000.4 gives
        ''' '1236000', seven digits, so KetaNum = 3 − 7 = −4 and the result is 1,240,000.
        ''' </summary>
        Private Function SonryoRound(ByRef SON1 As Decimal, ByRef YUKO As Integer) As Decimal

            Dim SoWk1 As String = ""
            Dim KetaNum As Integer = 0
            Dim SonWk As Decimal

            ' RoundDown with 100 keeps zero decimals, so only the fraction is dropped here.
            If SON1 >= 1000 Then
                SonWk = RoundDown(SON1, 100)
            Else
                SonWk = Round(SON1, 0)
            End If

            SoWk1 = SonWk

            KetaNum = Len(Trim(SoWk1))

            Dim Find As Integer = InStr(SoWk1, ".")

            If Find > 0 Then
                If YUKO = Find Then
                    KetaNum = 1
                ElseIf YUKO < Find Then
                    SoWk1 = FIX(SonWk)
                    KetaNum = YUKO - Len(SoWk1)
                ElseIf SonWk < 1 Then
                    KetaNum = 3
                Else
                    KetaNum = 2
                End If
            Else
                ' Without a decimal point the digit count of the string sets the rounding
                ' position, so 457 gives KetaNum 0 and stays 457.
                KetaNum = YUKO - Len(SoWk1)
            End If

            Return Round(SonWk, KetaNum)

        End Function

        '端数処理関数
        Public Function RoundDown(ByVal Number As Decimal, ByVal Keta As Integer) As Decimal
            ' Truncates toward zero at a position derived from Keta: 100 keeps no decimals, 1
            ' keeps two, and 1000 cuts to tens (1234.567 becomes 1230). Zero returns at once, and
            ' the sign is restored after working on the absolute value.
            If Number = New Decimal(0) Then
                Return 0
            End If

            Dim Base As Decimal
            Dim BuiKeta As Integer
            Dim Num1 As Decimal
            Dim Num2 As Decimal
            Dim RtnNum As Decimal
            Dim NumFlg As Integer

            If Keta < 0 Then
                ' The position comes from log10 of Keta, so a Keta of 0 gives an infinite value
                ' and the Integer conversion throws.
                BuiKeta = 2 - CType(-Math.Log(Math.Abs(Keta)) / Math.Log(10), Integer)
            Else
                BuiKeta = 2 - CType(Math.Log(Keta) / Math.Log(10), Integer)
            End If

            NumFlg = 1

            '只掛の数量がマイナスの時
            If Number < 0 Then
                Num1 = Math.Abs(Number)
                NumFlg = -1
            Else
                Num1 = Number
            End If
            If BuiKeta >= 0 Then
                Base = CType(Math.Pow(10, BuiKeta), Decimal)
                Num2 = FIX(Num1 * Base) / Base
            Else
                Base = CType(Math.Pow(10, -1 * BuiKeta), Decimal)
                Num2 = FIX(Num1 / Base) * Base
            End If
            RtnNum = Num2 * NumFlg
            Return RtnNum

        End Function
        '
        '四捨五入関数 指定位置で四捨五入する
        '
        Public Function Round(ByVal Number As Decimal, ByVal FltPoint As Integer) As Decimal
            ' Rounds half away from zero at FltPoint: 2.345 at 2 becomes 2.35, −2.345 becomes
            ' −2.35, and 1234 at −2 becomes 1200. Zero returns at once.
            If Number = New Decimal(0) Then
                Return 0
            End If
            Dim Base As Decimal
            Dim Num1 As Decimal
            Dim Num2 As Decimal
            Dim RtnNum As Decimal
            Dim NumFlg As Integer = 1
            '只掛の数量がマイナスの時
            If Number < 0 Then
                Num1 = Math.Abs(Number)
                NumFlg = -1
            Else
                Num1 = Number
            End If
            If FltPoint >= 0 Then
                Base = CType(Math.Pow(10, FltPoint), Decimal)
                Num2 = FIX((Num1 * Base) + 0.5D) / Base
            Else
                Base = CType(Math.Pow(10, -1 * FltPoint), Decimal)
                Num2 = FIX((Num1 / Base) + 0.5D) * Base
            End If
            RtnNum = Num2 * NumFlg
            Return RtnNum

        End Function

        ''' <summary>
        ''' Maps kbn 1, 2 or 3 to code ids ZZA01009, ZZA01004 or ZZA01015 and reads the code master
        ''' with the key and date. The result is empty when no row's code_key equals the key; when
        ''' one does, the name is read from row 0.
        ''' </summary>
        Private Function GetCodeMasterDataName(ByVal kbn As String, ByVal codeKey As String, ByVal tekiyoYmd As String) As String

            Dim rtn As String = String.Empty
            Dim result As String = String.Empty

            Dim condition As New CodeDataEntity
            Dim dt As DataTable
            Try
                ' This lookup uses the connection name "local", not the form's
                ' DatabaseConnectionName used elsewhere.
                Using dOp As New CodeDataMasterDataOperator("local")
                    Try

                        ' kbn is a String compared with Integer cases, so "3" matches Case 3; any
                        ' other kbn leaves CodeId unset.
                        Select Case kbn
                            Case 1
                                condition.CodeId = "ZZA01009"
                            Case 2
                                condition.CodeId = "ZZA01004"
                            Case 3
                                condition.CodeId = "ZZA01015"
                        End Select

                        condition.CodeKey = codeKey
                        condition.EffectiveDate = tekiyoYmd

                        dt = Me.GetCodeMasterDataList(dOp, condition)
                        For Each dr As DataRow In dt.Rows
                            If dr("code_key").ToString = codeKey Then
                                result = dt.Rows(0).Item("name1").ToString
                                Exit For
                            End If
                        Next

                    Catch ex As Exception
                        Throw
                    End Try
                End Using

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
            Return result


        End Function

        ''' <summary>
        ''' 単価適用を取得
        ''' </summary>
        Private Function GetUnitPriceApplication() As String

            Dim rtnEffectiveDate As String = String.Empty

            Try

                Using DOp As DocumentPrintDataOperator = New DocumentPrintDataOperator(MyBase.DatabaseConnectionName)

                    Dim dtUnitPrice As DataTable = Nothing
                    ' The date comes from the first construction entry, and only the first
                    ' returned row's japanese_date is used.
                    dtUnitPrice = DOp.GetUnitCostEffectiveJapaneseData(_baseConstraction(0))

                    If dtUnitPrice.Rows.Count > 0 Then
                        rtnEffectiveDate = dtUnitPrice.Rows(0).Item("japanese_date").ToString
                    End If

                    If dtUnitPrice IsNot Nothing Then
                        dtUnitPrice.Dispose()
                    End If

                End Using

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try

            Return rtnEffectiveDate

        End Function

        '*******************************************************************************
        '関数名     : NullStrg
        '機能       : 構造ﾚｺｰﾄﾞのNULL値,字ｽﾍﾟｰｽ処理て
        '*******************************************************************************
        Public Function NullStrg(ByVal srs As Object) As String

            ' Nothing, DBNull and empty text all return ""; anything else comes back trimmed.
            If srs Is Nothing OrElse IsDBNull(srs) OrElse srs.ToString() = "" Then
                Return ""
            Else
                NullStrg = Trim(srs.ToString())
            End If

        End Function
        '*******************************************************************************
        '関数名     : NullZero
        '機能       : 構造ﾚｺｰﾄﾞのNULL値,字ｽﾍﾟｰｽ処理て
        '*******************************************************************************
        Public Function NullZero(ByVal srs As Object) As Integer

            ' Nothing, DBNull and blank values return 0. Numeric text is converted with VB
            ' rounding, so '12.6' gives 13; anything else shows a message box and returns 0.
            If srs Is Nothing OrElse IsDBNull(srs) OrElse Trim(srs.ToString()) = "" Then
                Return 0
                '数値変換します
            ElseIf IsNumeric(Trim(srs)) Then
                Return CType(Trim(srs), Integer)
            Else
                MsgBox("数値として認識できない値です。0として処理します。")
                Return 0
            End If

        End Function

#End Region

    End Class

End Namespace
