Namespace Security

    Public Class UserPrincipal
        Inherits Tortalix.Standard.Security.Principal


#Region " 構築/消滅 "

        Public Sub New(ByVal accountInformation As Authenticator.LoginEntity)
            ' CType from String to this enum converts through its integer type, so
            ' AccountPermissions must hold numeric text; empty or named values throw.
            MyBase.New(accountInformation.Account, accountInformation.UserName, CType(accountInformation.AccountPermissions, Tortalix.Standard.Security.PermissionTypes), "Custom Authenication")
        End Sub

        Public Sub New(ByVal accountId As String, ByVal password As String)
            MyBase.New(accountId, password)
        End Sub

        Public Sub New(ByVal accountId As String, ByVal accountName As String, ByVal permissions As String, ByVal authenticationType As String)
            MyBase.New(accountId, accountName, CType(permissions, Tortalix.Standard.Security.PermissionTypes), authenticationType)
        End Sub

#End Region

    End Class

End Namespace
