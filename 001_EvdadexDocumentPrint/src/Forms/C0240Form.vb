' Declares the designer-side half of the C0240Form partial class, which inherits
' ApplicationBaseForm: the fields that hold the form's controls, a set of report and layout
' constants, and one Win32 function import. Every control field is Friend WithEvents, so any
' method of the class whose Handles clause names a field is wired to whatever control that field
' currently holds. The constants are compile-time values, so each use of one is fixed when the
' class is built rather than read at run time. The imported user32 function is Shared and Private,
' so it can be called only from within this class.
Option Explicit On
Option Infer Off

Imports Tortalix.Standard
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.I0019.Services
Imports Evdadex.I0006.Entities
Imports Evdadex.I0006.Definition
Imports Evdadex.Operation
Imports Tortalix.Standard.Data
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Namespace Forms
''' <summary>
''' 工務店請求書
''' </summary>
''' <remarks></remarks>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class C0240Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The control fields run from here to OutputTraderNameCheckBoxEx; because they are WithEvents,
    ''' assigning a new control to one detaches Handles-bound handlers from the old instance and
    ''' attaches them to the new one.
    ''' </summary>
    Friend WithEvents HeaderPanel As Panel
    ''' <summary>
    ''' Six Button fields follow; each is a separate WithEvents variable, so one handler method must
    ''' list every button it serves in its Handles clause.
    ''' </summary>
    Friend WithEvents CloseButton As Button
    Friend WithEvents StandardPriceButton As Button
    Friend WithEvents StandardPrintButton As Button
    Friend WithEvents KojiSelectButton As Button
    Friend WithEvents NewButton As Button
    Friend WithEvents ReferenceButton As Button
    ''' <summary>
    ''' KojiPanel1 and KojiPanel2 are plain Panel fields; the controls declared after them are
    ''' separate fields, and whether a control sits inside a panel depends on where it is added, not
    ''' on the order of these declarations.
    ''' </summary>
    Friend WithEvents KojiPanel1 As Panel
    Friend WithEvents UnitPriceAppYmdLabelEx2 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents KojiNameTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents KojiNbrLabelEx2 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents KojiNbrLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents KojiNameLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents OrderOrganLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents KojiPlaceLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents ConsumptionTaxLabelEx2 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents ConsumptionTaxTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents ConsumptionTaxLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents KojiPlaceTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents UnitPriceAppYmdLabelEx1 As Tortalix.Standard.Controls.LabelEx
    ''' <summary>
    ''' FirstOrChangeComboBoxEx, HosyoComboBoxEx, DispKuraiComboBoxEx, KeisyoComboBoxEx and the two
    ''' Atena combo boxes all share the ComboBoxEx type, so a handler can serve several of them by
    ''' casting its sender to that type.
    ''' </summary>
    Friend WithEvents FirstOrChangeComboBoxEx As Tortalix.Standard.Controls.ComboBoxEx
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
    Friend WithEvents LabelEx1 As Tortalix.Standard.Controls.LabelEx
    ''' <summary>
    ''' TabPage2 is declared before TabPage1, but field order has no effect on tab order; the
    ''' TabControl shows its pages in the order they are added to its TabPages collection.
    ''' </summary>
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents GppeiPanel As Panel
    Friend WithEvents ImageUpLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents AreaCorrectionLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents KosyuLabelEx As Tortalix.Standard.Controls.LabelEx
    ''' <summary>
    ''' PrintGroupBox and KeihiHoseiGroupBox are GroupBox fields; like the panels, they contain only
    ''' the controls that are added to them.
    ''' </summary>
    Friend WithEvents PrintGroupBox As GroupBox
    Friend WithEvents FormatPanel As Panel
    ''' <summary>
    ''' If the two format radio buttons share one parent container, WinForms lets only one of them
    ''' be checked at a time, so unchecking one happens automatically when the other is checked.
    ''' </summary>
    Friend WithEvents FormatRadioButtonEx1 As Tortalix.Standard.Controls.RadioButtonEx
    Friend WithEvents FormatRadioButtonEx2 As Tortalix.Standard.Controls.RadioButtonEx
    Friend WithEvents DispKuraiComboBoxEx As Tortalix.Standard.Controls.ComboBoxEx
    Friend WithEvents TankaRateTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents OwnerNameTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents TraderAdrsTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents TraderNameTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents DispKuraiLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents TankaRateLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents OwnerNameLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents TraderAdrsLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents TraderNameLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents KeisyoComboBoxEx As Tortalix.Standard.Controls.ComboBoxEx
    Friend WithEvents Atena1ComboBoxEx As Tortalix.Standard.Controls.ComboBoxEx
    Friend WithEvents Atena0ComboBoxEx As Tortalix.Standard.Controls.ComboBoxEx
    Friend WithEvents Atena1LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents Atena0LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents FormatLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents KeihiHoseiGroupBox As GroupBox
    Friend WithEvents KeihiHoseiKojiPriceTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents KeihiHoseiIppanTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents KeihiHoseiKojiPriceLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents HasuCheckBoxEx1 As Tortalix.Standard.Controls.CheckBoxEx
    Friend WithEvents KaisuTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents KaisuLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents KaisuLabelEx2 As Tortalix.Standard.Controls.LabelEx
    ''' <summary>
    ''' OutputTraderNameCheckBoxEx is the last control field; any control added to the form must
    ''' also have a field declared here before Handles clauses can refer to it.
    ''' </summary>
    Friend WithEvents OutputTraderNameCheckBoxEx As Tortalix.Standard.Controls.CheckBoxEx

#Region "帳票関連定数、変数"

    ''' <summary>帳票印刷用データセットの名前定数</summary>
    Private Const ReportDataSetName As String = "REPORTDATASET"

    ''' <summary>複数出力の設定値</summary>
    Private Const MultiOutput As Boolean = False

    ''' <summary>フォント名</summary>
    Private Const FontName As String = "ＭＳ 明朝"

    ''' <summary>フォントサイズ</summary>
    Private Const FontSize As Integer = 10

    ''' <summary>注記メッセージ</summary>
    Private Const FRMessage As String = "但し、予定価格が1000万円を超える工事に適用する"

    ''' <summary>ヘッダ項目</summary>
    Private _initData As Evdadex.DocumentPrint.Entities.DocumentPrintEntity

#End Region

#Region "変数"

    '2013.03.25

    '2013.04.17

    '項目値セット用
    'change 20220628 直接工事
    'change end

    ''' <summary>費目数</summary>
    Private Const ListRowNumber As Integer = 25

    ''' <summary>新規工事番号</summary>
    Private Const NewKojiNbr As String = "999"

    ''' <summary>新規事番号用  前払い/出来高の場合に項目Ⅰの工事価格コード80000</summary>
    Private Const Maebarai As String = "40"
    ''' <summary>
    ''' Code "40" of group "F" (HimokuCode.AllF, 運搬費～現場環境改善費): the key of that group's
    ''' total among the common-cost items, shown on grid row 19.
    ''' </summary>
    Private Const AllFTotalCode As String = "40"
    'verup20130315
    ''' <summary>消費税</summary>
    Private Const Shohizei As String = "8"

    '2013.03.27
    'change 20220822
    Private Const Temp As String = "_WK"
    'changeend

    '2013.04.04
    ''' <summary>列</summary>
    Private Const ExpensesCnt As Integer = 10

#End Region

    ''' <summary>
    ''' GetWindowThreadProcessId returns the identifier of the thread that created the given window
    ''' and writes its process identifier into lpdwProcessId. With SetLastError set to True,
    ''' Marshal.GetLastWin32Error can read the failure code after a call returns zero.
    ''' </summary>
    <DllImport("user32.dll", CharSet:=CharSet.Auto, SetLastError:=True)>
    Private Shared Function GetWindowThreadProcessId(ByVal hwnd As Integer, ByRef lpdwProcessId As Integer) As Integer
    End Function

End Class
End Namespace
