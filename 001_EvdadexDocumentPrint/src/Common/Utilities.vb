Imports System.Configuration
Imports System.IO
Imports Tortalix.Standard.BaseClass.DataOperation
Imports Evdadex.Common.DataOperators

Namespace Global.Evdadex.Common

    ''' <summary>
    ''' 共通処理
    ''' </summary>
    Public Module Utilities

        ''' <summary>帳票テンプレートの格納フォルダ（App.config の appSettings キー）</summary>
        Private Const ReportTemplateDirectoryKey As String = "ReportTemplateDirectory"

        ''' <summary>帳票の出力フォルダ（App.config の appSettings キー）</summary>
        Private Const ReportOutputDirectoryKey As String = "ReportOutputDirectory"

        ''' <summary>
        ''' 帳票テンプレートのパスを作成する
        ''' </summary>
        ''' <param name="fileName">テンプレートのファイル名</param>
        ''' <returns>テンプレートのフルパス</returns>
        Public Function MakeReportTemplatePath(ByVal fileName As String) As String
            ' The template folder comes from the ReportTemplateDirectory setting, or "Templates"
            ' under the application folder if it is not set.
            Return Path.Combine(GetDirectorySetting(ReportTemplateDirectoryKey, "Templates"), fileName)
        End Function

        ''' <summary>
        ''' 帳票の出力先（出力フォルダ\工事番号\帳票名.xlsx）を作成する。フォルダがなければ作る。
        ''' </summary>
        ''' <param name="constructionNumber">工事番号（フォルダ名）</param>
        ''' <param name="reportName">帳票名（拡張子なし）</param>
        ''' <returns>出力ファイルのフルパス</returns>
        Public Function MakeOutputReportDirectory(ByVal constructionNumber As String, ByVal reportName As String) As String
            ' Each construction number gets its own subfolder under the output folder, and the
            ' construction number is used as given for the folder name.
            Dim directory As String = Path.Combine(GetDirectorySetting(ReportOutputDirectoryKey, "Output"), constructionNumber)
            ' CreateDirectory also creates any missing parent folders, so a fresh output root
            ' needs no separate step.
            If Not IO.Directory.Exists(directory) Then
                IO.Directory.CreateDirectory(directory)
            End If
            ' The ".xlsx" extension is always added, so reportName must not include one.
            Return Path.Combine(directory, reportName & ".xlsx")
        End Function

        ''' <summary>
        ''' 共通コードのマスタ種別（先頭の英字 M,R,D,H,U,Z,T,N,S,P,C …）を取得する
        ''' </summary>
        ''' <param name="commonCode">共通コード</param>
        ''' <param name="ignoreCase">True:小文字のコードも大文字の種別で返す</param>
        ''' <returns>マスタ種別（コードが空なら空文字）</returns>
        Public Function GetMasterTypeOfCommonCode(ByVal commonCode As String, ByVal ignoreCase As Boolean) As String
            If String.IsNullOrEmpty(commonCode) Then Return String.Empty

            ' Only the first character after trimming is returned, e.g. " m01" gives "m", or "M"
            ' when ignoreCase is True. A code of only spaces trims to empty, so Math.Min gives
            ' length 0 and the result is empty.
            Dim masterType As String = commonCode.Trim().Substring(0, Math.Min(1, commonCode.Trim().Length))
            If ignoreCase Then
                masterType = masterType.ToUpperInvariant()
            End If
            Return masterType
        End Function

        ''' <summary>
        ''' ユーザー単価の単価種別を取得する
        ''' </summary>
        ''' <param name="workKbn">作業区分</param>
        ''' <param name="koujiNbr">工事番号</param>
        ''' <param name="commonCode">ユーザー共通コード</param>
        ''' <returns>単価種別（登録がなければ None）</returns>
        Public Function GetUserUnitPriceType(ByVal workKbn As String, ByVal koujiNbr As String, ByVal commonCode As String) As UserCommonCodeDataTypes
            ' A new operator on the "local" connection is used for the single lookup and disposed
            ' afterwards.
            Using dop As New UserPriceDataOperator("local")
                Return dop.GetUserUnitPriceType(workKbn, koujiNbr, commonCode)
            End Using
        End Function

        ''' <summary>
        ''' ユーザー単価の単価種別を取得する（呼出し元の接続を使う）
        ''' </summary>
        ''' <param name="dop">データオペレーター</param>
        ''' <param name="workKbn">作業区分</param>
        ''' <param name="koujiNbr">工事番号</param>
        ''' <param name="commonCode">ユーザー共通コード</param>
        ''' <returns>単価種別（登録がなければ None）</returns>
        Public Function GetUserUnitPriceType(ByVal dop As DataOperator, ByVal workKbn As String, ByVal koujiNbr As String, ByVal commonCode As String) As UserCommonCodeDataTypes
            ' The wrapper is disposed after the call, while the caller's operator is left for the
            ' caller to manage.
            Using userPriceDop As New UserPriceDataOperator(dop)
                Return userPriceDop.GetUserUnitPriceType(workKbn, koujiNbr, commonCode)
            End Using
        End Function

        ''' <summary>
        ''' 補正係数マスタの適用日を取得する（単価適用年月日。未設定なら経費の適用年度の 4/1）
        ''' </summary>
        ''' <param name="unitPriceApplyDate">単価適用年月日 yyyy/MM/dd</param>
        ''' <param name="expensesAppliedYears">経費の適用年度</param>
        ''' <returns>適用日 yyyy/MM/dd</returns>
        Public Function GetApplyDate(ByVal unitPriceApplyDate As String, ByVal expensesAppliedYears As Integer) As String
            ' A non-empty date is returned as it is, with no check of its format.
            If Not String.IsNullOrEmpty(unitPriceApplyDate) Then
                Return unitPriceApplyDate
            End If
            ' For example, year 2023 gives "2023/04/01". The escaped slash stays a literal "/"
            ' whatever the culture, and a year outside 1 to 9999 throws.
            Return New Date(expensesAppliedYears, 4, 1).ToString("yyyy\/MM\/dd")
        End Function

        ''' <summary>
        ''' フォルダ設定を取得する（未設定なら既定フォルダ名。相対パスはアプリケーションフォルダ配下）
        ''' </summary>
        Private Function GetDirectorySetting(ByVal key As String, ByVal defaultFolderName As String) As String
            ' A missing key or an empty value falls back to the default folder name.
            Dim directory As String = ConfigurationManager.AppSettings(key)
            If String.IsNullOrEmpty(directory) Then
                directory = defaultFolderName
            End If
            ' 相対パスはアプリケーションフォルダから
            Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, directory)
        End Function

    End Module

End Namespace
