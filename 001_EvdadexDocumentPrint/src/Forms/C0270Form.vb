Option Strict On

Imports Tortalix.Standard
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Common

Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class C0270Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declares the label and text-box controls of a form derived from ApplicationBaseForm, along
    ''' with constants for a report dataset name, a font and a caption, and fields holding initial
    ''' DocumentPrintEntity data and a DataTable. The controls fall into First and Sek sets, each
    ''' split into Other and Jigyo groups, and a label pairs with the text box that shares its stem,
    ''' such as GenbaKanriHi. Because each field is WithEvents, a handler that names a field with
    ''' Handles stays attached to whichever control is assigned to that field. The class carries the
    ''' DesignerGenerated attribute, so hand edits to these declarations can be overwritten when the
    ''' designer regenerates the class.
    ''' </summary>
    Friend WithEvents FirstOtherGenbaKanriHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents FirstOtherShobunHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents FirstOtherSummaryLabelEx1 As Tortalix.Standard.Controls.LabelEx
    ''' <summary>
    ''' The First Other group has six text boxes, but only three labels are declared here
    ''' (GenbaKanriHi, ShobunHi and Summary), so IkkatuKeijyo, ShikyuHinHiOther and KeihiGai have no
    ''' label field in this set.
    ''' </summary>
    Friend WithEvents FirstOtherIkkatuKeijyoTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    ''' <summary>
    ''' The text box name ends in ShikyuHinHiOther, while the Sek label is ShikyuHinHiLabelEx1, so a
    ''' search for one stem will not find the other.
    ''' </summary>
    Friend WithEvents FirstOtherShikyuHinHiOtherTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents FirstOtherKeihiGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents FirstOtherGenbaKanriHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents FirstOtherShobunHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents FirstOtherSummaryTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    ''' <summary>
    ''' The First Jigyo group is four label and text box pairs (Sikyu, KeihiGai, GenIppanGai and
    ''' SonshituBoushiShisetuHi), declared one pair after another.
    ''' </summary>
    Friend WithEvents FirstJigyoSikyuLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents FirstJigyoSikyuTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents FirstJigyoKeihiGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents FirstJigyoKeihiGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents FirstJigyoGenIppanGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents FirstJigyoGenIppanGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents FirstJigyoSonshituBoushiShisetuHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents FirstJigyoSonshituBoushiShisetuHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    ''' <summary>
    ''' Unlike the First Other group, the Sek Other group declares a label for each of its six text
    ''' boxes, and the labels come first in the same order as the text boxes that follow.
    ''' </summary>
    Friend WithEvents SekOtherIkkatuKeijyoLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents SekOtherShikyuHinHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents SekOtherKeihiGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents SekOtherGenbaKanriHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents SekOtherShobunHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents SekOtherSummaryLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents SekOtherIkkatuKeijyoTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    ''' <summary>
    ''' This follows the First set's naming with the extra Other, so code that handles both sets can
    ''' swap the First and Sek prefixes and otherwise keep the same name.
    ''' </summary>
    Friend WithEvents SekOtherShikyuHinHiOtherTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents SekOtherKeihiGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents SekOtherGenbaKanriHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents SekOtherShobunHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents SekOtherSummaryTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    ''' <summary>
    ''' The Sek Jigyo group mirrors the First Jigyo group's four pairs and their order.
    ''' </summary>
    Friend WithEvents SekJigyoSikyuLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents SekJigyoSikyuTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents SekJigyoKeihiGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents SekJigyoKeihiGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    ''' <summary>
    ''' This label ends in Ex2 where every other label ends in Ex1, so code that builds or looks up
    ''' control names from the stem must handle this case separately.
    ''' </summary>
    Friend WithEvents SekJigyoGenIppanGaiLabelEx2 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents SekJigyoGenIppanGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents SekJigyoSonshituBoushiShisetuHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents SekJigyoSonshituBoushiShisetuHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    ''' <summary>
    ''' This text box stands alone: it has no First or Sek prefix and no matching label field.
    ''' </summary>
    Friend WithEvents KaisuTextBoxEx As Tortalix.Standard.Controls.TextBoxEx

    '---------------------------------------------------------------------------
    ' アプリケーション定数
    '---------------------------------------------------------------------------
#Region "アプリケーション定数"

    ''' <summary>レポートデータセット</summary>
    Private Const ReportDataSetName As String = "REPORTDATASET"
    ''' <summary>フォント名</summary>
    Private Const FontName As String = "ＭＳ 明朝"
    ''' <summary>フォントサイズ</summary>
    Private Const FontSize As Integer = 10

    ''' <summary>
    ''' The caption says that in each printed pair the upper row is the original (当初) figure and the
    ''' lower row the revised (変更) one. If the order in which the two rows are written changes, this
    ''' text has to change with it, or the printout will label its rows the wrong way round.
    ''' </summary>
    Private Const Setumei As String = "上段：当初　" & "下段：変更"

    ''' <summary>複数回出力を行うならTrue</summary>
    Private Const MultiOutput As Boolean = False

#End Region

    ''' <summary>外部参照から見た場合の初期データ(工事情報など)</summary>
    Private _initData As DocumentPrintEntity


    '' 2019/08/07 ver300 変更不具合修正対応（事務局）・抽出データの取り違え Start
    ' 2019/08/07 ver300 変更不具合修正対応（事務局）・抽出データの取り違え End


    Dim construction As System.Data.DataTable


    '2019/07/16 経費の明細合計計算のため追加 start
    '2019/07/16 経費の明細合計計算のため追加 end


    ' ''' <summary>共通仮設工事費計算データ</summary>

    '' 2019/08/07 ver300 変更不具合修正対応（事務局）・抽出データの取り違え End

    ' ''' <summary>共通仮設工事費計算データ</summary>

    ''当初 初行//

    ' ''' <summary>共通仮設工事費計算データ</summary>

    ''変更 2行//

    ' ''' <summary>共通仮設工事費計算データ</summary>

    ' ''' <summary>共通仮設工事費計算データ</summary>

    ''結果を一時的に保持



    'Ver3.32 元請様の直接工事費が16円異なる件

    ''2019/07/16 経費の明細合計計算のため追加 start
    '2019/07/16 経費の明細合計計算のため追加 end

End Class
End Namespace
