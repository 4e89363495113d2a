' Holds the per-instance state for a document-print form: a data count, a grid row index, and many
' Decimal totals and rates that all start at zero. It also holds two 21-slot ExpenseCategory
' arrays and a few flags. The constructor builds the designer controls, and Dispose releases the
' designer components before the base form's cleanup.
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Entities
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Properties
Imports Tortalix.Standard.Security
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Common.Constants
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.Common.DocumentPrint.Constants
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Common.Operation
Imports Evdadex.Common.Operation.Forms
Imports Evdadex.Common.Operation.Queries

Namespace Forms
    Partial Public Class C0210Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

        'Windows フォーム デザイナーで必要です。

        Private _directConstructionDataCnt As Integer = 0
        ''' <summary>
        ''' Starts at -1, which is outside the zero-based row index range, while the other counters
        ''' start at 0.
        ''' </summary>
        Private _GridViewRow As Integer = -1
        Private _NewNo As Integer = 0
        ''' <summary>
        ''' Decimal keeps these sums in exact base-10 arithmetic, so adding 0.1 ten times gives
        ''' exactly 1.
        ''' </summary>
        Private _SumKyotuhi As Decimal = 0
        Private _SumChokohi As Decimal = 0
        Private _SumJigyoSon As Decimal = 0
        Private _SumSyobunhi As Decimal = 0
        Private _KyotuSyobun As Decimal = 0
        Private _SyobunKeihi As Decimal = 0
        ' 共通仮設費(小計)
        Private _KyotuKasetu As Decimal = 0
        Private _Kyotu_Ritubun As Decimal = 0
        Private _GenbaKankyo As Decimal = 0
        Private _Genba_Ritubun As Decimal = 0
        Private _SumKasetuhi As Decimal = 0
        Private _JunKojihi As Decimal = 0
        Private _GenbaKanri As Decimal = 0
        Private _GenKanri_Ritubun As Decimal = 0
        ''' <summary>計(工事原価)</summary>
        Private _KojiGenka As Decimal = 0
        ' 一般管理費等(小計)
        Private _IpanKanrihi As Decimal = 0
        Private _Ipan_Ritubun As Decimal = 0
        Private _Ipan_Cyosei As Decimal = 0
        Private _Keiyaku_Ritubun As Decimal = 0
        Private _KojiKakaku As Decimal = 0
        Private _Kojihi_Marume As Decimal = 0
        Private _Hosei_Ipan As Decimal = 0

        Private _SumKanzaihi As Decimal = 0
        Private _SumSikyuhin As Decimal = 0
        Private _SumKeihiExcect As Decimal = 0

        Private _MotoKojiNbr As String = String.Empty
        ' 内訳書データ格納用
        Private _Expense(0 To 20) As ExpenseCategory
        Private _saveExpense(0 To 20) As ExpenseCategory
        Private _GetHeadFlg As Boolean = False

        Private _HasuAdjustment As Integer = 0

        Private _HimokuAri As Boolean = False

        ''' <summary>
        ''' InitializeComponent must run before any designer control is read or changed.
        ''' </summary>
        Public Sub New()
            InitializeComponent()
        End Sub

        'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ' The check skips cleanup when the designer created no components, and it runs only on
            ' an explicit Dispose, not from the finalizer.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            ' The base call runs in both cases, so the inherited form's resources are still
            ' released.
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace
