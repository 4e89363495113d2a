' Holds the declarations and calculation helpers of the report-printing form: enums and constant
' structures fix report kinds, display item numbers, report table numbers, footer column names and
' fixed labels. ChangeUseTables points caller variables at the S1 or S2 cost tables according to a
' change code. CalcDisposalCostsChange works from the D2 and F/2 entries of the first and new cost
' tables passed to it, and GetHosyohi derives an amount from a code-master rate; both use TC on
' part of their results. MakeMitumoriDataFooterLeft adds a one-row footer table to reportData, and
' MakeExcelReport hands a DataSet and template to OutputReport for writing. Every method here that
' catches an exception rethrows it, most after logging it.
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Logging
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.Operation

Namespace Forms
Partial Public Class C0270Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "Declares"

    ''' <summary>
    ''' Groups a target combo box with settings for an optional leading entry; omitted constructor
    ''' arguments give no blank entry and empty first value and display text.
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

#End Region
#Region "Enums"

    ''' <summary>ReportKbn</summary>
    Private Enum ReportKbn As Integer
        ''' <summary>1:見積書</summary>
        Mitumori = 1
        ''' <summary>2:内訳書</summary>
        Uchiwake = 2
    End Enum

    ''' <summary>表示項目番号</summary>
    Private Enum DisplayItemNo As Integer
        ''' <summary>直接工事費</summary>
        AllChoku = 4
        ''' <summary>処分費等</summary>
        DisposalCostEtc = 5
        ''' <summary>共通仮設費（除く運搬費）</summary>
        CommonTemporaryCostExempt = 6
        ''' <summary>現場管理費（純工事費に係る額）</summary>
        CommonTemporaryConstructionFieldManagementFeeExempt = 7
        ''' <summary>現場管理費（その他/労災補償保険対象分）</summary>
        FieldManagementGenenalManagementCostsNotCovered = 8
        ''' <summary>経費対象外</summary>
        ExcludedFromExpenses = 9
        ''' <summary>パイプ材</summary>
        PipeMaterialsCosts = 10
        ''' <summary>無償貸与機械の損料</summary>
        FreeLoanMachineValuation = 11
        ''' <summary>支給品費</summary>
        SuppliesCosts = 12
        ''' <summary>支給品費（表示形式に係る購入費等分）</summary>
        SuppliesCosts_PurchaseCostsSuchAsFigures = 13
        ''' <summary>支給品費（光ケーブル）</summary>
        SuppliesCosts_OpticalCable = 14
        ''' <summary>事業損失防止施設費</summary>
        JigyoSonsituBousiSisetuHi = 15
        ''' <summary>現場・一般対象外</summary>
        JigyoGenIppanGai = 16
        ''' <summary>経費対象外</summary>
        JigyoKeihiGai = 17
        ''' <summary>支給品又は無償貸与機械</summary>
        JigyoSikyuHinHi = 18
        ''' <summary>運搬～営繕費</summary>
        Other = 19
        ''' <summary>処分費</summary>
        OtherSyobunHi = 20
        ''' <summary>現場管理費対象外</summary>
        OtherGenbaKanrihiTaisyoGai = 21
        ''' <summary>経費対象外</summary>
        OtherKeihiTaisyoGai = 22
        ''' <summary>無償貸与又は支給品</summary>
        OtherSikyu = 23
        ''' <summary>一括計上価格</summary>
        OtherIkkatuKeijyoPrice = 24
        ''' <summary>支給品費（除く光ケーブル）</summary>
        SuppliesCosts_Special = 25
    End Enum

    ''' <summary>帳票テーブル分類（CommonDocumentPrint.SetTableName と同じ番号）</summary>
    Private Enum ReportClass As Integer
        ''' <summary>
        ''' Footer_Left (5) is the number MakeMitumoriDataFooterLeft passes to SetTableName to name
        ''' the footer table it adds to reportData.
        ''' </summary>
        Header = 1
        Body_Body = 2
        Body_Right = 3
        Footer_Right = 4
        Footer_Left = 5
        Body_Body_Origin = 6
    End Enum

    ''' <summary>帳票出力部（C0260/C0290 の SetTableName(7) と同じ番号）</summary>
    Private Enum PrintType As Integer
        Footer = 7
    End Enum

    ''' <summary>共通仮設の変更テーブル区分</summary>
    Private Enum CommonChangeTableKbn As Integer
        ''' <summary>一回変更工事（KU）</summary>
        IkkaiHenkouKouji = 1
        ''' <summary>二回以降変更工事（KK）</summary>
        NikaiIkouHenkouKouji = 2
    End Enum

    ''' <summary>フッダーフィールド</summary>
    Private Structure Footerfield     'フッダー内容
        ''' <summary>
        ''' Each constant is both the column name added to the footer DataTable and the key used to
        ''' fill its row, so changing a value renames the column and its lookups together.
        ''' </summary>
        Public Const font As String = "font"               'フォント
        Public Const fontSize As String = "fontSize"       'フォントサイズ

        Public Const tankaYmd As String = "tankaYmd"
        Public Const kakakuYmd As String = "kakakuYmd"
        Public Const hiRitu As String = "hiRitu"

        Public Const page As String = "page"
        Public Const tekiyo As String = "tekiyo"
    End Structure

#End Region
#Region "Structures"


    ''' <summary>
    ''' 金額項目番号
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure KingakuItemNo
        ''' <summary>当初</summary>
        Public Const TouSek As String = "1"
        ''' <summary>1回目変更</summary>
        Public Const TouFirst As String = "2"
        ''' <summary>2回目変更</summary>
        Public Const TouNew As String = "3"
        ''' <summary>今回の変更　当初-工事数量 計</summary>
        Public Const HenSek As String = "4"
        ''' <summary>今回の変更　工事数量-1回目変更 計</summary>
        Public Const HenFirst As String = "5"
        ''' <summary>今回の変更　1回目変更-2回目変更 計</summary>
        Public Const HenNew As String = "6"
        ''' <summary>２回目変更　合計</summary>
        Public Const TouTotal As String = "7"
        ''' <summary>今回の変更　合計</summary>
        Public Const HenTotal As String = "8"
    End Structure

#End Region
#Region "Constants"

    ''' <summary>定数文字(落札率)</summary>
    Friend Structure ConstantWord
        Public Const RakusatsuRate As String = "落札率"
        Public Const More01 As String = "0.6以上1.0以下"
    End Structure

    ''' <summary>表示項目名</summary>
    Public Structure DisplayItemName
        ''' <summary>事業損失防止施設費</summary>
        Public Const JigyoSonsituBousiSisetuHi As String = "事業損失防止施設費"
        ''' <summary>現場・一般対象外</summary>
        Public Const JigyoGenIppanGai As String = "現場・一般対象外"
        ''' <summary>経費対象外</summary>
        Public Const JigyoKeihiGai As String = "経費対象外"
        ''' <summary>支給品又は無償貸与機械</summary>
        Public Const JigyoSikyuHinHi As String = "支給品又は無償貸与機械"
        ''' <summary>運搬～営繕費</summary>
        Public Const Other As String = "運搬～営繕費"
        ''' <summary>処分費</summary>
        Public Const OtherSyobunHi As String = "処分費"
        ''' <summary>現場管理費対象外</summary>
        Public Const OtherGenbaKanrihiTaisyoGai As String = "現場管理費対象外"
        ''' <summary>経費対象外</summary>
        Public Const OtherKeihiTaisyoGai As String = "経費対象外"
        ''' <summary>無償貸与又は支給品</summary>
        Public Const OtherSikyu As String = "無償貸与又は支給品"
        ''' <summary>一括計上価格</summary>
        Public Const OtherIkkatuKeijyoPrice As String = "一括計上価格"
    End Structure

    ''' <summary>
    ''' 変更VIEWCD
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum ChangeTableCd
        ''' <summary>見積</summary>
        Mitsumori = 0
        ''' <summary>１回目</summary>
        First = 1
        ''' <summary>変更</summary>
        Change = 2
    End Enum

    ''' <summary>
    ''' 処分費の変更額算出
    ''' 新工事数量＞＝　当初工事数量ならば
    ''' 　・処分費の変更後額　= 2段目の合計
    ''' 　・処分費の変更後額　= 3段目の合計
    ''' 新工事数量＜　当初工事数量ならば
    ''' 　（処分費等2段目合計＋共通仮設費（除く運搬費）1行目 + 工事数量1回目変更＋ 工事数量変更）
    ''' /（1段目（当初工事数量　＋　処分費等1行目(2～4段目)の内　　表示番号4の「直接工事費」の額　＋　共通仮設費（率分）2行目(2～4段目)の内　　表示番号4の「直接工事費」の額　を加算）
    ''' +　工事数量1回目変更　工事数量変更）　 
    ''' </summary>
    ''' <remarks></remarks>
    Private Function CalcDisposalCostsChange(ent As Entities.DocumentPrintEntity, directConstructionCostsFirst As Hashtable, directConstructionCostsNew As Hashtable, _
                                           commonTemporaryConstructionFirst As Dic3(Of String, String, Decimal), commonTemporaryConstructionNew As Dic3(Of String, String, Decimal), _
                                           ByVal baseAmountFirst As Decimal, baseAmountNew As Decimal) As Decimal

        ' The result starts at zero, which is also what the non-11/12 branch returns when its base
        ' sum is zero.
        CalcDisposalCostsChange = 0

        Try

            '契約保証分を見越した額
            Dim keiyakuHosyoMikoshi As Decimal = 0

            ' For OrderOrgan "11" or "12" the result is the smaller of the four-term sum and a
            ' limit of 3/97 of both base amounts. For example, bases of 600 and 370 give 3 × 970 /
            ' 97 = 30 before TC; a sum of 25 returns 25, while a sum of 40 returns the limit.
            If ent.OrderOrgan = "11" Or ent.OrderOrgan = "12" Then
                keiyakuHosyoMikoshi = TC(3 * (baseAmountFirst + baseAmountNew) / 97, 1)
                ' The four-term sum (D2 of both direct-cost tables plus the "F","2" entry of both
                ' common temporary tables) is rebuilt in every branch, so a change to its terms
                ' must be made in each place.
                If (directConstructionCostsFirst("D2") + commonTemporaryConstructionFirst("F", "2")) +
                    directConstructionCostsNew("D2") + commonTemporaryConstructionNew("F", "2") _
                     <= (keiyakuHosyoMikoshi) Then
                    CalcDisposalCostsChange = (directConstructionCostsFirst("D2") + commonTemporaryConstructionFirst("F", "2")) +
                    directConstructionCostsNew("D2") + commonTemporaryConstructionNew("F", "2")
                Else
                    CalcDisposalCostsChange = keiyakuHosyoMikoshi
                End If
            Else
                ' The "after" figure is the same four-term sum, while the "before" figure adds
                ' both base amounts to it, so the ratio below is the sum's share of the combined
                ' total.
                Dim suryoBaseChangeAfter As Decimal = (directConstructionCostsFirst("D2") + commonTemporaryConstructionFirst("F", "2")) +
                directConstructionCostsNew("D2") + commonTemporaryConstructionNew("F", "2")

                Dim suryoBaseChangeBefore = CDec(baseAmountFirst + directConstructionCostsFirst("D2") + commonTemporaryConstructionFirst("F", "2") _
                                                 + baseAmountNew + directConstructionCostsNew("D2") + commonTemporaryConstructionNew("F", "2"))

                ' The zero check prevents a division by zero. Otherwise a share of 3% or less
                ' returns the sum itself and a larger share returns 3% of the total. For example,
                ' a sum of 20 with bases of 980 gives 20/1000 = 0.02, so 20 is returned; a sum of
                ' 50 with bases of 950 gives 0.05, so TC(30, …) is returned.
                If suryoBaseChangeBefore = 0 Then
                    CalcDisposalCostsChange = 0
                ElseIf suryoBaseChangeAfter / suryoBaseChangeBefore <= 0.03D Then
                    '新工事数量＜　当初工事数量ならば
                    '（処分費等2段目合計+	共通仮設費（除く運搬費）1行目	+	工事数量1回目変更	+	工事数量変更）/（2段目合計	+	共通仮設費（除く運搬費）1行目	+	工事数量1回目変更	+	工事数量変更）＜＝0.03ならば（1段目合計	+	共通仮設費（除く運搬費）1行目	+	工事数量1回目変更	)＋3％として出力
                    CalcDisposalCostsChange = (directConstructionCostsFirst("D2") + commonTemporaryConstructionFirst("F", "2")) +
                    directConstructionCostsNew("D2") + commonTemporaryConstructionNew("F", "2")
                ElseIf _workExpensesBasic.WorkKubun = 1 Then
                    ' The two 3% branches differ only in the second argument passed to TC, which
                    ' is chosen by _workExpensesBasic.WorkKubun.
                    CalcDisposalCostsChange = TC(suryoBaseChangeBefore * 0.03D, 1)
                Else
                    CalcDisposalCostsChange = TC(suryoBaseChangeBefore * 0.03D, -2)
                End If
            End If

            'EXCELのdcs内の変更で処分費の上限を３０００万にする仕様に変更したため。
            If CalcDisposalCostsChange > 30000000 Then
                ' The cap applies to the result of every branch, including the OrderOrgan 11/12
                ' limit; for example, 3% of a 1,050,000,000 total (31,500,000) comes out as
                ' 30,000,000.
                CalcDisposalCostsChange = 30000000
            End If
        Catch ex As Exception
            ' The exception is logged here and then propagated, so the caller still has to handle
            ' the failure.
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' 指定したViewCD用のデータテーブルを返却する
    ''' </summary>
    ''' <param name="directConstructionCosts"></param>
    ''' <param name="commonTemporaryConstruction"></param>
    ''' <param name="changeTable"></param>
    ''' <remarks></remarks>
    Private Sub ChangeUseTables(ByRef directConstructionCosts As Hashtable, ByRef commonTemporaryConstruction As Dic3(Of String, String, Decimal), ByVal changeTable As Integer)
        ' Both table parameters are ByRef so that the caller's own variables are repointed to the
        ' shared S1 or S2 fields. A changeTable value outside 0–2 leaves them exactly as passed
        ' in.
        Try
            If changeTable = ChangeTableCd.Mitsumori Then
                ' For the estimate code, FirstOrChange = 1 picks the S1 tables and any other value
                ' picks S2, so Mitsumori follows the work's current stage, while First and Change
                ' always pick a fixed stage.
                If _workExpensesBasic.FirstOrChange = 1 Then
                    directConstructionCosts = _directConstructionCostsS1
                    commonTemporaryConstruction = _commonTemporaryConstructionS1
                Else
                    directConstructionCosts = _directConstructionCostsS2
                    commonTemporaryConstruction = _commonTemporaryConstructionS2
                End If
            ElseIf changeTable = ChangeTableCd.First Then
                directConstructionCosts = _directConstructionCostsS1
                commonTemporaryConstruction = _commonTemporaryConstructionS1
            ElseIf changeTable = ChangeTableCd.Change Then
                directConstructionCosts = _directConstructionCostsS2
                commonTemporaryConstruction = _commonTemporaryConstructionS2
            End If
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' 補償費率、名称を補正する
    ''' </summary>
    ''' <remarks></remarks>
    Public Function GetHosyohi(ByVal construction As DataTable, ByVal generalManagementCostTargetAmount As Decimal, ByRef contractIndemnifyRate As Decimal, ByRef contractIndemnifyName As String) As Decimal
        ' The rate and name are ByRef, and the caller's values stay unchanged when the code master
        ' has no matching row; the returned amount then uses whatever rate was passed in. For
        ' example, a target of 1,000,000 at rate 2.5 gives TC(25,000, 1).
        GetHosyohi = 0
        Try
            Using codeMasterDataOperator As New Common.DataOperators.CodeDataMasterDataOperator(Me.DatabaseConnectionName)
                Dim tmpCodeMaster As DataTable = Nothing
                ' The lookup key is the "hosyou" value of the first row, so construction must
                ' contain at least one row or the indexer throws before any lookup happens.
                tmpCodeMaster = GetCodeMasterDataList(codeMasterDataOperator, "KJA01003", construction.Rows(0)("hosyou").ToString())
                If Not tmpCodeMaster Is Nothing AndAlso tmpCodeMaster.Rows.Count > 0 Then
                    ' item1 is stored as text and converted with CDec, so a non-numeric entry
                    ' throws; the exception is logged and rethrown below.
                    contractIndemnifyRate = CDec(tmpCodeMaster.Rows(0)("item1").ToString())
                    contractIndemnifyName = tmpCodeMaster.Rows(0)("name1").ToString()
                End If
            End Using
            GetHosyohi = TC(generalManagementCostTargetAmount * (contractIndemnifyRate / 100), 1)
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
        Return GetHosyohi
    End Function

    ''' <summary>
    ''' 見積書　フッダー左詳細用データ作成
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub MakeMitumoriDataFooterLeft()

        ' Builds a single-row table that SetTableName names for the footer-left section. Unlike
        ' the other helpers, this method rethrows without logging.
        Dim dt As New DataTable(SetTableName(ReportClass.Footer_Left))
        Try
            dt.Columns.Add(Footerfield.font, GetType(String))
            dt.Columns.Add(Footerfield.fontSize, GetType(String))

            dt.Columns.Add(Footerfield.tankaYmd, GetType(String))
            dt.Columns.Add(Footerfield.kakakuYmd, GetType(String))
            dt.Columns.Add(Footerfield.hiRitu, GetType(String))

            Dim dr As DataRow = dt.NewRow()
            dr(Footerfield.font) = FontName                  'フォント
            dr(Footerfield.fontSize) = FontSize           'フォントサイズ

            dr(Footerfield.tankaYmd) = EffectDateLabelEx1.Text
            dr(Footerfield.kakakuYmd) = ""
            ' The rate text box value gets "R" appended, so "0.95" is written as "0.95R"; an empty
            ' box yields just "R".
            dr(Footerfield.hiRitu) = Me.TyokkinRakusatuRitTextBoxEx.Text + "R"
            dt.Rows.Add(dr)

        Catch ex As Exception
            Throw ex
        End Try

        ' This line is reached only when the row was built without error, because the Catch above
        ' rethrows.
        reportData.Tables.Add(dt)
        dt.Dispose()
    End Sub

    ''' <summary>
    ''' 帳票印刷用データ作成と印刷処理
    ''' </summary>
    ''' <param name="reportData"></param>
    ''' <param name="templateFileName"></param>
    ''' <param name="outputFileName"></param>
    ''' <remarks></remarks>
    Private Sub MakeExcelReport(reportData As DataSet, templateFileName As String, outputFileName As String, MultiOutput As Boolean)

        ' The sheet list is passed to MultiExecuteWrite empty.
        Dim sheetList As ArrayList = New ArrayList()

        ' ReadConfig runs before the Try, so a failure while reading the template's "Config"
        ' section is not logged by this method.
        Dim report As OutputReport = New OutputReport()

        '他帳票用にDataSet内にConfigを設定
        report.ReadConfig(templateFileName, "Config")

        Try
            ' MultiOutput is passed straight through, and reportData must already hold every table
            ' the template expects, such as the footer table added by MakeMitumoriDataFooterLeft.
            report.MultiExecuteWrite(reportData, outputFileName, templateFileName, sheetList, MultiOutput)
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

#End Region
#Region "Methods"
    ''' <summary>
    ''' Log10関数を利用する為の関数
    ''' </summary>
    Public Function Log10(ByVal X As Double) As Double
        ' Uses the change-of-base rule ln X / ln 10. For example, X = 1000 gives approximately 3,
        ' subject to floating-point rounding. X = 0 gives negative infinity and a negative X gives
        ' NaN, following Math.Log.
        Return Math.Log(X) / Math.Log(10.0)
    End Function
#End Region
End Class
End Namespace
