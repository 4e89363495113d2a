Imports System.Configuration

Namespace Global.Evdadex.Common

    ''' <summary>
    ''' 実行環境情報(両アプリケーション共通)
    ''' </summary>
    ''' <remarks>設定値は App.config の appSettings から取得する</remarks>
    Public NotInheritable Class EvdadexEnvironment

        ''' <summary>
        ''' The private constructor stops instances from being created, so every member is reached
        ''' through the class name.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>クラウド(サーバ)DBの接続文字列名</summary>
        Public Shared ReadOnly Property CloudDatabaseConnectionName As String
            Get
                ' The setting is read on each access, not cached, so it returns Nothing when the
                ' key is missing from appSettings.
                Return ConfigurationManager.AppSettings("CloudDatabaseConnectionName")
            End Get
        End Property

        ''' <summary>ログインユーザーID(認証時に設定)</summary>
        Public Shared Property LoginUserId As String = String.Empty

        ''' <summary>検証環境か</summary>
        Public Shared ReadOnly Property IsVerifyEnvionment As Boolean
            Get
                Dim value As String = ConfigurationManager.AppSettings("IsVerifyEnvionment")
                ' A missing key gives False. A present value must parse as "True" or "False" in
                ' any letter case, or Boolean.Parse throws a FormatException to whoever reads the
                ' property.
                Return value IsNot Nothing AndAlso Boolean.Parse(value)
            End Get
        End Property

        ''' <summary>基準都道府県コード</summary>
        Public Shared ReadOnly Property BasePrefecturesCode As String
            Get
                ' The raw appSettings string is returned without validation, and it is Nothing
                ' when the key is absent.
                Return ConfigurationManager.AppSettings("BasePrefecturesCode")
            End Get
        End Property

    End Class

End Namespace
