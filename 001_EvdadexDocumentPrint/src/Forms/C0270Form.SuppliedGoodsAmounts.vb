' Rewrites the Kingaku1 and Kingaku2 columns of a print row as bracketed, thousands-separated
' whole numbers when the judged expense code exceeds 8, and otherwise leaves the row unchanged.
Imports Evdadex.Common
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Utilities
Imports Tortalix.Standard.Controls
Imports Evdadex.Common.DocumentPrint.ControlUtilities
Imports Evdadex.Operation
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.Common.Entities
Imports Evdadex.DocumentPrint.Operation
Imports Tortalix.Standard.Logging

Namespace Forms
Partial Public Class C0270Form
  Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "Private Method"
    ''' <summary>
    ''' 支給品金額を編集する
    ''' </summary>
  Private Sub EditSikyuHinKingaku(ByVal ent As ConstructionDetailEntity, ByRef editRow As DataRow)
    ' With a judged code of 9 and a Kingaku1 of 1234567, the row gets "( 1,234,567 )"; a code of 8
    ' is left unbracketed. A non-numeric code makes CInt throw.
    Try
      '経費コード　＞　08の場合、括弧が必要
      If CInt(CommonDocumentPrint.JudgeExpensesCode(ent.KeihiKbn)) > 8 Then
        '額
        editRow("Kingaku1") = String.Format("( {0} )", CLng(ent.Kingaku1).ToString("#,##0"))
        '消費税額
        editRow("Kingaku2") = String.Format("( {0} )", CLng(ent.Kingaku2).ToString("#,##0"))
      End If
    Catch ex As Exception
      ' If Kingaku2 fails to convert, Kingaku1 has already been rewritten before the error is
      ' logged and passed on.
      Logger.WriteError(ex)
      Throw ex
    End Try
  End Sub

#End Region

End Class
End Namespace
