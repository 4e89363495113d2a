' Helpers on the print form that turn one detail row into three summary texts, fetch the
' construction, detail and unit-price tables for the conditions in _initData, build report table
' names, and total the amounts behind the general management cost. Each fetch opens its own
' DocumentPrintDataOperator inside Using, so the operator is disposed even when an error is logged
' and rethrown. SetTableName both builds a name and passes it to RemoveTable, so calling it has a
' side effect beyond returning a string. The rest of the file declares the private enums,
' structures and constants that name report fields, cell titles, grid rows and table prefixes.
Imports Evdadex.DocumentPrint.Definition.DocumentPrintDefinition
Imports Evdadex.Common
Imports Evdadex.Operation

Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Exceptions
Imports Tortalix.Standard.Extentions
Imports Tortalix.Standard.Forms
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Printing
Imports Tortalix.Standard.Utilities

Namespace Forms
Partial Public Class C0290Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    'di,施工費集計で登録された施工データ
    '仮勘定構成内訳明細書の集計データ

#Region " タイトル行の指定で明細行のデータを編集する "
    ''' <summary>タイトル行の指定で明細行のデータを編集する</summary>
    ''' <param name="titleRow">対象のタイトル行データ行</param>
    ''' <param name="ent">編集対象のエンティティ</param>
    Private Sub EditTekiyoColumn(ByVal titleRow As DataRow, ByVal detailRow As DataRow, ByRef ent As Entities.ConstructionDetailEntity)
        ' Tekiyo2 and Tekiyo3 are filled only when meisai_common_code is not blank; otherwise they
        ' stay empty. The three texts are written to ent only after every step has run, so an
        ' exception partway through leaves ent unchanged.
        Try
            Dim strTekiyo1 = String.Empty
            Dim strTekiyo2 = String.Empty
            Dim strTekiyo3 = String.Empty

            ' roumu is read from the title row, not the detail row, so every detail under the same
            ' title gets the same rate-based wording.
            Dim roumu As Decimal = Parse.ToDecimal(titleRow("roumu"), False)
            Dim tKbn = Parse.ToString(detailRow("keihi_kbn"), False).Trim

            ' For these four keihi_kbn codes Tekiyo1 is an apostrophe and the line number padded
            ' to four digits, e.g. 7 becomes "'0007"; other codes use the padded
            ' uchiwake_shosai_id, a space and the division name.
            If tKbn = "10000000" OrElse tKbn = "70000000" OrElse
                    tKbn = "10110000" OrElse tKbn = "70110000" Then
                strTekiyo1 = "'" & detailRow("meisai_gyo_nbr").ToString().PadLeft(4, "0"c)
            Else
                '0011 施工データへ  keihi_kbnをキーで引き当てる。
                strTekiyo1 = Parse.ToString(detailRow("uchiwake_shosai_id"), False).PadLeft(4, "0"c) & " " & Common.ExpensesDivisions.GetDivisionName(Parse.ToString(detailRow("keihi_kbn").trim, False))
            End If

            '0031 Mなら作業が入る-２で判定 Mなら
            If Parse.ToString(detailRow("meisai_common_code"), False).Trim.Equals(String.Empty) = False Then
                Dim bairitsu As Double '0044まだ施工データ「keijyo_ritsu」は10のべき乗されていない。
                ' The master type taken from the common code decides how Tekiyo2 is worded: M, R
                ' or T, Z, and every other type each follow their own branch.
                Select Case Common.Utilities.GetMasterTypeOfCommonCode(Parse.ToString(detailRow("meisai_common_code"), False).Trim, True)
                    Case "M"
                        ' Convert.ToDecimal and Integer.Parse below both throw on a blank or
                        ' non-numeric value, so kadou_kbn1 and kadou_kbn3 must hold numbers for
                        ' type M.
                        If Convert.ToDecimal(detailRow("kadou_kbn1").ToString) = 0 Then
                            strTekiyo2 = "標準時間"
                        Else
                            ' The stored value is divided by ten, e.g. 25 gives " t=2.5".
                            strTekiyo2 = " t=" & detailRow("kadou_kbn1").ToString / 10
                        End If

                        '0039 "sagyo3": "DetailEntity.kadou_kbn3",
                        Select Case Integer.Parse(detailRow("kadou_kbn3").ToString)
                            Case 0
                                strTekiyo2 = Trim(strTekiyo2) & " 標準作業"
                            Case 1
                                strTekiyo2 = Trim(strTekiyo2) & " 岩１作業"
                            Case 2
                                strTekiyo2 = Trim(strTekiyo2) & " 岩２作業"
                            Case Else
                                ' Trim removes the leading space left by the t= prefix, so
                                ' kadou_kbn1 25 with kadou_kbn3 15 gives "t=2.5 15％割増".
                                strTekiyo2 = Trim(strTekiyo2) & " " & detailRow("kadou_kbn3").ToString & "％割増"
                        End Select

                    Case "R", "T"
                        ' Decimal cases compare by value and the first match wins. 1.55 is printed
                        ' as 1.500 rather than as its own value, any other rate except exactly 1
                        ' gets the general surcharge label with three decimals (e.g. 1.2 gives
                        ' "労務割増(1.200)"), and a rate of 1 leaves Tekiyo2 empty.
                        Select Case roumu
                            Case Convert.ToDecimal("1.5")
                                strTekiyo2 = String.Format("夜間割増({0})", roumu.ToString("0.000"))
                            Case Convert.ToDecimal("1.06")
                                strTekiyo2 = String.Format("時間外割増({0})", roumu.ToString("0.000"))
                            Case Convert.ToDecimal("1.14")
                                strTekiyo2 = String.Format("時間外割増({0})", roumu.ToString("0.000"))
                            Case Convert.ToDecimal("1.55")
                                strTekiyo2 = String.Format("夜間割増({0})", "1.500")
                            Case Is <> 1D '1.0以外
                                strTekiyo2 = String.Format("労務割増({0})", roumu.ToString("0.000"))
                        End Select

                    Case "Z"
                        ' For type Z only the rates 1.5 and 1.55 produce text, and no number is
                        ' appended; every other rate leaves Tekiyo2 empty.
                        If roumu = Convert.ToDecimal("1.5") Or roumu = Convert.ToDecimal("1.55") Then
                            strTekiyo2 = "夜間割増"
                        End If

                    Case Else

                        ' Unlike R and T, the other types get text only for these four exact
                        ' rates, so any other rate, including 1, leaves Tekiyo2 empty.
                        Select Case roumu
                            Case CDec("1.5")
                                strTekiyo2 = "夜間割増"
                            Case CDec("1.06")
                                strTekiyo2 = "時間制約有"
                            Case CDec("1.14")
                                strTekiyo2 = "時間制約有"
                            Case CDec("1.55")
                                strTekiyo2 = "夜間時間制約有"
                        End Select
                End Select

                bairitsu = Parse.ToDouble(detailRow("keijyo_ritsu"), False)
                '0037 明細の振替内容
                strTekiyo3 = Parse.ToString(detailRow("meisai_common_code").trim, False)
                ' When the rate is not 1, the format string adds three decimals and a trailing
                ' space, e.g. code C1, rate 0.5 and note X give "C1×0.500 X"; with a rate of 1 the
                ' text is the code, a space and the note.
                If bairitsu <> 1 Then
                    strTekiyo3 = strTekiyo3 & "×" & bairitsu.ToString("#0.000 ") & Parse.ToString(detailRow("bikou1"), False).Trim
                Else
                    strTekiyo3 = strTekiyo3 & " " & Parse.ToString(detailRow("bikou1"), False).Trim
                End If
            End If
            ent.Tekiyo1 = strTekiyo1
            ent.Tekiyo2 = strTekiyo2
            ent.Tekiyo3 = strTekiyo3

        Catch ex As Exception
            ' The error is logged here and rethrown, so the caller still sees the failure and ent
            ' is left untouched.
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub
#End Region



#Region "工事原価データを工事毎に取得"
    ''' <summary>工事原価データを工事毎に取得</summary>
    Private Function GetconstructionData() As DataTable
        Dim dtGetData As DataTable = Nothing

        Using ope As New DataOperators.DocumentPrintDataOperator(Me.DatabaseConnectionName)
            Try
                ' The query conditions come entirely from _initData, so it must be set before any
                ' of these fetch helpers is called.
                dtGetData = ope.GetConstructionData(_initData)

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Using

        Return dtGetData
    End Function
#End Region

#Region " 明細行データを工事毎に取得する "
    ''' <summary>明細行データを工事毎に取得する</summary>
    Private Function GetDetailData() As DataTable
        Dim dtGetData As DataTable = Nothing

        Using ope As New DataOperators.DocumentPrintDataOperator(Me.DatabaseConnectionName)
            Try
                dtGetData = ope.GetDetailData(_initData)

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Using

        Return dtGetData
    End Function
#End Region

#Region "個別単価の取得"
    ''' <summary>個別単価を取得する</summary>
    ''' <remarks>単価マスタから取得する</remarks>
    Private Function GetUserPriceData() As DataTable
        Dim dtGetData As DataTable = Nothing

        Using ope As New DataOperators.DocumentPrintDataOperator(Me.DatabaseConnectionName)
            Try
                dtGetData = ope.GetUserPriceData(_initData)

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try
        End Using

        Return dtGetData
    End Function
#End Region

#Region "盛土別テーブル名称の設定"
    ''' <summary>盛土別テーブル名称の設定</summary>
    Private Function SetTableName(ByVal Category As Integer) As String

        Dim TableName = String.Empty
        Dim NameCategory = String.Empty
        Dim CommonKbn = String.Empty

        ' Category picks the name pattern. 6 and any unlisted value leave the pattern empty, so
        ' String.Format then returns an empty name.
        Select Case Category
            Case 1
                NameCategory = "{0}_HEADER"
            Case 2
                NameCategory = "{0}_DETAILS"
            Case 3
                NameCategory = "{0}_HEADERRIGHT"
            Case 4
                NameCategory = "{0}_FOOTERRIGHT"
            Case 5
                NameCategory = "{0}_FOOTERLEFT"
            Case 7
                NameCategory = "{0}_FOOTERCENTER"
        End Select

        ' The prefix comes from ChangeTableOfCommon, e.g. Category 2 with First gives
        ' "KU_DETAILS". A value outside the three members leaves the prefix empty and gives
        ' "_DETAILS".
        Select Case CType(_initData.ChangeTableOfCommon, ChangeTableCd)
            Case ChangeTableCd.Mitsumori
                CommonKbn = "M"
            Case ChangeTableCd.First
                CommonKbn = "KU"
            Case ChangeTableCd.Change
                CommonKbn = "KK"
        End Select

        TableName = String.Format(NameCategory, CommonKbn)

        ' The built name is passed to RemoveTable before it is returned, so each call also removes
        ' whatever table goes by that name.
        RemoveTable(TableName)

        Return TableName

    End Function
#End Region

#Region "一般管理費等の金額を計算する"
    ''' <summary>一般管理費等の金額を計算する</summary>
    ''' <returns>一般管理費等の金額</returns>
    Private Function CulcGeneralManagementCostAmount(ByVal _directConstructionCosts As Hashtable, ByVal _commonTemporaryConstruction As Dic3(Of String, String, Decimal), ByVal disposalTargetAmount As Decimal, ByVal commonTempCost As Decimal, ByVal imageUpCost As Decimal, ByVal siteManagementCost As Decimal) As Decimal
        Dim generalManagementCostAmount As Decimal
        Try
            Dim tempConstructionCost As Decimal = 0
            Dim hmk As New Himoku
            ' Keys E and F are skipped. Every other key is passed to Int, so it must be numeric,
            ' and only keys below 8 add their 00, 02, 03 and 05 amounts from the common temporary
            ' table.
            For Each temp As KeyValuePair(Of String, String) In hmk.n
                If temp.Key = "E" Or temp.Key = "F" Then
                    '稲刈工事,階測工事先取り
                ElseIf Int(temp.Key) < 8 Then
                    tempConstructionCost += _commonTemporaryConstruction(temp.Key, "00") + _commonTemporaryConstruction(temp.Key, "02") +
                            _commonTemporaryConstruction(temp.Key, "03") + _commonTemporaryConstruction(temp.Key, "05")
                End If
            Next

            ' The total is the direct costs under keys 00, 02, 03, 05 and 10, plus the summed
            ' temporary amounts, plus the four passed amounts. For example, direct 120, temporary
            ' 30, common temporary 10, image-up 5, site management 15 and disposal 20 give 200.
            generalManagementCostAmount = _directConstructionCosts("00") + _directConstructionCosts("02") +
                    _directConstructionCosts("03") + _directConstructionCosts("05") + _
                    _directConstructionCosts("10") + tempConstructionCost + commonTempCost + imageUpCost + siteManagementCost + disposalTargetAmount

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

        Return generalManagementCostAmount
    End Function
#End Region

#Region "変更にて該当コードが変更されている場合に明細が0でも表示する"
    ''' <summary>変更にて該当コードが変更されている場合に明細が0でも表示する</summary>
    Private Function SetChangeItem(ByVal changeItem As String) As String
        SetChangeItem = String.Empty
        Try
            ' When the first-construction entry is selected the result is empty; otherwise the
            ' code passed in is returned, so the item appears only in the change case. The initial
            ' assignment to SetChangeItem is replaced by either Return.
            If FirstOrChangeComboBoxEx.SelectedValue = KoujiKbn.first Then
                Return ""
            Else
                Return changeItem
            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Pairs a combo box with settings for an optional leading entry. By default no blank entry is
    ''' requested and the first value and display text are empty.
    ''' </summary>
    Private Structure ComboboxListTargets
        Public TargetControl As ComboBoxEx
        Public IsInsertBlank As Boolean
        Public FirstValue As String
        Public FirstDisplay As String

        Public Sub New(ByRef targetControl As ComboBoxEx, Optional ByVal isInsertBlank As Boolean = False, Optional ByVal firstValue As String = "", Optional ByVal firstDisplay As String = "")
            Me.TargetControl = targetControl
            Me.IsInsertBlank = isInsertBlank
            Me.FirstValue = firstValue
            Me.FirstDisplay = firstDisplay
        End Sub
    End Structure

#Region "コンボボックス下段番号の設定"

    Private Sub SetComboAtena(ByVal pKbn As String)

        Dim _dtGetAtenaData As DataTable

        Using _ope As New DataOperators.C0210DataOperator(Me.DatabaseConnectionName)

            Try
                '帳票担当者名内容の取得
                _dtGetAtenaData = _ope.GetGetAtenaNameData(pKbn, String.Empty)

                ' The lookup above runs before this Select, so a pKbn other than "0" or "1" still
                ' queries the database but fills neither combo box.
                Select Case pKbn
                    Case "0"
                        '宛名1Comboboxの取得
                        Me.Atena0ComboBoxEx.SetListItems(DirectCast(_dtGetAtenaData, DataTable), "AtenaNbr", "AtenaName", True)

                    Case "1"
                        '宛名2Comboboxの取得
                        Me.Atena1ComboBoxEx.SetListItems(DirectCast(_dtGetAtenaData, DataTable), "AtenaNbr", "AtenaName", True)
                End Select

            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

        End Using
    End Sub
#End Region

#Region "初期値取得"
    ''' <summary>
    ''' Key names for footer values, kept as constants so each lookup uses the same spelling.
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

#End Region 'フッター情報

    ''' <summary>
    ''' SetTableName converts ChangeTableOfCommon to this enum, so the stored values must stay 0, 1
    ''' and 2 for the prefixes M, KU and KK.
    ''' </summary>
    Private Enum ChangeTableCd
        Mitsumori = 0
        First = 1
        Change = 2
    End Enum
#Region "工区明細別工事原価共通項目用"
    ''' <summary>
    ''' Members are numbered from 0 in declared order, so inserting or reordering one shifts the row
    ''' number of every member after it.
    ''' </summary>
    Private Enum KoukuDataGridViewRowNo
        AreaName        '工区
        KousyuName      '種別
        AreaHosei       '地域補正
        ImageUp        'イメージアップ
        AllChoku        '全直
        DisposalCostEtc
        CommonTemporaryCostExempt
        CommonTemporaryConstructionFieldManagementFeeExempt
        FieldManagementGenenalManagementCostsNotCovered
        ExcludedFromExpenses
        PipeMaterialsCosts
        FreeLoanMachineValuation
        SuppliesCosts
        SuppliesCosts_PurchaseCostsSuchAsFigures
        SuppliesCosts_OpticalCable
        JigyoSonsituBousiSisetuHi
        JigyoGenIppanGai
        JigyoKeihiGai
        JigyoSikyuHinHi
        Other
        OtherSyobunHi
        OtherGenbaKanrihiTaisyoGai
        OtherKeihiTaisyoGai
        OtherSikyu
        OtherIkkatuKeijyoPrice
        SuppliesCosts_Special
    End Enum
#End Region

#Region "レポート項目名称"
    ''' <summary>
    ''' Title numbers are not contiguous: Title7 to Title10 are not declared.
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
#End Region
#Region "C0000項目定数"

    ''' <summary>
    ''' The members after Gsekisan take the values 2, 3 and 4 in declared order.
    ''' </summary>
    Private Enum ReportKbn
        Gsekisan = 1
        GsekisanBase
        UchiwakeC
        UchiwakeP
    End Enum

    ''' <summary>帳票パターン（ReportKbn と同じ番号）</summary>
    Private Enum EnumReportPattern
        総括第9号様式 = 1
        細分第15号様式
        総括第13号様式
        細分第18号の2様式
    End Enum

    ''' <summary>工区キー（00:合計、01:1工区）</summary>
    Private Const KOKU_00 As String = "00"
    Private Const KOKU_01 As String = "01"
    ''' <summary>帳票テーブル名の接頭辞（KK:共通仮設、KU:工事）</summary>
    Private Const PATTERN_WORK_KK As String = "KK"
    Private Const PATTERN_WORK_KU As String = "KU"

#End Region
#Region "0003 [ConstantWord] Structure"
    ''' <summary>
    ''' Declared Friend, unlike the private holders here, so other types in the assembly can read
    ''' these labels. Each rate name is paired with the text of its allowed range.
    ''' </summary>
    Friend Structure ConstantWord
        '0003
        Public Const TankaRate As String = "単価比率"   'パス9.4
        Public Const More01 As String = "0.1以上9.999以下" 'パス9.5
        Public Const RakusatsuRate As String = "落札率" 'パス9.7
        Public Const More02 As String = "0.6以上1.0以下" 'パス9.8
    End Structure
#End Region '定数処理

#Region "C0240定数"
    Private Structure C0240UtiwakeField
        Public Const OutputDate As String = "Date"

    End Structure
#End Region

End Class
End Namespace
