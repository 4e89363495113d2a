Imports System.ComponentModel
Imports System.Data.SqlClient
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Entities

Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class C0080Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declares the controls held by C0080Form, a form derived from ApplicationBaseForm. They are
    ''' LabelEx captions, TextBoxEx inputs and one CheckBoxEx, all from Tortalix.Standard.Controls.
    ''' Alongside them sit the form's fixed report, font and layout constants and its entity and
    ''' data-operator fields. Every control field is Friend WithEvents, so other code in the same
    ''' assembly can reach it. Any handler bound through a Handles clause moves to the new instance
    ''' whenever the field is reassigned.
    ''' </summary>
    Friend WithEvents LabelEx9 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents LabelEx8 As Tortalix.Standard.Controls.LabelEx
    ''' <summary>
    ''' Like the other TextBoxEx fields here, this one starts as Nothing until an instance is
    ''' assigned, so reading its Text before then throws NullReferenceException.
    ''' </summary>
    Friend WithEvents KeihiGaiTumiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents LabelEx7 As Tortalix.Standard.Controls.LabelEx
    ''' <summary>
    ''' The Yen labels are plain LabelEx fields and are numbered 7, 15, 16 and 17 in these
    ''' declarations, so the numbering does not run in sequence.
    ''' </summary>
    Friend WithEvents Yen17LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents Yen16LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents Yen15LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents SikyuTaTumiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents SikyuTaTumiLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents IkkatuKeijoTumiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents GenGaiTumiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents SyobunTumiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents IkkatuKeijoTumiLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents GenGaiTumiLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents SyobunTumiLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents SonotaTumiLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents Yen7LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents KyotuTaiGaiTyokuLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents TaiyoTyokuTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    ''' <summary>
    ''' This is the only CheckBoxEx among these fields, and as a WithEvents field, assigning a new
    ''' instance detaches Handles-bound handlers from the old one.
    ''' </summary>
    Friend WithEvents PriceRoundUpCheckBoxEx1 As Tortalix.Standard.Controls.CheckBoxEx
    Friend WithEvents CpcLumpLabelEx As Tortalix.Standard.Controls.LabelEx

    ''' <summary>帳票表示用レポートデータセット名</summary>
    Private Const ReportDataSetName As String = "REPORTDATASET"

    ''' <summary>複数帳票を同時に出力するかどうか</summary>
    ''' <remarks>一覧表に対する指定(一覧表の場合のみTrueになる可能性あり)</remarks>
    Private Const MultiOutput As Boolean = False

    ''' <summary>フォント名</summary>
    Private Const FontName As String = "ＭＳ 明朝"

    ''' <summary>Slot of _Expense that gathers slots 2 to 8 (準備費～現場環境改善費)</summary>
    Private Const CombinedSlot As Integer = 10

    ''' <summary>調整用文字列</summary>
    ''' <remarks>出力位置微調整用</remarks>
    Private Const Adjust As String = "          "

    ''' <summary>シート名（設定シート）</summary>
    Private Const ConfigSheetName As String = "Config"

#Region "フィールド"
    ''' <summary>
    ''' Shares the DocumentPrintEntity type with _Header, so the two are told apart only by which
    ''' field holds them. Both start as Nothing and must be assigned before their members are read.
    ''' </summary>
    Private _initData As DocumentPrintEntity                       '受領書ヘッダーエンティティ（初期設定データ取得用）
    Private _Header As DocumentPrintEntity                         '見積書ヘッダーエンティティ
    ''' <summary>
    ''' This is a single Decimal rather than a per-year array. It starts at zero, so if it is never
    ''' set it reads as 0 instead of failing.
    ''' </summary>
    Private _YoteiKingaku As Decimal                               '対象工事予定金額（比較結果）


    ''' <summary>
    ''' This is Nothing until assigned, and any call through it before then throws
    ''' NullReferenceException.
    ''' </summary>
    Private _dop As ExpenseRateDataOperator

#End Region
End Class
End Namespace
