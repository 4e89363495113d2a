' Two private helpers for the form: one reads a single description from code master data through a
' local data operator, the other formats a Gregorian date string as a Japanese-era date. Lookup
' failures are logged and yield an empty string, while conversion failures are logged and
' rethrown.
Imports System.Globalization
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Logging
Imports Evdadex.Common
Imports Evdadex.Common.DataOperators
Imports Evdadex.Common.Entities

Namespace Forms
    Partial Public Class C0210Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "ファンクション"

        ''' <summary>コードマスタデータからコード説明を取得</summary>
        Private Function GetCodeMasterDataToCode(ByVal ent As CodeDataEntity) As String
            Dim codenm As String = String.Empty

            Dim dt As DataTable = Nothing

            Using op As New CodeDataMasterDataOperator("local")
                Try
                    dt = op.GetCodeDataMasterData(ent, New String() {})
                Catch ex As Exception
                    ' After a failure dt stays Nothing, so the function returns the empty string.
                    Logger.WriteError(ex)
                End Try
            End Using

            If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                Dim ColumnKeyNm As String = "code_key"

                ' Only code ID ZZA01014 reads name1; every other ID reads code_key, and only the
                ' first row is used.
                Select Case ent.CodeId
                    Case "ZZA01014"
                        ColumnKeyNm = "name1"
                End Select
                codenm = dt.Rows(0)(ColumnKeyNm).ToString().Trim()
            End If

            If dt IsNot Nothing Then
                dt.Dispose()
            End If
            dt = Nothing

            Return codenm

        End Function

        ''' <summary>
        ''' 西暦から和暦
        ''' </summary>
        Private Function ChangeWareki(ByVal seireki As String) As String

            Dim ret As String = String.Empty

            Try
                Dim info As CultureInfo = New CultureInfo("ja-JP", True)
                info.DateTimeFormat.Calendar = New JapaneseCalendar()
                ' The input is parsed with the current culture, not info, so "2019/05/01" becomes
                ' 令和01年05月01日.
                ret = DateTime.Parse(seireki.ToString()).ToString("ggyy年MM月dd日", info)
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw ex
            End Try

            Return ret

        End Function

#End Region

    End Class
End Namespace
