' Works out the template and output paths for the construction estimate Excel report, writes the
' report, and builds breakdown detail rows for the print data. SetReportPath asks GetReportPath
' for code master rows and fills both ByRef paths only when at least one row comes back.
' MakeExcelReport reads the template's "Config" settings and then writes the data set.
' GetBreakdownTitleData and GetBreakdownDetailData fetch titles and details through a data
' operator the caller owns. AdditionSekoUchiawakeData matches a title, then turns each of its
' detail rows into an entity through EditSekouUchiwakeDetailData and passes it with the target
' table to SetUchiwakeDetailData.
Imports Tortalix.Standard
Imports Tortalix.Standard.CommonFunctions
Imports Tortalix.Standard.Controls.LabelBox
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Common.Const
Imports Evdadex.Common.DataOperators
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.Common.Entities
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Entities
Namespace Forms
    Partial Public Class C0230Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "宣言部"

        ''' <summary>
        ''' 帳票種類
        ''' </summary>
        ''' <remarks></remarks>
        Private Enum ReportKbn
            ''' <summary>
            ''' 工事見積書
            ''' </summary>
            ''' <remarks></remarks>
            Mitsumori = 1

            ''' <summary>
            ''' 内訳書
            ''' </summary>
            ''' <remarks></remarks>
            UchiwakeC = 2

            ''' <summary>
            ''' 工種別内訳書
            ''' </summary>
            ''' <remarks></remarks>
            UchiwakeK = 3

        End Enum

        Private Enum ChangeTableCd
            Mitsumori 'M_HEADER,M_DETAILS
        End Enum


        ''' <summary>
        ''' Names of the estimate header and detail tables.
        ''' </summary>
        Private Structure Mitumori
            ''' <summary>
            ''' ヘッダー部
            ''' </summary>
            ''' <remarks></remarks>
            Public Const Head As String = "M_HEADER"

            ''' <summary>
            ''' 明細部
            ''' </summary>
            ''' <remarks></remarks>
            Public Const Detail As String = "M_DETAILS"

        End Structure

        ''' <summary>
        ''' Friend message text pieces: the correction-value label and a text for a 0 to 100 range.
        ''' </summary>
        Friend Structure ConstantWord
            '「調査基準価格の補正値」
            Public Const Kijyun As String = "調査基準価格の補正値"
            Public Const More01 As String = "0以上100以下"
        End Structure

#End Region
#Region "Private関数"

        ''' <summary>
        ''' テンプレートパスと出力先ファイル名の取得
        ''' </summary>
        ''' <param name="inputfile">テンプレートファイル名</param>
        ''' <param name="outputfile">出力先ファイル名</param>
        ''' <remarks></remarks>
        Private Sub SetReportPath(ByRef inputfile As String,
                                  ByRef outputfile As String)
            Try

                Dim reportName As String = String.Empty
                Dim outputName As String
                Dim reportPath As DataTable

                ' Replace removes the slashes from Today's string form, so the date part becomes
                ' digits only; its exact form follows the current culture's date format.
                outputName = _initData.ConstructionNumber & "_" & Replace(Today, "/", "")
                reportPath = GetReportPath()
                ' With no code master rows, inputfile and outputfile stay as the caller passed
                ' them, so the caller must handle unchanged paths.
                If Not reportPath Is Nothing AndAlso reportPath.Rows.Count > 0 Then
                    ' The report title is appended straight after the date digits, with no
                    ' separator.
                    outputName &= "工事見積書（調査基準価格）"
                    reportName = "E0002_ReportTemplate.xlsx"
                    inputfile = Evdadex.Common.Utilities.MakeReportTemplatePath(reportName)
                    ' The output path is built under a folder keyed by the construction number.
                    outputfile = Evdadex.Common.Utilities.MakeOutputReportDirectory(_initData.ConstructionNumber, outputName)
                End If


            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try

        End Sub


        ''' <summary>
        ''' テンプレートファイルのパスを取得する
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetReportPath() As DataTable
            ' The result is Nothing only when the code master lookup itself returns Nothing,
            ' because any error is rethrown.
            GetReportPath = Nothing

            Try
                ' Using disposes the operator even when the lookup throws.
                Using cdmdo As New CodeDataMasterDataOperator(DatabaseConnectionName)
                    ' Only whether rows exist matters to SetReportPath; their contents are not
                    ' read there.
                    GetReportPath = Me.GetCodeMasterDataList(cdmdo, "ZZA03002", "02")

                End Using


            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try

        End Function

        ''' <summary>
        ''' EXCEL帳票の作成
        ''' </summary>
        ''' <param name="reportData">帳票作成用データ</param>
        ''' <param name="templateFileName">テンプレートファイル名</param>
        ''' <param name="outputFileName">作成ファイル名</param>
        ''' <remarks></remarks>
        Private Sub MakeExcelReport(ByVal reportData As DataSet,
                                    ByVal templateFileName As String,
                                    ByVal outputFileName As String,
                                    MultiOutput As Boolean)

            Dim rejectColumns As ArrayList
            ' An empty reject list means no columns are left out of the output.
            rejectColumns = New ArrayList

            Dim outputExcel As New OutputReport
            ' The config is read outside the Try, so an error here reaches the caller without
            ' being logged in this method.
            outputExcel.ReadConfig(templateFileName, "Config")

            Try
                outputExcel.MultiExecuteWrite(reportData, outputFileName, templateFileName, rejectColumns, MultiOutput)
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try

        End Sub

        ''' <summary>
        '''　内訳名称情報取得
        ''' </summary>
        Private Function GetBreakdownTitleData(ByRef dop As DocumentPrintDataOperator) As DataTable
            GetBreakdownTitleData = Nothing
            Try

                ' The operator is not reassigned or disposed here; its lifetime belongs to the
                ' caller.
                GetBreakdownTitleData = dop.GetConstructionBreakdownTitleData(_initData)
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
        End Function
        ''' <summary>
        '''　内訳詳細取得 
        ''' </summary>
        Private Function GetBreakdownDetailData(ByRef dop As DocumentPrintDataOperator) As DataTable
            GetBreakdownDetailData = Nothing
            Try
                ' Details come back for the same _initData as the titles, so uchiwake_id values
                ' from one can select rows in the other.
                GetBreakdownDetailData = dop.GetConstructionBreakDownDetailData(_initData)
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
        End Function
        ''' <summary>
        ''' 施工内数データの調整　（内訳データの内訳の　加算データのみ）
        ''' </summary>
        Private Sub AdditionSekoUchiawakeData(ByRef data As DataTable,
                                              ByVal commonCode As String,
                                              ByVal combinationText As String,
                                              ByVal quantity As Double,
                                              ByVal breakdownTitleData As DataTable,
                                              breakdownDetailData As DataTable)
            Try

                '指定された工事種別の明細データ
                Dim filter As String = String.Format("{0} = '{1}' And {2} = '{3}'", "common_code", commonCode, "taiwa_kumiawase", combinationText)
                ' Only the first title that matches both common_code and taiwa_kumiawase is used;
                ' any further matches are ignored.
                Dim brTitle = breakdownTitleData.Select(filter)
                If Not IsNull(brTitle) AndAlso brTitle.Count > 0 Then
                    ' uchiwake_id is numeric, so this filter has no quotes, unlike the string
                    ' filters.
                    Dim uchiwakeFilter As String = String.Format("{0} = {1}", "uchiwake_id", Parse.ToInteger(brTitle(0)("uchiwake_id"), False))
                    Dim brDetail = breakdownDetailData.Select(uchiwakeFilter)
                    If Not IsNull(brDetail) AndAlso brDetail.Count > 0 Then
                        For Each brData In brDetail
                            ' Trimming makes a padded expense class compare equal to the codes
                            ' below and to rows already in the target.
                            Dim uchiwakeKeihikbn = Parse.ToString(brData("keihi_kbn"), False).Trim
                            '共通：材共（10000000）、廃材（10110000）はカット
                            If MatchingValues(uchiwakeKeihikbn, New String() {"10000000", "10110000", "10000000"}) Then
                                Continue For
                            End If

                            ' filter is reused, now with the target table's column names, to find
                            ' rows already added for this common code and combination.
                            filter = String.Format("{0} = '{1}' And {2} = '{3}'", "SyubetsuNbr", commonCode, "TaiwaKumiawase", combinationText)
                            Dim dupRows = data.Select(filter)
                            Dim findFlag As Boolean = False
                            If Not IsNull(dupRows) AndAlso dupRows.Count > 0 Then
                                For Each dup In dupRows
                                    ' If a row with the same expense class already exists, the
                                    ' detail row is skipped, so that class is not added twice
                                    ' under this code and combination.
                                    If uchiwakeKeihikbn = Parse.ToString(dup("KeihiKbn"), False).Trim Then
                                        findFlag = True
                                        Exit For
                                    End If
                                Next
                                If findFlag = True Then Continue For
                            End If
                            ' Each kept detail row gets a new entity, so values never carry over
                            ' from one row to the next.
                            Dim altRow As New ConstructionDetailEntity

                            EditSekouUchiwakeDetailData(quantity, brTitle(0), brData, altRow, data)
                            SetUchiwakeDetailData(altRow, data)
                        Next
                    End If

                End If

            Catch ex As Exception
                ' The exception is rethrown unchanged; unlike the other methods, this one does not
                ' log it.
                Throw
            End Try
        End Sub
        ''' <summary>
        '''内訳詳細情報を住宅対応　施工内訳
        ''' </summary>
        ''' <param name="quantity"></param>
        ''' <param name="titleRow"></param>
        ''' <param name="detailRow"></param>
        ''' <param name="ent"></param>
        ''' <param name="data"></param>
        Private Sub EditSekouUchiwakeDetailData(quantity As Double,
                                                titleRow As DataRow,
                                                detailRow As DataRow,
                                                ByRef ent As ConstructionDetailEntity,
                                                data As DataTable
                                                )
            Try
                ' Marks the row as breakdown detail and fixes indent and work-type number at 6 for
                ' the report layout.
                ent.BreakdownDetailDataFlag = 1
                ent.Indent = 6
                ' Each detail row gets a block of 100 numbers under its breakdown: uchiwake_id 3
                ' with uchiwake_shosai_id 5 gives 30000 + 500 + 1 = 30501.
                ent.Nbr = (Parse.ToInteger(detailRow("uchiwake_id"), False) * 10000) + (Parse.ToInteger(detailRow("uchiwake_shosai_id"), False) * 100) + 1
                ent.KousyuNbr = 6
                ent.Himoku1 = detailRow("meisyo").ToString
                ent.Himoku2 = detailRow("kikaku").ToString
                ent.Tani = detailRow("tani_name").ToString
                ent.KeihiKbn = detailRow("keihi_kbn").ToString
                ' SyubetsuNbr comes from the detail's meisai_common_code, not from the commonCode
                ' the caller matched on.
                ent.SyubetsuNbr = detailRow("meisai_common_code").ToString
                ent.TaiwaKumiawase = detailRow("taiwa_kumiawase").ToString
                ent.Tekiyo1 = String.Empty
                ent.Tekiyo2 = String.Empty
                ent.Tekiyo3 = String.Empty
                ' The quantity is the caller's value, not the title's suryo, which is used only to
                ' work out the unit price.
                ent.Volume1 = quantity
                ' Unit price is the breakdown's total amount divided by the breakdown title's
                ' quantity. For example, amount 50000 over suryo 10 gives 5000. A suryo of zero
                ' gives a unit price of zero.
                Dim titleSuryo As Double = Parse.ToDouble(titleRow("suryo"), False)
                Dim tanka As Double = If(titleSuryo = 0, 0, Parse.ToDouble(detailRow("kingaku"), False) / titleSuryo)
                ent.Tanka1 = tanka.ToString
                ' With a unit price of 5000 and a quantity of 3, the amount is 15000.
                ent.Kingaku1 = tanka * quantity
                ' The second set of quantity, price and amount fields is cleared, so only the
                ' first set carries values.
                ent.Volume2 = String.Empty
                ent.Tanka2 = String.Empty
                ent.Kingaku2 = String.Empty
                ' Nbr is above 10000 when uchiwake_id is at least 1 and uchiwake_shosai_id is not
                ' negative; lower numbers skip the uniqueness check.
                If ent.Nbr > 10000 Then '明細有、内訳あり
                    Dim endFlag As Boolean = False
                    Do While endFlag = False
                        '通番の有無チェック pKに引っかかった場合はNbrの加算
                        Dim check = String.Format("{0}={1}", "Nbr", ent.Nbr)
                        Dim result = data.Select(check)
                        If IsNull(result) OrElse result.Count = 0 Then
                            endFlag = True
                        Else
                            ' The loop stops once a free number is found, because data holds only
                            ' a finite number of rows.
                            ent.Nbr += 1
                        End If
                    Loop
                End If

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try

        End Sub

#End Region

    End Class
End Namespace
