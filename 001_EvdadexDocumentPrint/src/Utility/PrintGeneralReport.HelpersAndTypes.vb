' Helper members of PrintGeneralReport that choose between the first and changed sets of cost
' tables, build the one-row DataTables used by the report footers, turn numeric values into
' display text, and look up names from the code and area masters. Several members read the shared
' header field _entHeader, so it must be loaded before SetChangeItem, ChangeUseTables or either
' footer builder runs. The paired fields ending in 1 and 2 hold the two table sets, and
' ChangeUseTables hands one set back through ByRef arguments. Each lookup opens a data operator on
' the "local" connection in a Using block, so the operator is disposed even when a query throws.
Imports System.Data.SqlClient
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Evdadex.Common
Imports Evdadex.Common.DataOperators
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.Common.Entities
Imports Evdadex.Common.Extension
Imports Evdadex.Common.Utilities
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Operation
Imports Evdadex.Operation.Entities
Imports Evdadex.Operation.DataOperators
Imports Evdadex.Operation.Utilities

Namespace Utility
    Partial Public Class PrintGeneralReport
        Implements IDisposable

        ''' <summary>
        ''' Selector for ChangeUseTables: First and Change force the set ending in 1 or 2, while
        ''' Mitsumori follows the header's FirstOrChange flag.
        ''' </summary>
        Private Enum ChangeTableCd
            Mitsumori = 0
            First = 1
            Change = 2
        End Enum

        ''' <summary>
        ''' 工事データ区分（SetTableNameの区分 5:フッター左 4:フッター右、単価表を出す明細の工種番号）
        ''' </summary>
        Private NotInheritable Class HeadKojiDataKbn
            Public Const KjSekou As Integer = 5
            Public Const Kanryo As Integer = 4
            ''' <summary>
            ''' Syokei is a String, unlike the two Integer constants, so it compares directly with
            ''' text values.
            ''' </summary>
            Public Const Syokei As String = "6"
        End Class

        ''' <summary>
        ''' Gives "(当 初)" when the entity's FirstOrChange value converts to 1 and "(変 更)" for any
        ''' other number; a value CDbl cannot convert is logged and rethrown.
        ''' </summary>
        Private Function SetFirstOrChange(ent As DocumentPrintEntity) As String
            Dim returnStr As String = String.Empty
            Try
                If CDbl(ent.FirstOrChange) = 1 Then
                    returnStr = "(当 初)"
                Else
                    returnStr = "(変 更)"
                End If
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
            Return returnStr
        End Function

        ''' <summary>
        ''' With _entHeader.FirstOrChange equal to 1 the result is an empty string; otherwise the
        ''' given text is returned unchanged.
        ''' </summary>
        Private Function SetChangeItem(changeItem As String) As String
            Dim returnStr As String = String.Empty
            Try
                If CDbl(_entHeader.FirstOrChange) = 1 Then
                    returnStr = ""
                Else
                    returnStr = changeItem
                End If
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
            Return returnStr
        End Function

        ''' <summary>
        ''' Points the caller's variables at the same table objects held in the fields, so later
        ''' reads and writes go to the chosen set. For example, changeTable Mitsumori with
        ''' FirstOrChange equal to 2 yields the set ending in 2. A changeTable outside 0 to 2 leaves
        ''' all four arguments as they were passed. When the optional report arguments are omitted,
        ''' assigning them has no effect on the caller.
        ''' </summary>
        Private Sub ChangeUseTables(ByRef directConstructionCosts As Hashtable,
                                    ByRef commonTemporaryConstruction As Dic3(Of String, String, Decimal),
                                    changeTable As Integer,
                                    Optional ByRef reportDirectConstructionCosts As Hashtable = Nothing,
                                    Optional ByRef reportCommonTemporaryConstruction As Dic3(Of String, String, Decimal) = Nothing)
            Try
                If changeTable = ChangeTableCd.Mitsumori Then
                    If CDbl(_entHeader.FirstOrChange) = 1 Then
                        directConstructionCosts = _directConstructionCosts1
                        commonTemporaryConstruction = _commonTemporaryConstruction1
                        reportDirectConstructionCosts = _reportDirectConstructionCosts1
                        reportCommonTemporaryConstruction = _reportCommonTemporaryConstruction1
                    Else
                        directConstructionCosts = _directConstructionCosts2
                        commonTemporaryConstruction = _commonTemporaryConstruction2
                        reportDirectConstructionCosts = _reportDirectConstructionCosts2
                        reportCommonTemporaryConstruction = _reportCommonTemporaryConstruction2
                    End If
                ElseIf changeTable = ChangeTableCd.First Then
                    directConstructionCosts = _directConstructionCosts1
                    commonTemporaryConstruction = _commonTemporaryConstruction1
                    reportDirectConstructionCosts = _reportDirectConstructionCosts1
                    reportCommonTemporaryConstruction = _reportCommonTemporaryConstruction1
                ElseIf changeTable = ChangeTableCd.Change Then
                    directConstructionCosts = _directConstructionCosts2
                    commonTemporaryConstruction = _commonTemporaryConstruction2
                    reportDirectConstructionCosts = _reportDirectConstructionCosts2
                    reportCommonTemporaryConstruction = _reportCommonTemporaryConstruction2
                End If
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Adds five string columns to the given table and appends one row holding the font
        ''' settings and the unit-price effective date in era form. Only report categories 1 and 3
        ''' also get the price-publication date and the unit-price ratio. Dates come from the
        ''' entHeader argument, but the category and ratio come from the _entHeader field. The table
        ''' must not already have these column names, because DataTable rejects duplicate columns.
        ''' Errors are logged and rethrown, so the function only ever returns True.
        ''' </summary>
        Private Function MakeReportDataFooterLeft(ByRef data As System.Data.DataTable, entHeader As DocumentPrintEntity) As Boolean
            Try
                data.Columns.Add("font", GetType(String))
                data.Columns.Add("fontSize", GetType(String))
                data.Columns.Add("tankaYmd", GetType(String))
                data.Columns.Add("kakakuYmd", GetType(String))
                data.Columns.Add("hiRitu", GetType(String))

                Dim dr As DataRow = data.NewRow
                Dim txtTanYmd As String = String.Empty
                Dim txtKakakuYmd As String = String.Empty
                Dim txtHiritu As String = String.Empty

                ' When the text of TanTekYmd is empty the cell stays blank instead of being passed
                ' to CDate.
                If Not String.IsNullOrEmpty(entHeader.TanTekYmd.ToString) Then
                    txtTanYmd = CommonDocumentPrint.ChangeWareki(CDate(entHeader.TanTekYmd.ToString()))
                End If

                If _entHeader.ReportCategory = 1 OrElse _entHeader.ReportCategory = 3 Then
                    If Not String.IsNullOrEmpty(entHeader.PricePublications.ToString) Then
                        ' Only the first eight characters of the converted era text are kept.
                        txtKakakuYmd = CommonDocumentPrint.ChangeWareki(CDate(entHeader.PricePublications.ToString())).ToString().Substring(0, 8)
                    End If
                End If

                If _entHeader.ReportCategory = 1 OrElse _entHeader.ReportCategory = 3 Then
                    ' The ratio is shown only above 1: for 1.05 the cell gets "1.05", while 1 or
                    ' less leaves it blank.
                    If _entHeader.TankaHiritsu > 1 Then
                        txtHiritu = _entHeader.TankaHiritsu
                    End If
                End If

                dr("font") = FontName
                dr("fontSize") = FontSize
                dr("tankaYmd") = txtTanYmd
                dr("kakakuYmd") = txtKakakuYmd
                dr("hiRitu") = txtHiritu

                data.Rows.Add(dr)
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

            Return True
        End Function

        ''' <summary>
        ''' Builds the right footer row from the font settings, a page flag fixed to False and the
        ''' trader name in _entHeader. Unlike the left footer, a failure here is logged and reported
        ''' as False rather than rethrown.
        ''' </summary>
        Private Function MakeReportDataFooterRight(ByRef data As System.Data.DataTable) As Boolean
            Try
                data.Columns.Add("font", GetType(String))
                data.Columns.Add("fontSize", GetType(String))
                data.Columns.Add("page", GetType(Boolean))
                data.Columns.Add("Tekiyo", GetType(String))

                Dim dr As DataRow = data.NewRow
                dr("font") = FontName
                dr("fontSize") = FontSize
                dr("page") = False
                dr("Tekiyo") = _entHeader.TraderName

                data.Rows.Add(dr)
            Catch ex As Exception
                Logger.WriteError(ex)
                Return False
            End Try

            Return True
        End Function

        ''' <summary>
        ''' Replaces 0 and 1 with a default: identity code "4" gives "0", and any other code gives
        ''' "1.0". Other values pass through by implicit Decimal-to-String conversion, so 1.25 gives
        ''' "1.25".
        ''' </summary>
        Private Function SetBlankOrZero(inputValue As Decimal, identityIdCd As String) As String
            Dim returnStr As String = String.Empty
            Try
                If inputValue = 0D Or inputValue = 1D Then
                    If identityIdCd = "4" Then
                        returnStr = 0
                    Else
                        returnStr = "1.0"
                    End If
                Else
                    returnStr = inputValue
                End If
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
            Return returnStr
        End Function

        ''' <summary>
        ''' Reads the detail rows for the current _initData; the operator is disposed when the Using
        ''' block ends, including after an error is logged and rethrown.
        ''' </summary>
        Private Function GetDetailData() As DataTable
            Dim dt As DataTable = Nothing
            Using dao As New DocumentPrintDataOperator("local")
                Try
                    dt = dao.GetDetailData(_initData)
                Catch ex As Exception
                    Logger.WriteError(ex)
                    Throw ex
                End Try
            End Using
            Return dt
        End Function

        ''' <summary>
        ''' Returns name1 from the first code-master row whose code_key exactly matches codeKey for
        ''' the date tekiyoYmd, with kbn "1", "2" or "3" choosing the code group. When no row
        ''' matches, the result is an empty string.
        ''' </summary>
        Private Function GetCodeMasterDataName(kbn As String, codeKey As String, tekiyoYmd As String) As String
            Dim returnStr As String = String.Empty
            Dim name1 As String = String.Empty
            Dim ent As New CodeDataEntity
            Try
                Using dao As New CodeDataMasterDataOperator("local")
                    Try
                        ' For any other kbn, CodeId keeps the entity's default value before the
                        ' query runs.
                        Select Case kbn
                            Case "1"
                                ent.CodeId = "ZZA01009"
                            Case "2"
                                ent.CodeId = "ZZA01004"
                            Case "3"
                                ent.CodeId = "ZZA01015"
                        End Select
                        ent.CodeKey = codeKey
                        ent.EffectiveDate = tekiyoYmd
                        Dim dt As DataTable = GetCodeMasterDataList(dao, ent)
                        ' The rows are scanned again so that only an exact text match of code_key
                        ' is used.
                        For Each dr As DataRow In dt.Rows
                            If dr.Item("code_key").ToString() = codeKey Then
                                returnStr = dr.Item("name1").ToString()
                                Exit For
                            End If
                        Next
                    Catch ex2 As Exception
                        Throw ex2
                    End Try
                End Using
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
            Return returnStr
        End Function

        ''' <summary>
        ''' Returns area_name from the first row the area master gives for the environment's base
        ''' prefecture code, the date and areaCode, or an empty string when no rows come back.
        ''' </summary>
        Private Function GetAreaName(prefecturesCode As String, effectiveDate As String, areaCode As String) As String
            Dim returnStr As String = String.Empty
            Using dao As New AreaMasterDataOperator("local")
                Try
                    Dim areadataTable As DataTable = dao.GetAreaMasterData(EvdadexEnvironment.BasePrefecturesCode, effectiveDate, areaCode, "", "")
                    If areadataTable IsNot Nothing AndAlso areadataTable.Rows.Count > 0 Then
                        returnStr = areadataTable.Rows(0).Item("area_name").ToString()
                    End If

                Catch ex As Exception
                    Logger.WriteError(ex)
                    Throw ex
                End Try
            End Using
            Return returnStr
        End Function

        ''' <summary>
        ''' Maps a labor multiplier to its label by exact Decimal match, so 1.5 and 1.50 both give
        ''' "夜間割増(1.50)"; an unlisted value such as 1.1 gives an empty string.
        ''' </summary>
        Private Function SetLaborChargeIncrease(value As Decimal) As String
            Dim returnstr As String = String.Empty
            Select Case value
                Case 1D
                    returnstr = "昼間"
                Case 1.06D
                    returnstr = "時間制限有(1.06)"
                Case 1.14D
                    returnstr = "時間制限有(1.14)"
                Case 1.25D
                    returnstr = "時間外割増(1.25)"
                Case 1.5D
                    returnstr = "夜間割増(1.50)"
            End Select
            Return returnstr
        End Function

        ''' <summary>
        ''' Sets disposedValue, so any later call finds the instance already marked as disposed.
        ''' </summary>
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not disposedValue Then
            End If
            disposedValue = True
        End Sub

        ''' <summary>
        ''' Sort keys numbered 1 to 10 in declaration order.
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

        ''' <summary>
        ''' Column-name constants whose values match their names, except TeikyoMoto, which maps to
        ''' "TeikyomotoCode".
        ''' </summary>
        Private Structure UtiwakeFieldShizai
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

#Region "IDisposable Support"
        ''' <summary>
        ''' IDisposable entry point, which passes True to Dispose(Boolean).
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
        End Sub
#End Region

    End Class

End Namespace
