' Declares the working state of a report form and builds it: the form constructor and the disposal
' logic. The state includes cost tables for direct construction costs and common temporary
' construction costs, kept as parallel sets with suffixes S, F, N and T. The report copies split
' each table into variants 1 and 2. Every collection and entity is created by field initializers,
' so each new form instance starts with empty tables, zero amounts and rates of 1.0.
Imports Evdadex.LogicLayer
Imports Tortalix.Framework.Data
Imports Tortalix.Framework.BaseClass
Imports Tortalix.Framework.DataAccess
Imports Tortalix.Framework.Convert
Imports System.Transactions
Imports Evdadex.Form
Imports Tortalix.Framework.Environment
Imports Tortalix.Framework.Text
Imports Evdadex.DocumentPrint.Definition.DocumentPrintDefinition
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.Common.DocumentPrint.Entities
Imports Evdadex.Common.DocumentPrint.ExpensesBasic

Namespace Forms

    Partial Public Class C0270Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

        'Windows フォーム デザイナーで必要です。

        '初期データ

        Private _baseParameter As New Entities.DocumentPrintEntity
        '帳票区分
        Private _reportKbn As Integer = 0

        '直接工事費データ項目件数
        Private _directConstructionDataCnt As Integer = 0

        '共通仮設費 施工依頼書表示フラグ
        Private _commonTemporaryConstructionEx As Boolean = False

        ''' <summary>
        ''' Created empty here and filled nowhere in this part, so any code reading it must first
        ''' load tables into it.
        ''' </summary>
        Private reportData As New DataSet()

        Private _keihiList As New KeihiList

        '直接工事費
        '実行予算（運搬費含む）
        Private _directConstructionCostsS1 As New System.Collections.Hashtable
        ''' <summary>
        ''' These direct-cost tables are untyped Hashtables, so keys and values are Object and need
        ''' casting on read. A lookup of a missing key returns Nothing instead of throwing.
        ''' </summary>
        Private _directConstructionCostsF1 As New System.Collections.Hashtable
        Private _directConstructionCostsN1 As New System.Collections.Hashtable
        Private _directConstructionCostsT1 As New System.Collections.Hashtable

        '共通仮設費
        '実行予算（運搬費含む）
        Private _commonTemporaryConstructionS1 As New Dic3(Of String, String, Decimal)
        ''' <summary>
        ''' The common-cost counterparts use the generic Dic3 typed with String, String and Decimal.
        ''' Code that moves amounts between direct and common tables therefore cannot treat the two
        ''' families the same way.
        ''' </summary>
        Private _commonTemporaryConstructionF1 As New Dic3(Of String, String, Decimal)
        Private _commonTemporaryConstructionN1 As New Dic3(Of String, String, Decimal)
        Private _commonTemporaryConstructionT1 As New Dic3(Of String, String, Decimal)

        '直接工事費
        '実行予算（運搬費含む）対象本数
        Private _directConstructionCostsS2 As New System.Collections.Hashtable
        ''' <summary>
        ''' The second set (count variant) mirrors the first set key for key in shape but is a
        ''' separate instance. Changing one never changes the other.
        ''' </summary>
        Private _directConstructionCostsF2 As New System.Collections.Hashtable
        Private _directConstructionCostsN2 As New System.Collections.Hashtable
        Private _directConstructionCostsT2 As New System.Collections.Hashtable

        '共通仮設費
        '実行予算（運搬費含む）対象本数
        Private _commonTemporaryConstructionS2 As New Dic3(Of String, String, Decimal)
        Private _commonTemporaryConstructionF2 As New Dic3(Of String, String, Decimal)
        Private _commonTemporaryConstructionN2 As New Dic3(Of String, String, Decimal)
        Private _commonTemporaryConstructionT2 As New Dic3(Of String, String, Decimal)

        '直接工事費
        '実行予算（運搬費含む）発錠(KP)
        Private _reportDirectConstructionCostsS1 As New System.Collections.Hashtable
        ''' <summary>
        ''' Each report suffix gets its own pair of tables, numbered 1 and 2, matching the two
        ''' working sets above.
        ''' </summary>
        Private _reportDirectConstructionCostsS2 As New System.Collections.Hashtable

        '共通仮設費
        '実行予算（運搬費含む）発錠(KP)
        Private _reportCommonTemporaryConstructionS1 As New Dic3(Of String, String, Decimal)
        Private _reportCommonTemporaryConstructionS2 As New Dic3(Of String, String, Decimal)

        '直接工事費
        '実行予算（運搬費含む）発錠(CIP)
        Private _reportDirectConstructionCostsF1 As New System.Collections.Hashtable
        Private _reportDirectConstructionCostsF2 As New System.Collections.Hashtable

        '共通仮設費
        '実行予算（運搬費含む）発錠(CIP)
        Private _reportCommonTemporaryConstructionF1 As New Dic3(Of String, String, Decimal)
        Private _reportCommonTemporaryConstructionF2 As New Dic3(Of String, String, Decimal)

        '直接工事費
        '実行予算（運搬費含む）発錠(他工種)
        Private _reportDirectConstructionCostsN1 As New System.Collections.Hashtable
        ''' <summary>
        ''' Both N and T suffixes fall under the same heading as separate tables, unlike the
        ''' single-suffix groups before them.
        ''' </summary>
        Private _reportDirectConstructionCostsN2 As New System.Collections.Hashtable
        Private _reportDirectConstructionCostsT1 As New System.Collections.Hashtable
        Private _reportDirectConstructionCostsT2 As New System.Collections.Hashtable

        '共通仮設費
        '実行予算（運搬費含む）発錠(他工種)
        Private _reportCommonTemporaryConstructionN1 As New Dic3(Of String, String, Decimal)
        Private _reportCommonTemporaryConstructionN2 As New Dic3(Of String, String, Decimal)
        Private _reportCommonTemporaryConstructionT1 As New Dic3(Of String, String, Decimal)
        Private _reportCommonTemporaryConstructionT2 As New Dic3(Of String, String, Decimal)


        '共通仮設費一覧の発錠
        Private _wkReportCommonTemporaryConstruction As New Dic3(Of String, String, Decimal)

        '雑費基本額
        '内訳書
        Private _workExpensesBasic As New Entities.DocumentPrintEntity

        '直接工事費 全発錠(杭のみ)
        '実行予算（運搬費含む）Fixed
        Private _workAllChoku1 As New System.Collections.Hashtable

        ' 直接工事費 
        Private _workExpensesDirect1 As New Dic3(Of String, String, Decimal)

        '共通仮設費 一覧
        Private _workExpensesCommon1 As New Dic3(Of String, String, Decimal)

        '直接工事費 表示
        Private _dispExpensesDirect As New Dic3(Of String, String, Decimal)

        '共通仮設費 表示
        Private _dispExpensesCommon As New Dic3(Of String, String, Decimal)

        '落札率
        Private _rakusatuRate As Double = 1.0
        ''' <summary>
        ''' Both rates start at 1.0 rather than 0, so before a real rate is assigned, an amount
        ''' multiplied by either one stays unchanged instead of collapsing to zero.
        ''' </summary>
        Private _rakusatuRate1 As Double = 1.0

        '予定金額1
        Private _yoteiKingaku1 As Decimal = 0

        '落札金額1
        Private _rakusatuKingaku1 As Decimal = 0

        Private _calckeihiList As New Definition.DocumentPrintDefinition.CalcKeihiList

        Private _himokuList As New Himoku

        '雑費コード(調査設計)
        Private ReadOnly SundryExpensesCodeALL As String() = {"Z00000000000110", "Z00000000000210", "Z00000000000310", "Z00000000000710",
            "Z00000000001010", "Z00000000002010", "Z00000000003010", "Z00000000004010", "Z00000000005010"}

        ''' <summary>
        ''' In Visual Basic, field initializers run before the rest of this constructor body. All
        ''' the collections above therefore already exist when InitializeComponent builds the
        ''' controls.
        ''' </summary>
        Public Sub New()
            InitializeComponent()
        End Sub

        'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ' Managed components are released only on an explicit Dispose, not during
            ' finalization. The null check covers forms whose designer created no component
            ' container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            ' The base form is always given its chance to clean up, whichever path ran above.
            MyBase.Dispose(disposing)
        End Sub

    End Class
End Namespace
