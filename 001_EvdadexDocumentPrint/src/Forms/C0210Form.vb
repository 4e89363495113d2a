' Declares part of a form class: the controls its other code works with, and the state and text
' constants it keeps between calls. The controls include labels, text boxes, check boxes, buttons,
' grid columns and a context menu with row-editing items. Every control field is declared
' WithEvents, so event handlers declared with Handles can bind to it. The state consists of two
' document print entities, a Double rate, a detail DataTable and an undo counter, all private to
' the form instance.
Imports System.Data.SqlClient
Imports Tortalix.Standard
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Forms
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.Common.Forms
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Operation
Imports Evdadex.Utilities
Imports ApplicationException = Tortalix.Standard.BaseClass.ApplicationException

Namespace Forms

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Public Class C0210Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

        'Windows フォーム デザイナで必要です。
        Private components As System.ComponentModel.IContainer

        ''' <summary>
        ''' WithEvents fields start as Nothing and are filled when the designer's initialization
        ''' runs, so handlers bound through Handles receive no events until then.
        ''' </summary>
        Friend WithEvents TyokuAllCLabelEx As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents Yen36LabelEx As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents CodeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
        Friend WithEvents KosyuNameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
        Friend WithEvents KakakuKankoTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
        Friend WithEvents TankaTekiyoTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
        ''' <summary>
        ''' Assigning a new object to any WithEvents field detaches the Handles-bound handlers from
        ''' the old object and attaches them to the new one.
        ''' </summary>
        Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
        Friend WithEvents UndoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents InsertRowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents DeleteRowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents PastedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents PastLineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents LevelUpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents LevelDownToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents DeleteToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
        ''' <summary>
        ''' Renaming a grid column field breaks every Handles clause and any code that refers to
        ''' this field by name, so such references must change along with it.
        ''' </summary>
        Friend WithEvents KojiNbrColumn As System.Windows.Forms.DataGridViewTextBoxColumn
        Friend WithEvents KoujiNameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
        Friend WithEvents NoColumn As System.Windows.Forms.DataGridViewTextBoxColumn
        Friend WithEvents BL1Column As System.Windows.Forms.DataGridViewTextBoxColumn
        Friend WithEvents NameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
        Friend WithEvents PriceColumn As System.Windows.Forms.DataGridViewTextBoxColumn
        ''' <summary>
        ''' ID, DispFlag and UNDO are grid column fields like the ones above, and the same binding
        ''' and renaming rules apply to them.
        ''' </summary>
        Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn
        Friend WithEvents DispFlag As System.Windows.Forms.DataGridViewTextBoxColumn
        Friend WithEvents UNDO As System.Windows.Forms.DataGridViewTextBoxColumn
        ''' <summary>
        ''' Check box state is read only where form code accesses it, so nothing here sets a default
        ''' checked value.
        ''' </summary>
        Friend WithEvents OutputTraderNameCheckBoxEx As Tortalix.Standard.Controls.CheckBoxEx
        Friend WithEvents DelAtena1 As System.Windows.Forms.Button
        Friend WithEvents DelAtena0 As System.Windows.Forms.Button
        Friend WithEvents HasuCheckBoxEx1 As Tortalix.Standard.Controls.CheckBoxEx

#Region "変数定義"

#Region "スクリプト変数定義"

        ''' <summary>初期表示データ保持用</summary>
        Dim _initData As Entities.DocumentPrintEntity
        ''' <summary>
        ''' Has the same entity type as _initData but is a separate field, so assigning one leaves
        ''' the other unchanged.
        ''' </summary>
        Dim _Header As Entities.DocumentPrintEntity

        ''' <summary>企業情報保持用</summary>
        Private _TankaRitu As Double

        ''' <summary>
        ''' Stays Nothing until it is assigned, so reading rows from it before then raises
        ''' NullReferenceException.
        ''' </summary>
        Dim _DetailData As DataTable

        ''' <summary>
        ''' Starts at zero for each new form instance, because Integer fields default to zero.
        ''' </summary>
        Dim _UndoNo As Integer

#End Region

#Region "見積書計算様変数"

        '工事価格の内訳
        ''' <summary>経費部</summary>
#Region "経費部"
#End Region

        ''' <summary>数量部</summary>
#Region "数量部"
#End Region

        ''' <summary>販売価格</summary>
#Region "販売価格"
#End Region

#End Region

#Region "経費項目"

#End Region

#Region "保存時の計算時に使用"

#End Region


#Region "帳票出力"

        ''' <summary>レポートデータセット名</summary>
        Const ReportDataSetName As String = "REPORTDATASET"

        '' 添付ファイルのフォント名、サイズをFoxitPDFPrinterに設定する
        ''' <summary>フォント名</summary>
        Const FontName As String = "ＭＳ 明朝"

        ''' <summary>見積書(本体)</summary>
        ''' <remarks>見積書(本体)アジャスト</remarks>
        Const Adjust As String = "          "

        ''' <summary>代表取締役</summary>
        Const Daihyo As String = "代表取締役"
        ''' <summary>代理人</summary>
        Const Dairi As String = "代　理　人"
#End Region

#End Region

    End Class
End Namespace
