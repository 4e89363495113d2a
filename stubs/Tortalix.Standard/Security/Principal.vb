' Stand-in for the maker's framework Tortalix.Standard (not the real library): Security.Principal,
' Security.AccountIdentity and Security.PermissionTypes. The signed-in account that the program sets on
' My.User.CurrentPrincipal.
Imports System.Security.Principal

Namespace Tortalix.Standard.Security

    ''' <summary>アカウントの権限 (数値で保存され、文字列の数値から変換されます).</summary>
    <Flags()>
    Public Enum PermissionTypes As Integer
        None = 0
    End Enum

    ''' <summary>アカウントの識別情報.</summary>
    Public Class AccountIdentity
        Implements IIdentity

        Private ReadOnly _name As String
        Private ReadOnly _authenticationType As String
        Private ReadOnly _isAuthenticated As Boolean

        Public Sub New(name As String, authenticationType As String, isAuthenticated As Boolean)
            _name = name
            _authenticationType = authenticationType
            _isAuthenticated = isAuthenticated
        End Sub

        Public ReadOnly Property Name As String Implements IIdentity.Name
            Get
                Return _name
            End Get
        End Property

        Public ReadOnly Property AuthenticationType As String Implements IIdentity.AuthenticationType
            Get
                Return _authenticationType
            End Get
        End Property

        Public ReadOnly Property IsAuthenticated As Boolean Implements IIdentity.IsAuthenticated
            Get
                Return _isAuthenticated
            End Get
        End Property

    End Class

    ''' <summary>サインインしたアカウント (ID, 名前, 権限).</summary>
    Public Class Principal
        Implements IPrincipal

        Private ReadOnly _permissions As PermissionTypes
        Private ReadOnly _identity As AccountIdentity

        ''' <summary>認証済みのアカウントから生成します.</summary>
        Public Sub New(accountId As String, accountName As String, permissions As PermissionTypes, authenticationType As String)
            ' accountName is the display name; the identity carries the account ID.
            _permissions = permissions
            _identity = New AccountIdentity(accountId, authenticationType, True)
        End Sub

        ''' <summary>アカウント ID とパスワードだけから生成します (まだ認証されていない).</summary>
        Public Sub New(accountId As String, password As String)
            ' The password is not kept: a principal made this way is not authenticated.
            _permissions = PermissionTypes.None
            _identity = New AccountIdentity(accountId, String.Empty, False)
        End Sub

        Public ReadOnly Property Identity As IIdentity Implements IPrincipal.Identity
            Get
                Return _identity
            End Get
        End Property

        ''' <summary>role が権限の名前または数値で、その権限を持つかどうか.</summary>
        Public Function IsInRole(role As String) As Boolean Implements IPrincipal.IsInRole
            Dim required As PermissionTypes
            If Not [Enum].TryParse(role, True, required) Then
                Return False
            End If
            Return (_permissions And required) = required
        End Function

    End Class

End Namespace
