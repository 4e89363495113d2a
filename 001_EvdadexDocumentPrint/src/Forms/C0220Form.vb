' Partial definition of a Windows Forms window built on the application's base form, holding the
' control fields the designer wires up, a data entity field, and construction and disposal logic.
' The constructor initializes the base form and then builds the controls, and Dispose releases the
' component container before handing off to the base class.
Imports System.Data.SqlClient
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Processors
Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class C0220Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend scope lets other code in the same assembly reach these controls, and WithEvents lets
    ''' methods declared with Handles clauses receive their events; assigning a new control to one
    ''' of these fields moves those handlers to the new instance automatically.
    ''' </summary>
    Friend WithEvents FormatLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents KojiPanel3 As Panel
    Friend WithEvents SignDigitLabelEx2 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents SingDigitLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents ExpensesLabelEx2 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents ExpensesTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents ExpensesLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents AreaCorrectionComboBoxEx As Tortalix.Standard.Controls.ComboBoxEx
    Friend WithEvents AreaCorrectionLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents RinsetuKojiExpTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents RinsetuKojiExpLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents ImageUpLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents RinsetuKojiHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents ImageUpComboBoxEx As Tortalix.Standard.Controls.ComboBoxEx
    Friend WithEvents RinsetuKojiHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents RinsetuKojiHiLabelEx2 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents MarumePanel As Panel
    Friend WithEvents FormatPanel As Panel
    Friend WithEvents KojiPanel2 As Panel
    Friend WithEvents PriceRoundUpCheckBoxEx1 As Tortalix.Standard.Controls.CheckBoxEx
    Friend WithEvents TeichoHeightTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents TeichoHeightLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents HosyoComboBoxEx As Tortalix.Standard.Controls.ComboBoxEx
    Friend WithEvents HosyoLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents BeforPayLateLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents BeforPayRateTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents BeforPayRateLabelEx2 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents JikiHoseiLabelEx2 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents JikiHoseiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents JikiHoseiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents KojiPanel0 As Panel
    Friend WithEvents OwnerNameComboBoxEx1 As Tortalix.Standard.Controls.ComboBoxEx
    Friend WithEvents TeichoHeightLabelEx2 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents WaterGroupBox1 As GroupBox
    Friend WithEvents ImageUpRadioButtonEx As Tortalix.Standard.Controls.RadioButtonEx
    Friend WithEvents ImageUpRadioButtonEx1 As Tortalix.Standard.Controls.RadioButtonEx
    Friend WithEvents HasuCheckBoxEx1 As Tortalix.Standard.Controls.CheckBoxEx
    Friend WithEvents HasuComboBoxEx1 As Tortalix.Standard.Controls.ComboBoxEx
    Friend WithEvents HasuLabelEx1 As Tortalix.Standard.Controls.LabelEx

    ''' <summary>
    ''' データエンティティ
    ''' </summary>
    Private _initData As DocumentPrintEntity = Nothing


    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New()

        ' The base form constructor must run first so the inherited form state exists before
        ' InitializeComponent creates and configures the controls on it.
        MyBase.New

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on an explicit Dispose call (disposing True) and only
        ' when components were registered; on the finalizer path (disposing False) managed objects
        ' are left alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call sits outside the If so the inherited form releases its own resources on
        ' both the explicit and the finalizer path.
        MyBase.Dispose(disposing)
    End Sub


#Region "コントロールイベント"

#End Region

#Region "ヘルパーメソッド"

#End Region

End Class
End Namespace
