' Holds the working state of a form that derives from ApplicationBaseForm: a DataSet for report
' data, counters, flags, and many keyed work areas, split between Hashtable and Dic3(Of String,
' String, Decimal). Every collection is created in its declaration, so each instance starts with
' empty, non-Nothing containers and zeroed numbers. The constructor only calls
' InitializeComponent. Dispose releases the components container and then hands off to the base
' form.
Imports Evdadex.DocumentPrint.Definition.DocumentPrintDefinition
Imports Evdadex.DocumentPrint.Definition.DocumentPrintDefinition.DocumentPrintConst

Namespace Forms
Partial Public Class C0260Form : Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "コンポーネント定義"
    '---------------------------------------------------------------
    ' コンポーネント（フィールド）定義
    '---------------------------------------------------------------
    Private components As System.ComponentModel.IContainer
#End Region

#Region "メンバ変数宣言"
    '---------------------------------------------------------------
    ' メンバ変数宣言
    '---------------------------------------------------------------
    Private reportData As New DataSet

    '要素setData
    Private _initData As Entities.DocumentPrintEntity = Nothing

    'データセットフィールド
    Private _reportKbn As Integer = 0                                        '帳票区分
    Private _commonTemporaryConstructionEx As Boolean = False               '共通仮設費(集計行)出力有無
    ''' <summary>
    ''' Starts at 0, so any code that reads it before it is set sees no detail rows rather than an
    ''' undefined count.
    ''' </summary>
    Private _directConstructionDataCnt As Integer = 0                        '直接工事費内訳データ数
    '計算必須項目
    Private _calckeihiList As New CalcKeihiList                         '運賃雑費・建機器損耗品計算項目名リスト
    ''' <summary>
    ''' Each form instance gets its own list objects here, so two open forms never share these
    ''' item-name lists.
    ''' </summary>
    Private _keihiList As New KeihiList                                 '経費項目名リスト
    Private _himokuList As New Himoku                                   '直接仮設・共通仮設表項目名リスト

    '内訳check用リスト
    Private _directConstructionCosts1 As New Hashtable()                    '直接工事比1主作業員
    ''' <summary>
    ''' These Hashtables are non-generic, so values come back as Object and need a cast. Looking up
    ''' a missing key returns Nothing instead of throwing, so a sum over an absent key must handle
    ''' Nothing.
    ''' </summary>
    Private _directConstructionCosts As New Hashtable()                     '直接工事比主作業員
    Private _directConstructionCosts2 As New Hashtable()                    '直接工事比2普通作業員
    Private _workAllChoku As New Hashtable()                             ' （内訳として全直工種行の値を保持するワークエリア)
    ''' <summary>
    ''' The three Dic3 work areas are created up front, so code can add to them without first
    ''' checking for Nothing.
    ''' </summary>
    Private _commonTemporaryConstruction As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)()                    ' 共通仮設費（算出元データの項目IDとデータIDを保持するワークエリア)
    Private _commonTemporaryConstruction1 As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)()                   ' 共通仮設費（算出元データの項目IDとデータIDを保持するワークエリア)
    Private _commonTemporaryConstruction2 As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)()                   ' 共通仮設費（算出元データの項目IDとデータIDを保持するワークエリア)
    ''' <summary>
    ''' Separate Hashtables for the breakdown-table variants keep their values apart from
    ''' _directConstructionCosts1 and _directConstructionCosts2, even where the keys are the same.
    ''' </summary>
    Private _reportDirectConstructionCosts1 As New Hashtable()             '内訳表・作成情報直接工事比1主作業員
    Private _reportDirectConstructionCosts2 As New Hashtable()             '内訳表・作成情報直接工事比2普通作業員
    Private _reportCommonTemporaryConstruction1 As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)()         ' 内訳表・作成情報共通仮設費（算出元データの項目IDとデータIDを保持するワークエリア)
    Private _reportCommonTemporaryConstruction2 As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)()         ' 内訳表・作成情報共通仮設費（算出元データの項目IDとデータIDを保持するワークエリア)
    Private _dispExpensesDirect As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)()                                               ' 表示用諸雑費（直接工事費）
    Private _dispExpensesDirect1 As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)()                                             ' 表示用諸雑費（直接工事費）
    Private _dispExpensesDirect2 As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)()                                             ' 表示用諸雑費（直接工事費）
    Private _saveExpensesDirect1 As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)()                                             ' 保持用諸雑費（直接工事費）
    Private _saveExpensesDirect2 As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)()                                             ' 保持用諸雑費（直接工事費）
    Private _dispExpensesCommon As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)()                                              ' 表示用共通仮設費雑費
    Private _dispExpensesCommon1 As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)()                                            ' 表示用共通仮設費雑費
    Private _dispExpensesCommon2 As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)()                                            ' 表示用共通仮設費雑費
    Private _saveExpensesCommon1 As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)()                                            ' 保持用共通仮設費雑費
    Private _saveExpensesCommon2 As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)()                                            ' 保持用共通仮設費雑費

    ''' <summary>
    ''' Unlike the Hashtables above, the Dictionary indexer throws KeyNotFoundException on a missing
    ''' key, so reads need ContainsKey or TryGetValue.
    ''' </summary>
    Private _workExpensesBasic As New Dictionary(Of String, Entities.DocumentPrintEntity)                          ' ワークエリア（処理基本データ）
    Private _workExpensesDirect1 As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)()                                            ' ワークエリア（直接工事費諸雑費）
    Private _workExpensesCommon1 As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)()                                            ' ワークエリア（共通仮設費雑費）
    Private _workAllChoku1 As New Hashtable()                                                         ' 内訳表（作成情報）（内訳として全直工種行の値を保持するワークエリア)
    Private _workExpensesDirect2 As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)()                                            ' ワークエリア（直接工事費諸雑費）
    Private _workExpensesCommon2 As Dic3(Of String, String, Decimal) = New Dic3(Of String, String, Decimal)()                                            ' ワークエリア（共通仮設費雑費）
    Private _workAllChoku2 As New Hashtable()                                                         ' 内訳表（作成情報）（内訳として全直工種行の値を保持するワークエリア)

    ''' <summary>
    ''' Counter for the work area, starting from 0 in each new instance.
    ''' </summary>
    Private _workAreaCnt As Integer = 0                                                                     ' ワークエリアカウント(全直作業員)

    '内訳表テーブルコンボボックス制御変数
    Private _comboChangeFlg As Boolean = False

    '再表示用変数（初期表示用）
    Private _initDispFlg As Boolean = True

    ''' <summary>
    ''' Field initializers run after the base constructor and before InitializeComponent. So this
    ''' flag is already True when any event raised during component setup reads it.
    ''' </summary>
    Private _eventFlg As Boolean = True

    ''' <summary>
    ''' With both bounds at 0, the detail row range is empty until real row numbers are stored.
    ''' </summary>
    Private _minDataNbr As Integer = 0                      ' 明細最小行番号
    Private _maxDataNbr As Integer = 0                      ' 明細最大行番号

    ''' <summary>
    ''' Starts False, so the first display is treated as a full output, not a
    ''' recalculated-items-only or no-data redisplay.
    ''' </summary>
    Private _calcReprtFlag As Boolean = False    '計算項目のみ再出力、またはデータなし時の再表示であるフラグ

    ''' <summary>
    ''' Decimal keeps base-10 sums exact. For example, 0.1 added ten times gives exactly 1, which
    ''' Double would not.
    ''' </summary>
    Private _saveDirectTotal As Decimal = 0
#End Region

#Region "コンストラクタ(フォーム生成処理)"
    '---------------------------------------------------------------
    ' コンストラクタ(フォーム生成処理)
    '---------------------------------------------------------------
    Public Sub New()
        InitializeComponent()
    End Sub
#End Region

#Region "メソッド"
    '---------------------------------------------------------------
    ' メソッド
    '---------------------------------------------------------------
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' AndAlso short-circuits, so components.Dispose is never called while components is still
        ' Nothing. When disposing is False, only the base call below runs.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form's Dispose runs in both branches, so its own resources are released whether
        ' or not components existed.
        MyBase.Dispose(disposing)
    End Sub
#End Region

End Class
End Namespace
