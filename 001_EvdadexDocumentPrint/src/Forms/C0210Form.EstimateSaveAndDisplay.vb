' Code in this part of the form moves estimate data between the screen, the breakdown grid and the
' database. The save methods copy the form's controls and grid rows into entities keyed by _NewNo,
' while the delete method removes header and detail rows for the number typed in the
' construction-number box inside one transaction. The load methods fetch breakdown tables keyed by
' _initData. SetDetailData filters and indents those rows into _DetailData by the level chosen in
' the work-type count combo box, then binds the result to the grid that SaveEstimateDetailData
' later reads. The expense methods format slots of the shared _Expense array into one-row string
' tables and pass them to DisplayData with a group box.
Imports Tortalix.Standard
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Entities

Namespace Forms
    Partial Public Class C0210Form : Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm


#Region "Private Method "
        ''' <summary>
        ''' 見積テーブルを更新する。
        ''' </summary>
        ''' <param name="ent"></param>
        Private Sub SaveEstimateData(ByRef ent As BreakdownDetailsEntity)

            Try

                ' The key is _NewNo padded to five digits, so 42 becomes "00042".
                ' SaveEstimateDetailData uses the same format, so the header and its detail rows
                ' share the key; a value above 99999 keeps all its digits.
                ent.KoujiNumber = _NewNo.ToString("00000")
                ent.KoujiName = Me.KojiNameTextBoxEx.Text
                ent.KoujiBasyo = Me.KojiGenbaTextBoxEx.Text
                ent.Hatyu = CStr(Me.HatKikanComboBoxEx.SelectedValue)
                ent.KosyuNumber = CStr(Me.KosyuComboBoxEx.SelectedValue)
                ' CInt throws on empty or non-numeric text and rounds halves to even, so "2.5"
                ' gives 2 and "3.5" gives 4. Any such throw leaves ent partly filled, since fields
                ' are assigned in order.
                ent.KeihiRitsu = CInt(Me.KeihiRituTextBoxEx.Text)
                ' This field is always written as the fixed string "0", whatever the form shows.
                ent.IpanKoutu = "0"
                ent.SekoTiku = Me.TikuLabelEx1.Text
                ent.TikuHosei = CStr(Me.TikuHoseiComboBoxEx.SelectedValue)
                ent.ImageUp = CStr(Me.ImageUpComboBoxEx.SelectedValue)
                ent.JikiHosei = CInt(Me.JikiHoseiTextBoxEx.Text)
                ent.Takasa = CInt(Me.TeityoTextBoxEx.Text)
                ' CStr of a Boolean yields "True" or "False", not "1" or "0".
                ent.KaijyoHosei = CStr(Me.KeihiRituHoseiCheckBoxEx.Checked)
                ent.Maebarai = CInt(Me.MaeKinRituTextBoxEx.Text)
                ent.Hosyou = CStr(Me.HosyoHohoComboBoxEx.SelectedValue)
                ent.KoujiKbn = CStr(Me.TosyoHenkoComboBoxEx.SelectedValue)

                ' The area code is saved blank; only the area name from the label is stored.
                ent.TikuCode = ""
                ent.Tax = CInt(Me.SyohiZeiTextBoxEx.Text)

                ' ''↓2013/01/29
                ent.Ketasu = Me.KetaLabelEx1.Text
                ' These text values are copied as typed, with no conversion, so they cannot throw
                ' here. Fields without a suffix take the first-pass controls, and the fields
                ' ending in 2 take the matching change controls.
                ent.TanTekYmd = Me.TankaTekiyoTextBoxEx.Text
                ent.TanTekYmd2 = Me.KakakuKankoTextBoxEx.Text
                ent.Kousu = CStr(Me.KosyuSuComboBoxEx.SelectedValue)
                ent.KyoHosei = Me.KyotuKasetuTouTextBoxEx.Text
                ent.ImgHosei = Me.ImageUpKeiTouTextBoxEx.Text
                ent.GenHosei = Me.GenbaKanriTouTextBoxEx.Text
                ent.IpnHosei = Me.IppanKanriTouTextBoxEx.Text
                ent.KoujiKakaku = Me.KojiKakakuTouTextBoxEx.Text
                ent.KyoHosei2 = Me.KyotuKasetuHenTextBoxEx.Text
                ent.ImgHosei2 = Me.ImageUpKeiHenTextBoxEx.Text
                ent.GenHosei2 = Me.GenbaKanriHenTextBoxEx.Text
                ent.IpnHosei2 = Me.IppanKanriHenTextBoxEx.Text
                ent.KoujiKakaku2 = Me.KoujiKakakuHenTextBoxEx.Text
                ent.SyukyuFlg = CStr(Me.DayOffTouComboBoxEx.SelectedValue)
                ent.SyukyuFlg2 = CStr(Me.DayOffHenComboBoxEx.SelectedValue)
                ' The type number comes from the data the form was opened with, not from any
                ' control.
                ent.TypeNumber = _initData.TypeNbr

                ' The ICT flags and hot-summer rates come from _Header rather than the screen, as
                ' a first/change pair that matches the plain and 2-suffixed fields above.
                ent.IctFlg = _Header.IctFlagFirst
                ent.IctFlg2 = _Header.IctFlagChange
                ent.HotsummerRate = _Header.HotsummerRateFirst
                ent.HotsummerRate2 = _Header.HotsummerRateChange

                ' Each cost amount goes through CInt, so a value outside the Int32 range raises
                ' OverflowException and lands in the Catch below.
                ent.Chokkohi = CInt(Me.TyokuAllTextBoxEx.Text)
                ent.Syobunhi1 = CInt(Me.TyokuSyobunTextBoxEx.Text)
                ent.KasetuGai = CInt(Me.TyokuKyotuKaGaiTextBoxEx.Text)
                ent.GenbaGai = CInt(Me.TyokuKyotuGenGaiTextBoxEx.Text)
                ent.IppanGai = CInt(Me.TyokuGenIppanGaiLabelExTextBoxEx.Text)
                ent.KeihiGai1 = CInt(Me.TyokuKeihiGaiTextBoxEx.Text)
                ent.Kanzaihi = CInt(Me.TyokuKanzaiTextBoxEx.Text)
                ent.MushoTaiyo = CInt(Me.TyokuMusyoTaiyoKikaiTextBoxEx.Text)
                ent.Shikyuhin1 = CInt(Me.TyokuSikyuTextBoxEx.Text)
                ent.Shikyuhin2 = CInt(Me.TyokuSikyuKetaTextBoxEx.Text)
                ent.Shikyuhin3 = CInt(Me.TyokunSikyuHikariTextBoxEx.Text)

                ent.GigyoSonshitu = CInt(Me.JigyoSonBouTextBoxEx.Text)
                ent.GenbaIppanGai = CInt(Me.JigyoGenGaiTextBoxEx.Text)
                ent.KeihiGai2 = CInt(Me.JigyoKeihiGaiTextBoxEx.Text)
                ent.Shikyuhin4 = CInt(Me.JigyoSikyuSonTextBoxEx.Text)

                ent.Unpanhi = CInt(Me.OtherUnpanTextBoxEx.Text)
                ent.Junbihi = CInt(Me.OtherJyunbiTextBoxEx.Text)
                ent.Gijyutuhi = CInt(Me.OtherGijyutuTextBoxEx.Text)
                ent.Ekimuhi = CInt(Me.OtherEkimuTextBoxEx.Text)
                ent.Anzenhi = CInt(Me.OtherAnzenTextBoxEx.Text)
                ent.Eizenhi = CInt(Me.OtherEizenTextBoxEx.Text)
                ent.GenbaKaizen = CInt(Me.OtherGenKaizenTextBoxEx.Text)
                ent.Syobunhi2 = CInt(Me.OtherSyobunTextBoxEx.Text)
                ent.GenbaKanriGai = CInt(Me.OtherGenGaiTextBoxEx.Text)
                ent.KeihiGai3 = CInt(Me.OtherKeihiGaiTextBoxEx.Text)
                ent.Shikyuhin5 = CInt(Me.OtherSikyuTextBoxEx.Text)

                ent.IkkatuKeijyo = CInt(Me.OtherIkkatuKeijoTextBoxEx.Text)

                ' The source construction number is kept so the saved estimate can be traced back
                ' to the one it was built from.
                ent.MotoKoujiNumber = _MotoKojiNbr


            Catch ex As Exception
                ' The error is logged here and then rethrown, so the caller still sees the failure
                ' and can stop the save.
                Logging.Logger.WriteError(ex)
                Throw ex
            Finally
            End Try

        End Sub

        ''' <summary>
        ''' 一式見積明細を登録する。
        ''' </summary>
        ''' <param name="ent"></param>
        Private Sub SaveEstimateDetailData(ByRef ent As List(Of GeneralCivilEngineeringDetailsEntity))

            Try
                ' This reads the rows the grid shows (after an edit, WorkTypeCalculation's copy:
                ' deleted rows left out, group totals and NO recalculated; before any edit,
                ' _DetailData as last built by SetDetailData). ent is appended to and not cleared,
                ' so items already in the list stay.
                For Each row In DirectCast(If(UtiwakeDataGridViewEx.DataSource, _DetailData), DataTable).Rows
                    ''明細内訳書を登録する

                    Dim estimateDetailEntity As New GeneralCivilEngineeringDetailsEntity
                    ' This uses the same five-digit key as SaveEstimateData, which ties each
                    ' detail row to its header.
                    estimateDetailEntity.KoujiNumber = _NewNo.ToString("00000")                       ''工事№
                    ' NO is the 1-based running number that SetDetailData gives each kept row.
                    estimateDetailEntity.Number = row("NO")                                'ID番号
                    estimateDetailEntity.Level = row("Level")                                'レベル
                    ' ToString turns a DBNull work-type name into an empty string instead of
                    ' failing.
                    estimateDetailEntity.Koshu = row("KOSHU").ToString               '工種区分名
                    ' KINGAKU in _DetailData is the formatted string built by SetDetailData, such
                    ' as "1,500,000", not a raw number.
                    estimateDetailEntity.Kingaku = row("KINGAKU")                      '金額
                    ent.Add(estimateDetailEntity)
                Next row
            Catch ex As Exception
                Logging.Logger.WriteError(ex)
                Throw ex
            Finally
            End Try
        End Sub

        ''' <summary>
        ''' 見積ヘッダー、一式見積明細を削除する
        ''' </summary>
        Private Sub DeleteEstimadeData()

            '見積テーブルエンティティを生成する
            Dim estimateentity As New BreakdownDetailsEntity
            ' Only the key is set on the detail entity; it is used just to pick the rows to
            ' delete.
            Dim detailData As New GeneralCivilEngineeringDetailsEntity
            ' result(1) declares two slots, 0 and 1: one for the header delete count and one for
            ' the detail delete count.
            Dim result(1) As Integer

            ' Using disposes the operator even when a delete throws.
            Using ope As New DocumentPrintDataOperator(Me.DatabaseConnectionName)

                Try
                    ope.BeginTransaction()

                    ' The key is taken from the text box exactly as shown, not rebuilt from
                    ' _NewNo, so it must already be in the stored five-digit form to match.
                    estimateentity.KoujiNumber = Me.KojiNbrTextBoxEx.Text
                    detailData.KoujiNumber = Me.KojiNbrTextBoxEx.Text

                    ' The header is deleted before the details, and both deletes run inside the
                    ' same transaction.
                    result(0) = ope.DeleteGeneralCivilEngineering(estimateentity)
                    result(1) = ope.DeleteGeneralCivilEngineeringDetails(detailData)

                    ' The transaction commits if either delete removed at least one row. A
                    ' header with no detail rows, or detail rows with no header, is still
                    ' removed.
                    If result(0) > 0 OrElse result(1) > 0 Then
                        ope.Commit()
                    Else
                        ' When neither delete touched a row, the empty transaction is rolled back.
                        ope.Rollback()
                    End If

                Catch ex As Exception
                    ' The error is logged and rethrown so the caller does not go on as if the
                    ' delete succeeded.
                    Logging.Logger.WriteError(ex)
                    Throw ex
                Finally
                End Try

            End Using
        End Sub

        ''' <summary>
        ''' 内訳書の明細データを表示する
        ''' </summary>
        Private Sub GetDetailDataMain()

            Dim Data As DataTable = Nothing

            ' This may return Nothing or an empty table; both skip the display below.
            Data = GetDetailData()

            If Data IsNot Nothing AndAlso Data.Rows.Count > 0 Then
                ' The detail table is shown on the title tab page through DisplayData.
                DisplayData(HyodaiTabPage, Data)
            End If
            Data = Nothing
        End Sub

        ''' <summary>
        ''' 内訳書の明細を呼び出す
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetDetailData() As DataTable

            Dim returnDt As DataTable = Nothing

            Using ope As New DocumentPrintDataOperator(Me.DatabaseConnectionName)

                Try
                    ' Rows are selected by _initData. Errors are rethrown without logging, unlike
                    ' the save methods.
                    returnDt = ope.GetDetailData(_initData)
                Catch ex As Exception
                    Throw ex
                Finally
                End Try

            End Using

            Return returnDt
        End Function

        ''' <summary>
        ''' 内訳書の明細データを呼び出す(一式見積)
        ''' </summary>
        ''' <remarks></remarks>
        Private Function ConstructionBreakdownData() As DataTable

            Dim returnDt As DataTable = Nothing

            Using ope As New C0210DataOperator(Me.DatabaseConnectionName)

                Try
                    ' This reads through C0210DataOperator rather than DocumentPrintDataOperator
                    ' and is also keyed by _initData.
                    returnDt = ope.GetConstructionBreakdownData(Me._initData)
                Catch ex As Exception
                    Throw ex
                Finally
                End Try

            End Using

            Return returnDt

        End Function

        ''' <summary>
        ''' みつもり区分ごとの経費をセットする
        ''' </summary>
        ''' <param name="DetailData"></param>
        ''' <remarks></remarks>
        Private Sub SetExpenseCategory(DetailData As DataTable)

            Dim KeihiInfo As DataTable = New DataTable
            Dim Syouhizei As Decimal() = New Decimal(10) {}

            Try
                'データテーブル作成
                KeihiInfo.Columns.Add("Standard", GetType(String))
                KeihiInfo.Columns.Add("DisposalEtc", GetType(String))
                KeihiInfo.Columns.Add("CommonTemporaryEx", GetType(String))
                KeihiInfo.Columns.Add("FieldManagementEx", GetType(String))
                KeihiInfo.Columns.Add("GeneralManagementEx", GetType(String))
                KeihiInfo.Columns.Add("ExpensesEx", GetType(String))
                KeihiInfo.Columns.Add("PipeMaterial", GetType(String))
                KeihiInfo.Columns.Add("FreeLoanMachineValuation", GetType(String))
                KeihiInfo.Columns.Add("Supply", GetType(String))
                KeihiInfo.Columns.Add("Supply2", GetType(String))
                KeihiInfo.Columns.Add("Supply3", GetType(String))

                Dim row As DataRow = KeihiInfo.NewRow()

                ' Slot 0 of _Expense feeds this group box. "#,##0" adds thousands separators and
                ' drops decimals, so 1234567 shows as "1,234,567".
                row("Standard") = _Expense(0).TotalExpense.ToString("#,##0")
                row("DisposalEtc") = _Expense(0).DisposalCost.ToString("#,##0")
                row("CommonTemporaryEx") = _Expense(0).CommonTemporaryEx.ToString("#,##0")
                row("FieldManagementEx") = _Expense(0).SiteManagementCostsEx.ToString("#,##0")
                row("GeneralManagementEx") = _Expense(0).EneralAdministrativeEx.ToString("#,##0")
                row("ExpensesEx") = _Expense(0).ExpensesEx.ToString("#,##0")
                row("PipeMaterial") = _Expense(0).PipeMaterialCost.ToString("#,##0")
                row("FreeLoanMachineValuation") = _Expense(0).FreeLoanMachine.ToString("#,##0")
                row("Supply") = _Expense(0).SupplyCosts_General.ToString("#,##0")
                row("Supply2") = _Expense(0).SupplyCosts_Digits.ToString("#,##0")
                row("Supply3") = _Expense(0).SupplyCosts_PipeMateria.ToString("#,##0")

                ' The table always holds exactly this one row before it is shown.
                KeihiInfo.Rows.Add(row)

                If KeihiInfo IsNot Nothing AndAlso KeihiInfo.Rows.Count > 0 Then
                    ' The one-row table is passed with the direct-construction group box to
                    ' DisplayData, which places it on screen.
                    DisplayData(TyokuKojiGroupBox, KeihiInfo)
                End If

            Catch ex As Exception
                Logging.Logger.WriteError(ex)
                Throw ex
            End Try

        End Sub

        ''' <summary>
        ''' 表示タイプにより共通仮設費を計算する。
        ''' </summary>
        ''' <param name="DetailData"></param>
        Private Sub CommonTemporaryCosts(DetailData As DataTable)

            Dim Keihi As DataTable = New DataTable
            Dim Syouhizei As Decimal() = New Decimal(15) {}

            Try
                'データテーブル作成
                Keihi.Columns.Add("BusinessLoss", GetType(String))
                Keihi.Columns.Add("General", GetType(String))
                Keihi.Columns.Add("Expense", GetType(String))
                Keihi.Columns.Add("Supplies", GetType(String))
                Keihi.Columns.Add("Transportation", GetType(String))
                Keihi.Columns.Add("Preparation", GetType(String))
                Keihi.Columns.Add("Technical", GetType(String))
                Keihi.Columns.Add("Service", GetType(String))
                Keihi.Columns.Add("Safety", GetType(String))
                Keihi.Columns.Add("Repair", GetType(String))
                Keihi.Columns.Add("FieldEnvironment", GetType(String))
                Keihi.Columns.Add("disposal", GetType(String))
                Keihi.Columns.Add("SiteManagement", GetType(String))
                Keihi.Columns.Add("Expense2", GetType(String))
                Keihi.Columns.Add("Supplies2", GetType(String))
                Keihi.Columns.Add("LumpSum", GetType(String))


                Dim row As DataRow = Keihi.NewRow()

                ' _Expense must hold entries 1 through 9 plus the combined slot. Index 3
                ' is read after indexes 4–8, but each value goes to its own column by name, so the
                ' order does not matter.
                row("BusinessLoss") = _Expense(1).TotalExpense.ToString("#,##0")
                row("General") = _Expense(1).EneralAdministrativeEx.ToString("#,##0")
                row("Expense") = _Expense(1).ExpensesEx.ToString("#,##0")
                ' The general supply cost is first formatted to "#,##0", parsed back with CDbl in
                ' the current culture, added to the free-loan machine value and formatted again.
                ' For example, 1234.6 becomes "1,235" and then 1235; adding 100 gives "1,335". The
                ' general part is therefore rounded before the sum.
                row("Supplies") = (CDbl(_Expense(1).SupplyCosts_General.ToString("#,##0")) + Convert.ToDouble(_Expense(1).FreeLoanMachine)).ToString("#,##0")

                row("Transportation") = _Expense(2).TotalExpense.ToString("#,##0")
                row("Technical") = _Expense(4).TotalExpense.ToString("#,##0")
                row("Service") = _Expense(5).TotalExpense.ToString("#,##0")
                row("Safety") = _Expense(6).TotalExpense.ToString("#,##0")
                row("Repair") = _Expense(7).TotalExpense.ToString("#,##0")
                row("FieldEnvironment") = _Expense(8).TotalExpense.ToString("#,##0")
                row("Preparation") = _Expense(3).TotalExpense.ToString("#,##0")

                ' The disposal, site management, expense and supply columns all read the combined
                ' slot.
                row("disposal") = _Expense(CombinedSlot).DisposalCost.ToString("#,##0")
                row("SiteManagement") = _Expense(CombinedSlot).SiteManagementCostsEx.ToString("#,##0")
                row("Expense2") = _Expense(CombinedSlot).ExpensesEx.ToString("#,##0")
                row("Supplies2") = _Expense(CombinedSlot).SupplyCosts_General.ToString("#,##0")

                ' Slot 9 holds the lump-sum total.
                row("LumpSum") = _Expense(9).TotalExpense.ToString("#,##0")

                Keihi.Rows.Add(row)

                If Keihi IsNot Nothing AndAlso Keihi.Rows.Count > 0 Then
                    ' The one-row table is shown on the common temporary cost group box.
                    DisplayData(KyotuTumiGroupBox, Keihi)
                End If

            Catch ex As Exception
                Logging.Logger.WriteError(ex)
                Throw ex
            End Try

        End Sub

        ''' <summary>
        ''' 内訳明細表を表示する
        ''' </summary>
        ''' <param name="DetailData"></param>
        ''' <remarks></remarks>
        Private Sub SetDetailData(DetailData As DataTable)

            ' i counts only the rows kept, so NO and ID run 1, 2, 3 with no gaps even when source
            ' rows are skipped.
            Dim i As Integer = 0

            ' _DetailData is replaced before the flag check. When _GetHeadFlg is False, it is left
            ' as an empty table with no columns, and the grid keeps its old binding.
            _DetailData = New DataTable

            Try

                If _GetHeadFlg = False Then
                    Exit Sub
                End If

                _DetailData.Columns.Add("NO", GetType(String))
                _DetailData.Columns.Add("Level", GetType(String))
                _DetailData.Columns.Add("KOSHU", GetType(String))
                _DetailData.Columns.Add("KINGAKU", GetType(String))
                _DetailData.Columns.Add("ID", GetType(String))
                _DetailData.Columns.Add("DISPFLG", GetType(String))
                _DetailData.Columns.Add("UNDO", GetType(String))

                ' Rounding runs only when WorkKubun matches one of the two construction-cost
                ' divisions and TankaHiritsu is 1. It is called before the loop, so the loop sees
                ' DetailData after RoundDetailData has run.
                If Tortalix.Standard.CommonFunctions.MatchingValues(Tortalix.Standard.Utilities.Parse.ToInteger(_Header.WorkKubun, False),
                                                                 EstimateDivisions.C0203_ConstructionCost,
                                                                 EstimateDivisions.C0206_ConstructionCost) AndAlso _Header.TankaHiritsu = 1 Then
                    RoundDetailData(DetailData)
                End If

                For Each NewDr As DataRow In DetailData.Rows

                    ' The selected index picks the levels kept. Index 0 keeps levels 0 to 2, or 0
                    ' to 1 once _HimokuAri is set; index 1 keeps 0 to 3; index 2 keeps 0 to 1. Any
                    ' other index, including -1 with nothing selected, keeps no rows.
                    Select Case KosyuSuComboBoxEx.SelectedIndex

                        Case 0 '全て

                            '工種数合計項目の計算
                            '2008.08.14変更

                            If _Header.WorkKubun = 2 And _Header.OrderOrgan.Substring(0, 1) = 1 Then
                                If NewDr("kousyu_nbr") = "0" Then '2008/09/08
                                    ' _HimokuAri is only ever set to True here and never cleared
                                    ' in this method. Once a level-0 row meets the condition,
                                    ' every later row, and later calls, use the two-level filter.
                                    ' Rows before that point keep the three-level filter.
                                    _HimokuAri = True
                                End If
                            End If

                            If _HimokuAri = True Then

                                If NewDr("kousyu_nbr") = "0" Or NewDr("kousyu_nbr") = "1" Then

                                    Dim NewRow As DataRow = _DetailData.NewRow()

                                    i += 1

                                    ' Each level adds one leading space to the name, and Trim
                                    ' first strips the stored spaces. So a level-1 row named
                                    ' "Earthwork" shows as " Earthwork".
                                    Dim indent As String = String.Empty
                                    Select Case NewDr("kousyu_nbr")
                                        Case "0"
                                            indent = ""
                                        Case "1"
                                            indent = " "
                                    End Select

                                    NewRow("NO") = i.ToString
                                    NewRow("Level") = NewDr("kousyu_nbr")
                                    NewRow("KOSHU") = indent & Trim(NewDr("meisyo"))
                                    ' CDec then "#,##0" turns 1500000 into "1,500,000". A DBNull
                                    ' amount makes CDec throw.
                                    NewRow("KINGAKU") = CDec(NewDr("kingaku")).ToString("#,##0")
                                    NewRow("ID") = i.ToString
                                    ' Every new row starts as displayed and not undone.
                                    NewRow("DISPFLG") = "1"
                                    NewRow("UNDO") = "0"

                                    '↑2012/07/15

                                    _DetailData.Rows.Add(NewRow)

                                End If
                            Else

                                ' With _HimokuAri still False, level 2 is kept too and indented
                                ' with two spaces.
                                If NewDr("kousyu_nbr") = "0" Or NewDr("kousyu_nbr") = "1" Or _
                                   NewDr("kousyu_nbr") = "2" Then

                                    Dim NewRow As DataRow = _DetailData.NewRow()

                                    i += 1

                                    Dim indent As String = String.Empty
                                    Select Case NewDr("kousyu_nbr")
                                        Case "0"
                                            indent = ""
                                        Case "1"
                                            indent = " "
                                        Case "2"
                                            indent = "  "
                                    End Select

                                    NewRow("NO") = i.ToString
                                    NewRow("Level") = NewDr("kousyu_nbr")
                                    NewRow("KOSHU") = indent & Trim(NewDr("meisyo"))
                                    NewRow("KINGAKU") = CDec(NewDr("kingaku")).ToString("#,##0")
                                    NewRow("ID") = i.ToString
                                    NewRow("DISPFLG") = "1"
                                    NewRow("UNDO") = "0"

                                    '↑2012/07/15

                                    _DetailData.Rows.Add(NewRow)

                                End If
                            End If
                            '2008.08.14変更

                        Case 1 '詳細

                            ' The detailed view keeps levels 0 to 3, indented with zero to three
                            ' spaces.
                            If NewDr("kousyu_nbr") = "0" Or NewDr("kousyu_nbr") = "1" Or _
                               NewDr("kousyu_nbr") = "2" Or NewDr("kousyu_nbr") = "3" Then

                                Dim NewRow As DataRow = _DetailData.NewRow()

                                i += 1

                                Dim indent As String = String.Empty
                                Select Case NewDr("kousyu_nbr")
                                    Case "0"
                                        indent = ""
                                    Case "1"
                                        indent = " "
                                    Case "2"
                                        indent = "  "
                                    Case "3"
                                        indent = "   "
                                End Select

                                NewRow("NO") = i.ToString
                                NewRow("Level") = NewDr("kousyu_nbr")
                                NewRow("KOSHU") = indent & Trim(NewDr("meisyo"))
                                NewRow("KINGAKU") = CDec(NewDr("kingaku")).ToString("#,##0")
                                NewRow("ID") = i.ToString
                                NewRow("DISPFLG") = "1"
                                NewRow("UNDO") = "0"

                                '↑2012/07/15

                                _DetailData.Rows.Add(NewRow)

                            End If

                        Case 2 '中分類

                            ' The middle-category view keeps only levels 0 and 1.
                            If NewDr("kousyu_nbr") = "0" Or NewDr("kousyu_nbr") = "1" Then

                                Dim NewRow As DataRow = _DetailData.NewRow()

                                i += 1

                                Dim indent As String = String.Empty
                                Select Case NewDr("kousyu_nbr")
                                    Case "0"
                                        indent = ""
                                    Case "1"
                                        indent = " "
                                End Select

                                NewRow("NO") = i.ToString
                                NewRow("Level") = NewDr("kousyu_nbr")
                                NewRow("KOSHU") = indent & Trim(NewDr("meisyo"))
                                NewRow("KINGAKU") = CDec(NewDr("kingaku")).ToString("#,##0")
                                NewRow("ID") = i.ToString
                                NewRow("DISPFLG") = "1"
                                NewRow("UNDO") = "0"

                                '↑2012/07/15

                                _DetailData.Rows.Add(NewRow)

                            End If

                    End Select
                Next

                ' The grid is rebound only when rows were kept. With none, the grid keeps showing
                ' the previous table while _DetailData is empty.
                If _DetailData IsNot Nothing AndAlso _DetailData.Rows.Count > 0 Then
                    '内訳書面にデータバインド
                    UtiwakeDataGridViewEx.DataSource = Nothing
                    UtiwakeDataGridViewEx.DataSource = _DetailData

                End If

            Catch ex As Exception
                ' The error is logged and rethrown, so a bad amount or missing column stops the
                ' display instead of showing a partial table.
                Logging.Logger.WriteError(ex)
                Throw ex

            End Try

        End Sub

#End Region

    End Class
End Namespace
