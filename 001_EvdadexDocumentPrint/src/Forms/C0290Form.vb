' Holds part of a designer-generated partial form class built on the updater's application base
' form. It declares state that other parts of the class work on: two label controls, a
' construction-area table, an entity holding initial document data, fixed report and layout
' settings, and a native call that finds which thread and process own a window.
Imports Evdadex.Common
Imports Evdadex.Common.Data
Imports Evdadex.Common.Utils

Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Definition

Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class C0290Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in the partial class bind to these labels' events.
    ''' </summary>
    Friend WithEvents KaisuLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents DaiLabelEx2 As Tortalix.Standard.Controls.LabelEx

#Region "変数"
#Region "テーブル、データセット、エンティティ関連"
    ''' <summary>工区テーブル</summary>
    Private construction As DataTable

    ''' <summary> 初期表示用DOCデータ </summary>
    Private _initData As DocumentPrintEntity



#End Region

#End Region

#Region "定数"
    ''' <summary>
    ''' These values are fixed at compile time. Codes that look numeric, such as Maebarai and
    ''' Shohizei, are strings, so any comparison against them is a text comparison.
    ''' </summary>
    Private Const ReportDataSetName As String = "REPORTDATASET"
    Private Const MultiOutput As Boolean = False
    Private Const FontName As String = "ＭＳ 明朝"
    Private Const FontSize As Integer = 10
    Private Const FRMessage As String = "但し、予定価格が1000万円を超える工事に適用する"
    Private Const ListRowNumber As Integer = 25
    Private Const NewKojiNbr As String = "999"
    Private Const Maebarai As String = "40"
    Private Const Shohizei As String = "8"
    ''' <summary>
    ''' Code "40" of group "F" (運搬費～現場環境改善費): the key of that group's total among the
    ''' common-cost items, shown on grid row 19.
    ''' </summary>
    Private Const AllFTotalCode As String = "40"
    Private Const Temp As String = "_WK"
    Private Const ExpensesCnt As Integer = 10
#End Region

#Region "変数"

#End Region

    ''' <summary>
    ''' This is the user32 GetWindowThreadProcessId function. It returns the id of the thread that
    ''' created the window and writes the owning process id into lpdwProcessId through the ByRef
    ''' argument.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("user32.dll", EntryPoint:="GetWindowThreadProcessId", CharSet:=System.Runtime.InteropServices.CharSet.Auto, SetLastError:=True)> _
    Private Shared Function GetWindowThreadProcessId(ByVal hwnd As Integer, ByRef lpdwProcessId As Integer) As Integer
    End Function

End Class
End Namespace
