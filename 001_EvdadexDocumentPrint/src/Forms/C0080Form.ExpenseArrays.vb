' Keeps the form's working state: arrays of expense categories alongside arrays of cost amounts,
' ratios and adjustments, plus the constructor and disposal. Each ExpenseCategory array has upper
' bound 20, so it holds 21 entries indexed 0 to 20. Each Decimal or Double array has upper bound
' 2, giving three slots, 0 to 2. Construction only runs InitializeComponent, and disposal frees
' the components container before the base form cleans up.
Imports Tortalix.Standard.BaseClass
Imports Evdadex.DocumentPrint.Entities

Namespace Forms
Partial Public Class C0080Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    ''' <summary>
    ''' 経費
    ''' </summary>
    Dim _Expense() As ExpenseCategory = New ExpenseCategory(20) {}
    ''' <summary>
    ''' 最大値
    ''' </summary>
    Dim _MaxExpense() As ExpenseCategory = New ExpenseCategory(20) {}
    ''' <summary>
    ''' 最少値
    ''' </summary>
    Dim _MinExpense() As ExpenseCategory = New ExpenseCategory(20) {}

    ''' <summary>
    ''' 共通費
    ''' </summary>
    Dim _SumKyotuhi() As Decimal = New Decimal(2) {}
    ''' <summary>
    ''' 諸経費
    ''' </summary>
    Dim _SumChokohi() As Decimal = New Decimal(2) {}
    ''' <summary>
    ''' 事業損害
    ''' </summary>
    Dim _SumJigyoSon() As Decimal = New Decimal(2) {}
    ''' <summary>
    ''' 処分費
    ''' </summary>
    Dim _SumSyobunhi() As Decimal = New Decimal(2) {}

    Dim _KyotuSyobun() As Decimal = New Decimal(2) {}
    'Userコントロール表示
    Dim _SyobunKeihi() As Decimal = New Decimal(2) {}
    'Userコントロール表示
    Dim _KyotuKasetu() As Decimal = New Decimal(2) {}
    'Userコントロール表示
    Dim _Kyotu_Hiritu() As Double = New Double(2) {}
    Dim _Kyotu_Ritubun() As Decimal = New Decimal(2) {}
    Dim _Kyotu_Hosei() As Decimal = New Decimal(2) {}

    Dim _GenbaKankyo() As Decimal = New Decimal(2) {}
    'Userコントロール表示
    Dim _Genba_Hiritu() As Double = New Double(2) {}
    Dim _Genba_Ritubun() As Decimal = New Decimal(2) {}
    Dim _SumKasetuhi() As Decimal = New Decimal(2) {}
    Dim _JunKojihi() As Decimal = New Decimal(2) {}

    Dim _GenbaKanri() As Decimal = New Decimal(2) {}
    ''' <summary>
    ''' The ratio arrays are Double while the amounts around them are Decimal, so any arithmetic
    ''' mixing the two needs an explicit conversion.
    ''' </summary>
    Dim _GenKanri_Hiritu() As Double = New Double(2) {}
    Dim _GenKanri_Ritubun() As Decimal = New Decimal(2) {}
    Dim _GenKanri_Hosei() As Decimal = New Decimal(2) {}
    Dim _GenKanri_Jiki() As Decimal = New Decimal(2) {}

    Dim _KojiGenka() As Decimal = New Decimal(2) {}

    Dim _IpanKanrihi() As Decimal = New Decimal(2) {}
    Dim _Ipan_Hiritu() As Double = New Double(2) {}
    Dim _Ipan_Ritubun() As Decimal = New Decimal(2) {}
    'Userコントロール表示
    Dim _Ipan_Cyosei() As Decimal = New Decimal(2) {}
    'Userコントロール表示

    Dim _Keiyaku_Hiritu() As Double = New Double(2) {}
    'Userコントロール表示
    Dim _Keiyaku_Ritubun() As Decimal = New Decimal(2) {}
    ''' <summary>
    ''' Starting at String.Empty instead of Nothing lets string operations run before a value is
    ''' assigned.
    ''' </summary>
    Dim _KeiyakuName As String = String.Empty
    Dim _KojiKakaku() As Decimal = New Decimal(2) {}
    ''' <summary>
    ''' A single scalar, unlike the three-slot arrays around it.
    ''' </summary>
    Dim _YoteiKakaku As Decimal = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer created no components, and it is released
        ' only on an explicit dispose.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs whatever the value of disposing, so the base form always releases its own
        ' resources.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。

End Class
End Namespace
