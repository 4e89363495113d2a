' A setup form that loads the record for the construction passed in, turns it into a print entity,
' applies defaults that depend on the work category, and then prints it through
' PrintGeneralReport. InitializeForm runs the base setup and then InitializeLocalForm.
' InitializeLocalForm reads _initData, which SettingInitializeData fills from the passed argument.
' It fetches the record through GetconstructionData and leaves the prepared entity in _entHeader,
' _initData and _baseParameter. SettingComponents sets up nine progress bars and stores each one
' in a shared CommonDocumentPrint property, so print code outside this form can advance them.
' PrintButton_Click resets those bars, rereads the water and sewage radio choice into _entHeader,
' and passes _entHeader to the report.
Imports Evdadex.DocumentPrint.Definition.DocumentPrintDefinition
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Utility
Imports Evdadex.Common.DocumentPrint
Namespace Forms
''' <summary>
''' 工事内訳書作成フォームクラス
''' </summary>
''' <remarks></remarks>
Partial Public Class C0300Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "定数定義"
    ''' <summary>
    ''' ReportDataSet名
    ''' </summary>
    Const ReportDataSetName As String = "REPORTDATASET"

    ''' <summary>
    ''' フォント名
    ''' </summary>
    Const FontName As String = "ＭＳ 明朝"

    ''' <summary>
    ''' フォントサイズ
    ''' </summary>
    Const FontSize As Integer = 10

    ''' <summary>
    ''' レポート用テーブル名
    ''' </summary>
    Private Structure ReportTableName

        ''' <summary>
        ''' The first three values begin with an underscore and the last two do not, so they are not
        ''' all of the same form; keep each string exactly as written when editing.
        ''' </summary>
        Public Const Head As String = "_HEADER"
        Public Const Detail As String = "_DETAILS"
        Public Const Bottoms As String = "_BOTTOMS"
        Public Const HeaderRight As String = "HEADERRIGHT"
        Public Const FooterLeft As String = "FOOTERLEFT"

    End Structure


    ''' <summary>
    ''' 内訳書C0280用内訳書フィールド名
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure UtiwakeFieldC0280

        ''' <summary>明細区分</summary>
        Public Const DirectOrCommon As String = "DirectOrCommon"
        ''' <summary>SORT番号</summary>
        Public Const SortNo As String = "SortNo"
        ''' <summary>区分</summary>
        Public Const DKbn As String = "DKbn"
        ''' <summary>共通仮設費コード</summary>
        Public Const CommonCode As String = "CommonCode"
        ''' <summary>数量総合計</summary>
        Public Const SumVolume As String = "SumVolume"
        ''' <summary>金額総合計</summary>
        Public Const SumKingaku As String = "SumKingaku"

        ''' <summary>工種番</summary>
        Public Const KousyuNbr As String = "KousyuNbr"
        ''' <summary>労務</summary>
        Public Const Roumu As String = "Roumu"

        ''' <summary>稼働区分</summary>
        Public Const KadouKbn1 As String = "KadouKbn1"
        ''' <summary>稼働区分</summary>
        Public Const KadouKbn2 As String = "KadouKbn2"
        ''' <summary>稼働区分</summary>
        Public Const KadouKbn3 As String = "KadouKbn3"
        ''' <summary>稼働区分</summary>
        Public Const KadouKbn4 As String = "KadouKbn4"


        ''' <summary>提供元</summary>
        Public Const TeikyoMoto As String = "TeikyomotoCode"
    End Structure

    ''' <summary>
    ''' Wk_Sekouchiwake_Detailに設定する並び順区分定数
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum WkSordOrder

        ''' <summary>
        ''' 材料費
        ''' </summary>
        Material = 1

        ''' <summary>
        ''' 市場購入品
        ''' </summary>
        MarketPrice = 2

        ''' <summary>
        ''' 労務費
        ''' </summary>
        Roumu = 3

        ''' <summary>
        ''' 機械
        ''' </summary>
        Machine = 4

        ''' <summary>
        ''' 支給品費
        ''' </summary>
        Supply = 5

        ''' <summary>
        ''' 再生
        ''' </summary>
        SPack = 6

        ''' <summary>
        ''' 単価採用_共通仮設費工事
        ''' </summary>
        UnitPrice = 7

        ''' <summary>
        ''' 共仮_共通仮設費工事
        ''' </summary>
        SharedPrice = 8

        ''' <summary>
        ''' 諸経費
        ''' </summary>
        Standard = 9

        ''' <summary>
        ''' 複写_諸経費工事
        ''' </summary>
        User = 10

    End Enum


    ''' <summary>
    ''' 単価表関連テーブル名
    ''' </summary>
    ''' <remarks></remarks>
    Const TempDetail As String = "TEMPDETAIL"

    ''' <summary>
    ''' 見積書内訳情報
    ''' </summary>
    ''' <remarks></remarks>
    ReadOnly SundryExpensesCodeALL As String() = {"Z00000000000110", _
                                                  "Z00000000000210", _
                                                  "Z00000000000310", _
                                                  "Z00000000000710", _
                                                  "Z00000000001010", _
                                                  "Z00000000002010", _
                                                  "Z00000000003010", _
                                                  "Z00000000004010", _
                                                  "Z00000000005010"}

    ''' <summary>内訳書の印刷タイプの定数</summary>
    Private Enum ChangeTableCd
        ''' <summary>
        ''' These members carry no explicit values, so they take the implicit Integer values 0, 1
        ''' and 2 in declaration order; inserting a member shifts the values of those after it.
        ''' </summary>
        Mitsumori
        '工事見積書
        First
        '変更前内訳書
        Change
    End Enum
#End Region


#Region " フッダー用 項目名の定数定義 "

    ''' <summary>
    ''' 参照表のフィールド名
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure FooterField

        ''' <summary>フォント</summary>
        Public Const font As String = "font"

        ''' <summary>フォントサイズ</summary>
        Public Const fontSize As String = "fontSize"

        ''' <summary>単価適用日</summary>
        Public Const tankaYmd As String = "tankaYmd"

        ''' <summary>価格表適用日</summary>
        Public Const kakakuYmd As String = "kakakuYmd"

        ''' <summary>日々雇用費率</summary>
        Public Const hiRitu As String = "hiRitu"
    End Structure

#End Region

#Region " メンバー変数定義 "

    ''' <summary>
    ''' These three fields have no XML comments, unlike the other fields; only reportData is created
    ''' with the form, and the two DataTable fields start as Nothing.
    ''' </summary>
    Private reportData As New DataSet
    Private wk_sekouchiwake_edit As DataTable
    Private wk_sekouchiwake_d_edit As DataTable
    ''' <summary>
    ''' 予算書の初期値を保持します
    ''' </summary>
    ''' <remarks></remarks>
    Private _initData As New DocumentPrintEntity

    ''' <summary>
    ''' 印刷パラメータを格納します
    ''' </summary>
    ''' <remarks></remarks>
    Private _baseParameter As New DocumentPrintEntity

    ''' <summary>
    ''' 工事固有情報
    ''' </summary>
    Private _entHeader As New DocumentPrintEntity

    ''' <summary>
    ''' 帳票区分 0:外部用 1:内部用
    ''' </summary>
    Private _reportKbn As Integer = 0

    ''' <summary>
    ''' 工事区分分割フラグ（印刷で使用　定義は画面のラベルの数値を参照する）
    ''' </summary>
    Public _kojiKbnFlg As String = String.Empty

    ''' <summary>
    ''' 直接工事費ＥＸＣＥＬ出力フラグ
    ''' </summary>
    ''' <remarks></remarks>
    Private _directConstructionEx As Boolean = False
    ''' <summary>
    ''' 共通仮設費ＥＸＣＥＬ出力フラグ
    ''' </summary>
    ''' <remarks></remarks>
    Private _commonTemporaryConstructionEx As Boolean = False



    ''' <summary>
    ''' 直接工事費データ件数
    ''' </summary>
    ''' <remarks></remarks>
    Private _directConstructionDataCnt As Integer = 0

    ''' <summary>
    ''' 内訳書用計算経費名称情報
    ''' </summary>
    ''' <remarks></remarks>
    Private _calckeihiList As New CalcKeihiList

    ''' <summary>
    ''' 内訳書用経費項目情報（画面に存在する項目）
    ''' </summary>
    ''' <remarks></remarks>
    Private _keihiList As New KeihiList

    ''' <summary>
    ''' 内訳書用需要費項目情報（画面に存在する項目）
    ''' </summary>
    ''' <remarks></remarks>
    Private _himokuList As New Himoku

    ''' <summary>
    ''' 内訳書1作成用直接工事費情報
    ''' </summary>
    ''' <remarks>1:提供元 2:労務費（工種番順、費用内訳順）3:（工種別）年度2:数量 4:（工種別）年度2:金額</remarks>
    Private _directConstructionCosts1 As New Hashtable

    ''' <summary>
    ''' 内訳書2作成用直接工事費情報
    ''' </summary>
    ''' <remarks>1:提供元 2:労務費（工種別) 3:費用内訳順  4:（工種別）年度2:数量 5:（工種別）年度2:金額</remarks>
    Private _directConstructionCosts2 As New Hashtable

    ''' <summary>
    ''' 内訳書1作成用共通仮設費情報
    ''' </summary>
    ''' <remarks>1:Header名 2:Data名 3:計算Columnの値</remarks>
    Private _commonTemporaryConstruction1 As New Dic3(Of String, String, Decimal)

    ''' <summary>
    ''' 内訳書2作成用共通仮設費情報
    ''' </summary>
    ''' <remarks>1:Header名 2:Data名 3:計算Columnの値</remarks>
    Private _commonTemporaryConstruction2 As New Dic3(Of String, String, Decimal)

    ''' <summary>
    ''' 帳票表示用直接工事費情報
    ''' </summary>
    ''' <remarks>1:提供元 2:労務費（工種番順、費用内訳順）3:数量 4:金額</remarks>
    Private _reportDirectConstructionCosts1 As New Hashtable

    ''' <summary>
    ''' 帳票表示用直接工事費情報
    ''' </summary>
    ''' <remarks>1:提供元 2:労務費（工種番順)  3:数量 4:金額</remarks>
    Private _reportDirectConstructionCosts2 As New Hashtable

    ''' <summary>
    ''' 内訳書1作成用共通仮設費情報(帳票表示用)
    ''' </summary>
    ''' <remarks>1:Header名 2:Data名 3:計算Columnの値</remarks>
    Private _reportCommonTemporaryConstruction1 As New Dic3(Of String, String, Decimal)

    ''' <summary>
    ''' 内訳書2作成用共通仮設費情報(帳票表示用)
    ''' </summary>
    ''' <remarks>1:Header名 2:Data名 3:計算Columnの値</remarks>
    Private _reportCommonTemporaryConstruction2 As New Dic3(Of String, String, Decimal)

    ''' <summary>
    ''' 工程編集用DataSet
    ''' </summary>
    ''' <remarks></remarks>
    Private _tempData As New DataSet
    ''' <summary>
    ''' 直接工事費　工程編集用DataTable
    ''' </summary>
    ''' <remarks></remarks>
    Private _tempDetail As New DataTable(TempDetail)

    ''' <summary>
    ''' ﾃｰﾌﾞﾙ区分　内訳書集計を行う上で必要な要素
    ''' </summary>
    ''' <remarks></remarks>
    Private _dataSortNo As Integer = 0


    ''' <summary>
    ''' 内訳書C0280フィールド名
    ''' </summary>
    ''' <remarks></remarks>
    Private _dataKbn As String

    ''' <summary>
    ''' 内訳書C0280用 総合計
    ''' </summary>
    ''' <remarks></remarks>
    Private _total As Decimal

    ''' <summary>
    ''' 直接工事費の工事数
    ''' </summary>
    ''' <remarks></remarks>
    Private _sekoCnt As Integer = 0
    ''' <summary>
    ''' 直接工事費の工種別の内訳数
    ''' </summary>
    ''' <remarks></remarks>
    Private _detailCnt As Integer = 0


#End Region

#Region "初期処理"

    ''' <summary>
    ''' フォーム全体の初期設定を実行します。
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeForm()

        ' 基底クラスの処理を実行
        MyBase.InitializeForm()

        ' 当クラスの初期処理を実行
        InitializeLocalForm()

    End Sub


    ''' <summary>
    ''' 引数で受け取ったデータを設定します
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SettingInitializeData()

        ' With no argument, _initData keeps the default entity created with the field; DirectCast
        ' throws InvalidCastException when the argument is any other type, so only a
        ' DocumentPrintEntity is accepted.
        If Me.InitializeData IsNot Nothing Then
            ' 予算書クラスのみ受け付ける
            _initData = DirectCast(Me.InitializeData, DocumentPrintEntity)
        End If

    End Sub

    ''' <summary>
    ''' Each bar starts at 0 and moves by Step 1, so it fills after as many steps as its Maximum: 4
    ''' for the breakdown and estimate bars, 3 for the unit price and Excel bars, and 5 for the
    ''' three Kikai bars.
    ''' </summary>
    Protected Overrides Sub SettingComponents()

        ' Stored in CommonDocumentPrint.UchiwakeDProgressBar, the shared property that
        ' PrintButton_Click resets before each print.
        With Me.UchiwakeDProgressBarEx
            .ForeColor = System.Drawing.Color.AliceBlue
            .Style = ProgressBarStyle.Continuous
            .Minimum = 0
            .Maximum = 4
            .Step = 1
            .Value = 0
            CommonDocumentPrint.UchiwakeDProgressBar = UchiwakeDProgressBarEx
        End With


        ' Same settings as the D bar, but published through UchiwakeCProgressBar.
        With Me.UchiwakeCProgressBarEx
            .ForeColor = System.Drawing.Color.AliceBlue
            .Style = ProgressBarStyle.Continuous
            .Minimum = 0
            .Maximum = 4
            .Step = 1
            .Value = 0
            CommonDocumentPrint.UchiwakeCProgressBar = UchiwakeCProgressBarEx
        End With

        ' Published under the property name MitumoriProgressBar, which is spelled differently from
        ' the control name; match that spelling when referring to it elsewhere.
        With Me.MitsumoriProgressBarEx
            .ForeColor = System.Drawing.Color.AliceBlue
            .Style = ProgressBarStyle.Continuous
            .Minimum = 0
            .Maximum = 4
            .Step = 1
            .Value = 0
            CommonDocumentPrint.MitumoriProgressBar = MitsumoriProgressBarEx
        End With


        ' Maximum is 3 here, so this bar fills after three steps rather than four.
        With Me.TankaDProgressBarEx
            .ForeColor = System.Drawing.Color.AliceBlue
            .Style = ProgressBarStyle.Continuous
            .Minimum = 0
            .Maximum = 3
            .Step = 1
            .Value = 0
            CommonDocumentPrint.TankahyoDProgressBar = TankaDProgressBarEx
        End With


        With Me.TankaCProgressBarEx
            .ForeColor = System.Drawing.Color.AliceBlue
            .Style = ProgressBarStyle.Continuous
            .Minimum = 0
            .Maximum = 3
            .Step = 1
            .Value = 0
            CommonDocumentPrint.TankahyoCProgressBar = TankaCProgressBarEx
        End With


        ' The Kikai bars are stored in properties named KirouzaiD, KirouzaiC and KirouzaiX; each
        ' needs five steps to fill.
        With Me.KikaiDProgressBarEx
            .ForeColor = System.Drawing.Color.AliceBlue
            .Style = ProgressBarStyle.Continuous
            .Minimum = 0
            .Maximum = 5
            .Step = 1
            .Value = 0
            CommonDocumentPrint.KirouzaiDProgressBar = KikaiDProgressBarEx
        End With


        With Me.KikaiCProgressBarEx
            .ForeColor = System.Drawing.Color.AliceBlue
            .Style = ProgressBarStyle.Continuous
            .Minimum = 0
            .Maximum = 5
            .Step = 1
            .Value = 0
            CommonDocumentPrint.KirouzaiCProgressBar = KikaiCProgressBarEx
        End With


        With Me.KikaiXProgressBarEx
            .ForeColor = System.Drawing.Color.AliceBlue
            .Style = ProgressBarStyle.Continuous
            .Minimum = 0
            .Maximum = 5
            .Step = 1
            .Value = 0
            CommonDocumentPrint.KirouzaiXProgressBar = KikaiXProgressBarEx
        End With


        ' Published as ExceloutProgressBar, with three steps to full.
        With Me.ExcelProgressBarEx
            .ForeColor = System.Drawing.Color.AliceBlue
            .Style = ProgressBarStyle.Continuous
            .Minimum = 0
            .Maximum = 3
            .Step = 1
            .Value = 0
            CommonDocumentPrint.ExceloutProgressBar = ExcelProgressBarEx
        End With


    End Sub

    ''' <summary>
    ''' Closes the form without printing; no entity state is saved here.
    ''' </summary>
    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' 印刷処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PrintButton_Click(sender As Object, e As EventArgs) Handles PrintButton.Click
        ' Every shared bar goes back to 0 so a repeated print starts from empty; these properties
        ' hold the controls assigned in SettingComponents.
        Try
            CommonDocumentPrint.UchiwakeDProgressBar.Value = 0
            CommonDocumentPrint.UchiwakeCProgressBar.Value = 0
            CommonDocumentPrint.MitumoriProgressBar.Value = 0
            CommonDocumentPrint.TankahyoDProgressBar.Value = 0
            CommonDocumentPrint.TankahyoCProgressBar.Value = 0
            CommonDocumentPrint.KirouzaiDProgressBar.Value = 0
            CommonDocumentPrint.KirouzaiCProgressBar.Value = 0
            CommonDocumentPrint.KirouzaiXProgressBar.Value = 0
            CommonDocumentPrint.ExceloutProgressBar.Value = 0

            ' ラジオボタン質問の回答をセット（水道工事専用)
            If _entHeader.WorkKubun = 4 Then
                ' Only work category 4 shows the improvement-cost question and reads it; the Half
                ' option gives 0 and the other option gives 1.
                ImageUpGroupBox.Visible = True
                If HalfRadioButtonEx.Checked Then
                    ' 現場環境改善費（管財費の半分）
                    _entHeader.ImageUpForWaterAndSewage = 0
                Else
                    ' 現場環境改善費（管財費の全額）※薩摩川内市のみ
                    _entHeader.ImageUpForWaterAndSewage = 1
                End If
            Else
                ' For every other category the group is hidden and the value is fixed at 1,
                ' matching what InitializeLocalForm set.
                ImageUpGroupBox.Visible = False
                ' 空を防ぐため1を設定(帳票には作用させない)
                _entHeader.ImageUpForWaterAndSewage = 1
            End If

            ' The header, now holding the radio answer, is copied into _initData and
            ' _baseParameter before printing, so either field holds the choice used for this
            ' print.
            Me._initData = Me._entHeader
            ' 印刷パラメータの格納
            _baseParameter = _entHeader


            ' 内部帳票出力
            Using report As New Utility.PrintGeneralReport(Me._entHeader)

                ' 帳票の印刷
                report.ReportPrint(Me._entHeader)

                report.Dispose()

            End Using


        Catch ex As Exception
            ' Any failure while resetting bars or printing is shown on the exception screen and is
            ' not logged or rethrown, so the form stays open for another attempt.
            Tortalix.Standard.Utilities.ExceptionScreen.Display(ex)
        End Try

    End Sub

#End Region

#Region " データ取得 "

    ''' <summary>
    ''' 工事データを取得します。
    ''' </summary>
    ''' <remarks></remarks>
    Private Function GetconstructionData() As DataTable

        ' データテーブル
        Dim dtResult As DataTable = Nothing

        ' DataOperatorのインスタンスを生成
        Using ope As New DocumentPrintDataOperator("local")

            ' The query is driven by the fields of _initData, so SettingInitializeData must
            ' already have stored the passed entity. The operator is disposed by Using even when
            ' the query throws, and the exception then reaches InitializeLocalForm.
            Try
                ' データの取得
                dtResult = ope.GetConstructionData(_initData)

            Catch ex As Exception
                Throw ex

            End Try

        End Using

        ' The result is returned unchecked; the caller treats both Nothing and a table with no
        ' rows as missing data.
        Return dtResult

    End Function

#End Region

#Region "その他"

    ''' <summary>
    ''' Builds the working entity: it sets the caption, fetches the construction record and converts
    ''' it, then applies the category defaults. It then copies the result into _initData and
    ''' _baseParameter, so PrintButton_Click starts from these values.
    ''' </summary>
    Private Sub InitializeLocalForm()

        Try
            ' WorkKubun is turned into text and parsed back to an Integer before the cast to
            ' WorkKbn; a non-numeric value throws FormatException, which the Catch below logs and
            ' displays.
            Dim workKubun As WorkKbn = CType(Integer.Parse(_initData.WorkKubun.ToString), WorkKbn)

            '見出しに工事区分の文言表示
            Dim workKubunName As String = Evdadex.Common.EstimateDivisionNames.GetValue(workKubun.ToString)
            ' The designer caption acts as a format string whose {0} receives the category name; a
            ' caption with no placeholder is left unchanged.
            Me.Text = String.Format(Me.Text, workKubunName)

            ' 画面項目のデータ補完処理
            Me.ClearInputItems()

            ' 必要な工事固有データを取得する
            Dim workdataHeader As DataTable = GetconstructionData()
            ' データ取得結果のチェック
            If (workdataHeader IsNot Nothing AndAlso workdataHeader.Rows.Count > 0) Then
                ' 取得した工事基本データを表示用に変換
                _entHeader = Utility.PrintGeneralReport.SetConstructionBaseInformation(workdataHeader)
            Else
                ' データが取れなかった場合
                MessageBox.Show("工事データがありません。", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Returning here skips the defaults and the copies below, so _entHeader, _initData
                ' and _baseParameter keep their earlier values and a later print uses those.
                Exit Sub
            End If


            ' ラジオボタン質問の回答をセット（水道工事専用)
            If _entHeader.WorkKubun = 4 Then
                ' Half is preselected so the screen agrees with the value 0 set next, which
                ' PrintButton_Click reads back from the radio button.
                ImageUpGroupBox.Visible = True
                HalfRadioButtonEx.Checked = True
                ' 現場環境改善費（管財費の半分）
                _entHeader.ImageUpForWaterAndSewage = 0
            Else
                ' Hiding the group for other categories keeps the question tied to category 4.
                ImageUpGroupBox.Visible = False
                ' 空を防ぐため1を設定(帳票には作用させない)
                _entHeader.ImageUpForWaterAndSewage = 1
            End If

            '単価比率デフォルト値
            _entHeader.TankaHiritsu = 1
            '端数調整
            If _entHeader.WorkKubun = 2 OrElse _entHeader.WorkKubun = 3 Then
                ' Categories 2 and 3 switch HasuAdjustment on; other categories keep the value
                ' produced by SetConstructionBaseInformation.
                _entHeader.HasuAdjustment = True
            End If

            '工事種別 鋼橋上部工事2径間の補正
            If _entHeader.WorkKubun = 2 Then
                ' For category 2, KosyuSu is forced to 2 whatever the record held.
                _entHeader.KosyuSu = 2
            End If

            ' The copy happens after all defaults above, so _initData and _baseParameter see the
            ' adjusted values.
            Me._initData = Me._entHeader

            ' 印刷パラメータの格納
            _baseParameter = _entHeader

        Catch ex As Exception
            ' Errors here are both logged and displayed; the form still opens, possibly with the
            ' default entity.
            Tortalix.Standard.Logging.Logger.WriteError(ex)
            Tortalix.Standard.Utilities.ExceptionScreen.Display(ex)
        End Try

    End Sub

    ''' <summary>
    ''' The Load handler is empty; all setup runs through InitializeForm, SettingInitializeData and
    ''' SettingComponents.
    ''' </summary>
    Private Sub C0300Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

#End Region

End Class
End Namespace
