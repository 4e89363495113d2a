Imports Evdadex.DocumentPrint.Entities
Imports Dac = Evdadex.DocumentPrint.Definition.DocumentPrintDefinition

Namespace Forms
Partial Public Class C0240Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    'Windows フォーム デザイナーで必要です。

#Region "メンバー定義"

    ''' <summary>
    ''' 帳票データ
    ''' </summary>
    Private reportData As New System.Data.DataSet

    ''' <summary>
    ''' リポート区分　1:再表示　2:編集中
    ''' </summary>
    Private _reportKbn As Integer = 0

    ''' <summary>
    ''' 臨機の仮設工事の表示/非表示
    ''' </summary>
    Private _commonTemporaryConstructionEx As Boolean = False

    ''' <summary>
    ''' 1:2:のデータ数
    ''' </summary>
    Private _directConstructionDataCnt As Integer = 0

    ' 2020/3/10 Source Start -------------------------------------------------------------------------------------------->
#Region "　計算処理対象費目リスト　"
    ''' <summary>
    ''' 計算処理対象費目リスト
    ''' </summary>
    Private _calckeihiList As New Dac.CalcKeihiList()
#End Region

#Region "　費目種別リスト　"
    ''' <summary>
    ''' 費目種別リスト
    ''' </summary>
    Private _keihiList As New Dac.KeihiList()
#End Region
    ' 2020/3/10 Source End ----------------------------------------------------------------------------------------------<

    ' 2020/09/30 Source Start -------------------------------------------------------------------------------------->
#Region "費目"
    ''' <summary>
    ''' Like the other lists and working tables above, this is created once for each form instance
    ''' and is not shared between open screens.
    ''' </summary>
    Private _himokuList As New Dac.Himoku()
#End Region
    ' 2020/09/30 Source End ---------------------------------------------------------------------------------<

#Region "直接工事費【去来分、１回目考査分、２回目考査分】"

    ''' <summary>
    ''' 直接工事費【明細：去来分】
    ''' </summary>
    Private _directConstructionCosts As New Hashtable

    ''' <summary>
    ''' 直接工事費【明細：１回目考査分】
    ''' </summary>
    Private _directConstructionCosts1 As New Hashtable

    ''' <summary>
    ''' 直接工事費【明細：２回目考査分】
    ''' </summary>
    Private _directConstructionCosts2 As New Hashtable

#End Region

#Region "臨機の仮設工事【去来分、１回目考査分、２回目考査分】"

    ''' <summary>
    ''' 臨機の仮設工事【明細：去来分】
    ''' </summary>
    Private _commonTemporaryConstruction As New Dic3(Of String, String, Decimal)

    ''' <summary>
    ''' 臨機の仮設工事【明細：１回目考査分】
    ''' </summary>
    Private _commonTemporaryConstruction1 As New Dic3(Of String, String, Decimal)

    ''' <summary>
    ''' 臨機の仮設工事【明細：２回目考査分】
    ''' </summary>
    Private _commonTemporaryConstruction2 As New Dic3(Of String, String, Decimal)

#End Region

#Region "直接工事費【帳票設定】"

    ''' <summary>
    ''' 直接工事費【帳票設定：１回目考査分】
    ''' </summary>
    Private _reportDirectConstructionCosts1 As New Hashtable

    ''' <summary>
    ''' 直接工事費【帳票設定：２回目考査分】
    ''' </summary>
    Private _reportDirectConstructionCosts2 As New Hashtable

#End Region

#Region "臨機の仮設工事【帳票設定】"

    ''' <summary>
    ''' 臨機の仮設工事【帳票設定：１回目考査分】
    ''' </summary>
    Private _reportCommonTemporaryConstruction1 As New Dic3(Of String, String, Decimal)

    ''' <summary>
    ''' 臨機の仮設工事【帳票設定：２回目考査分】
    ''' </summary>
    Private _reportCommonTemporaryConstruction2 As New Dic3(Of String, String, Decimal)

#End Region

#Region "各費目データ（表示用）【去来分、１回目考査分、２回目考査分】"

    ''' <summary>
    ''' 直接工事費（表示用】
    ''' </summary>
    Private _dispExpensesDirect As New Dic3(Of String, String, Decimal)

    ''' <summary>
    '''  直接工事費（表示用：１回目】
    ''' </summary>
    Private _dispExpensesDirect1 As New Dic3(Of String, String, Decimal)

    ''' <summary>
    ''' 直接工事費（表示用：２回目考査分】
    ''' </summary>
    Private _dispExpensesDirect2 As New Dic3(Of String, String, Decimal)

    ''' <summary>
    ''' 直接工事費（保存用：１回目考査分】
    ''' </summary>
    Private _saveExpensesDirect1 As New Dic3(Of String, String, Decimal)

    ''' <summary>
    ''' 直接工事費（保存用：２回目考査分】
    ''' </summary>
    Private _saveExpensesDirect2 As New Dic3(Of String, String, Decimal)

    ''' <summary>
    ''' 間接工事費（表示用】
    ''' </summary>
    Private _dispExpensesCommon As New Dic3(Of String, String, Decimal)

    ''' <summary>
    ''' 間接工事費（表示用：１回目】
    ''' </summary>
    Private _dispExpensesCommon1 As New Dic3(Of String, String, Decimal)

    ''' <summary>
    ''' 間接工事費（表示用：２回目考査分】
    ''' </summary>
    Private _dispExpensesCommon2 As New Dic3(Of String, String, Decimal)

    ''' <summary>
    ''' 間接工事費（換算前：１回目考査分】
    ''' </summary>
    Private _saveExpensesCommon1 As New Dic3(Of String, String, Decimal)

    ''' <summary>
    ''' 間接工事費（換算前：２回目考査分】
    ''' </summary>
    Private _saveExpensesCommon2 As New Dic3(Of String, String, Decimal)

#End Region

    ''' <summary>
    ''' 各費目データ保存用エンティティ(データセットからコピーしたデータ)
    ''' </summary>
    Private _workExpensesBasic As New Generic.Dictionary(Of String, DocumentPrintEntity)

    ''' <summary>
    ''' 各費目ワーク（直接工事費）（1:1回目、2:2回目考査分）
    ''' </summary>
    Private _workExpensesDirect1 As New Dic3(Of String, String, Decimal)

    ''' <summary>
    ''' 各費目ワーク（間接工事費）（1:1回目、2:2回目考査分）
    ''' </summary>
    Private _workExpensesCommon1 As New Dic3(Of String, String, Decimal)

    ''' <summary>
    ''' 総直接工事単価計データを保存するワークエリア　(表示用)
    ''' </summary>
    ''' <remarks>
    ''' Dictionary Key
    ''' KEY1:項目コード
    ''' データ:総直接工事単価 Decimal
    ''' </remarks>
    Private _workAllChoku As New Hashtable

    ''' <summary>
    ''' 総直接工事単価計データを保存するワークエリア　(1回目考査分) 表示用
    ''' </summary>
    ''' <remarks>
    ''' Dictionary Key
    ''' KEY1:項目コード
    ''' データ:総直接工事単価 Decimal
    ''' </remarks>
    Private _workAllChoku1 As New Hashtable


    ''' <summary>
    ''' 各費目ワーク（直接工事費）（2回目考査分）
    ''' </summary>
    Private _workExpensesDirect2 As New Dic3(Of String, String, Decimal)

    ''' <summary>
    ''' 各費目ワーク（間接工事費）（2回目考査分）
    ''' </summary>
    Private _workExpensesCommon2 As New Dic3(Of String, String, Decimal)

    ''' <summary>
    ''' 総直接工事単価計データを保存するワークエリア　(2回目考査分) 表示用
    ''' </summary>
    ''' <remarks>
    ''' Dictionary Key
    ''' KEY1:項目コード
    ''' データ:総直接工事単価 Decimal
    ''' </remarks>
    Private _workAllChoku2 As New Hashtable

    ''' <summary>
    ''' 科目追加時に使用するワークエリア使用カウント
    ''' </summary>
    Private _workAreaCnt As Integer = 0

    ''' <summary>
    ''' C0240用OnTextChanged
    ''' </summary>
    Private _comboChangeFlg As Boolean = False

    ''' <summary>
    ''' 初期表示時に_initDispFlgの値を参照
    ''' </summary>
    Private _initDispFlg As Boolean = True

    Private _eventFlg As Boolean = True

    ''' <summary>
    ''' No
    ''' </summary>
    ''' <remarks>リバートするために起始番号を保存</remarks>
    Private _minDataNbr As Integer = 0
    ''' <summary>
    ''' No
    ''' </summary>
    Private _maxDataNbr As Integer = 0

    ''' <summary>
    ''' 拡張工事費集計再計算済フラグ
    ''' </summary>
    Private _calcReprtFlag As Boolean = False

    ''' <summary>
    ''' 仮設計算書計（小計）7桁）の値のみを入れておく（保存時にセットする）
    ''' </summary>
    ''' <remarks>帳票集計用</remarks>
    Private _saveDirectTotal As Decimal = 0

#End Region

    ''' <summary>
    ''' In VB, field initializers run after the base constructor and before this body. All the
    ''' working tables above therefore already exist when InitializeComponent runs, and any control
    ''' event raised while it builds the form will find them non-null. Code that touches controls
    ''' must come after InitializeComponent, because the controls are created there.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The debugger steps over this method, so breakpoints here are not hit while stepping unless
    ''' Just My Code is off.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Release the designer's components only on an explicit Dispose call. On the finalizer
        ' path they may already be finalized. The field stays Nothing when the form holds no
        ' designer components.
        If disposing AndAlso components IsNot Nothing Then
            ' Disposing the container disposes every component added to it, not only the container
            ' itself.
            components.Dispose()
        End If
        ' Always call the base class, even when disposing is False, so the form's window handle
        ' and child controls are released.
        MyBase.Dispose(disposing)
    End Sub

End Class
End Namespace
