' Authenticates an account against the local user master table ma_user and, on success, installs a
' UserPrincipal as My.User.CurrentPrincipal and records the account in
' EvdadexEnvironment.LoginUserId. BatchAuthenticate and the first step of Authenticate look the
' account up by ID through PerformAuthenticate, which calls GetAccountInformation. Authenticate
' then falls back to the login dialog type it was given, opened through TransferForms.OpenDialog.
' On failure the principal is cleared and an error is logged. LoginEntity carries the account
' fields between the lookup, the dialog and the principal.
Imports System.Data.SqlClient
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Tortalix.Standard.BaseClass.DataOperation
Imports Tortalix.Standard.Data
Namespace Security
    Public Class Authenticator
        ''' <summary>
        ''' Every property starts as String.Empty, so a freshly created entity never reports Nothing
        ''' for any field.
        ''' </summary>
        Public Class LoginEntity
            Private _account As String = String.Empty
            Private _password As String = String.Empty
            Private _accountPermissions As String = String.Empty
            Private _userName As String = String.Empty

            Public Property Account() As String
                Get
                    Return _account
                End Get
                Set(ByVal value As String)
                    _account = value
                End Set
            End Property

            Public Property Password() As String
                Get
                    Return _password
                End Get
                Set(ByVal value As String)
                    _password = value
                End Set
            End Property

            Public Property AccountPermissions() As String
                Get
                    Return _accountPermissions
                End Get
                Set(ByVal value As String)
                    _accountPermissions = value
                End Set
            End Property

            Public Property UserName() As String
                Get
                    Return _userName
                End Get
                Set(ByVal value As String)
                    _userName = value
                End Set
            End Property

            Public Property ContractId As String = String.Empty

            Public Property LicenseNumber As String = String.Empty
        End Class
        ''' <summary>
        ''' GetAccountInformation starts from DataNotFound and never returns None;
        ''' PerformAuthenticate treats every value other than Ok as a failed login.
        ''' </summary>
        Public Enum AuthenticatorResults
            None = -1
            Ok = 0
            DataNotFound = 1
            PasswordMismatch = 2
        End Enum
#Region " プロパティー "


#End Region

#Region " コンストラクタ "

        Public Sub New()

        End Sub

#End Region

#Region " メソッド群 "

        ''' <summary>
        ''' バッチ起動時認証
        ''' </summary>
        ''' <param name="accountId"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function BatchAuthenticate(ByVal accountId As String) As Boolean
            Dim result As Boolean = False
            Dim userData As LoginEntity = Nothing
            Try
                ' Only an empty ID is rejected before the lookup; the check calls Equals on
                ' accountId, so the argument must not be Nothing.
                If accountId.Equals(String.Empty) Then
                    Return result
                End If
                ' PerformAuthenticate passes a Nothing entity to the lookup, so no password is
                ' compared here; the account only has to exist in ma_user.
                result = PerformAuthenticate(accountId, userData)
                If result Then
                    ' When result is True, userData is never Nothing, because PerformAuthenticate
                    ' reports success only on Ok, and that is the only case in which the lookup
                    ' fills the entity.
                    My.User.CurrentPrincipal = New UserPrincipal(userData)
                    Evdadex.Common.EvdadexEnvironment.LoginUserId = userData.Account
                Else
                    My.User.CurrentPrincipal = Nothing
                    Logger.WriteError("認証処理で指定されたアカウントが認証できませんでした。")
                End If
            Catch ex As Exception
                Throw ex
            End Try
            Return result
        End Function

        ''' <summary>
        ''' The default empty accountId skips the ID lookup, so the login dialog becomes the only
        ''' way to authenticate.
        ''' </summary>
        Public Function Authenticate(ByVal authenticationFormType As Type, Optional ByVal accountId As String = "") As Boolean
            Dim result As Boolean = False
            Dim userData As LoginEntity = Nothing
            Try
                '①：OSログオンIDを利用しての認証
                If Not accountId.Equals(String.Empty) Then
                    result = PerformAuthenticate(accountId, userData)
                End If

                '②：①の認証に失敗した場合のみに行う、入力画面表示と認証
                If Not result AndAlso authenticationFormType IsNot Nothing Then
                    ' After a dialog returns OK, the code below reads userData.Account, so the
                    ' dialog must leave a filled LoginEntity in userData.
                    result = Login(authenticationFormType, userData)
                End If

                If result Then
                    My.User.CurrentPrincipal = New UserPrincipal(userData)
                    Evdadex.Common.EvdadexEnvironment.LoginUserId = userData.Account
                Else
                    My.User.CurrentPrincipal = Nothing
                    Logger.WriteError("認証処理で指定されたアカウントが認証できませんでした。")
                End If
            Catch ex As Exception
                Throw ex
            End Try
            Return result
        End Function
        ''' <summary>
        ''' アカウント情報の取得
        ''' </summary>
        ''' <param name="accountId">アカウントID</param>
        ''' <param name="accountData">ユーザーデータ（返り値）</param>
        ''' <returns>認証結果ステータス</returns>
        ''' <remarks></remarks>
        Friend Function GetAccountInformation(ByVal accountId As String, ByRef accountData As LoginEntity) As AuthenticatorResults
            ' DataNotFound is also the outcome when the query returns no rows.
            Dim result As AuthenticatorResults = AuthenticatorResults.DataNotFound
            ' A password is checked only when the caller hands one in (the login screen); the
            ' start-up lookup by account ID passes Nothing.
            Dim password As String = If(accountData Is Nothing, Nothing, accountData.Password)
            ' Clearing the ByRef argument makes every non-Ok outcome hand Nothing back to the
            ' caller, even when a partly filled entity came in.
            accountData = Nothing

            Dim entity As DataTable = Nothing

            'ユーザーマスタ(ローカル)からアカウントを取得
            Using dop As New DataOperator("local")
                With dop.SelectCommand
                    .CommandType = CommandType.Text
                    ' The account ID is bound as a parameter rather than concatenated into the SQL
                    ' text.
                    .CommandText = "Select account_id, password, user_name, account_permissions, contract_id, license_number From ma_user Where account_id = ?AccountId"
                    .Parameters.Clear()
                    .Parameters.Add(New DatabaseParameter("@AccountId", DbDataType.VarChar) With {.Value = accountId})
                End With
                entity = New DataTable
                dop.Fill(entity)
            End Using

            If entity.Rows.Count = 0 Then
                result = AuthenticatorResults.DataNotFound
            ElseIf password IsNot Nothing AndAlso Not password.Equals(Parse.ToString(entity.Rows(0)("password"), False)) Then
                result = AuthenticatorResults.PasswordMismatch
            Else
                result = AuthenticatorResults.Ok
                ' The entity is built from row 0 and includes the stored password.
                accountData = New LoginEntity With {.Account = Parse.ToString(entity.Rows(0)("account_id"), False),
                    .Password = Parse.ToString(entity.Rows(0)("password"), False),
                    .UserName = Parse.ToString(entity.Rows(0)("user_name"), False),
                    .AccountPermissions = Parse.ToString(entity.Rows(0)("account_permissions"), False),
                    .ContractId = Parse.ToString(entity.Rows(0)("contract_id"), False),
                    .LicenseNumber = Parse.ToString(entity.Rows(0)("license_number"), False)}
            End If

            If entity IsNot Nothing Then
                entity.Dispose()
                entity = Nothing
            End If
            Return result
        End Function
        Private Function PerformAuthenticate(ByVal accountId As String, ByRef userData As LoginEntity) As Boolean
            ' The result starts as True and is cleared for every state except Ok, so userData is
            ' set only on a successful lookup.
            Dim result As Boolean = True
            userData = Nothing
            Try
                Dim loginEntity As LoginEntity = Nothing
                Dim returnState As Authenticator.AuthenticatorResults = GetAccountInformation(accountId, loginEntity)
                Select Case returnState
                    Case Authenticator.AuthenticatorResults.Ok
                        userData = loginEntity
                    Case Else
                        result = False
                End Select
            Catch ex As Exception
                Throw ex
            End Try
            Return result
        End Function

        Private Function Login(ByVal authenticationFormType As Type, ByRef userData As LoginEntity) As Boolean
            Try
                Dim returnState As DialogResult =
                    TransferForms.OpenDialog(authenticationFormType, Nothing, userData, Nothing, False)
                ' Only DialogResult.OK counts as a login; Cancel or any other dialog result
                ' returns False.
                If returnState = DialogResult.OK Then
                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception
                Throw ex
            End Try
        End Function

#End Region

    End Class

End Namespace
