Namespace Security

    Public Class UserPrincipal
        Inherits Tortalix.Standard.Security.Principal


        ''' <summary>
        ''' Both fields start empty so that, for principals built by the two constructors that never
        ''' assign them, ContractId and LicenseNumber return an empty string instead of Nothing.
        ''' </summary>
        Private _contractId As String = String.Empty
        Private _licenseNumber As String = String.Empty

        ''' <summary>契約ID</summary>
        Public ReadOnly Property ContractId As String
            Get
                Return _contractId
            End Get
        End Property

        ''' <summary>業者免許番号</summary>
        Public ReadOnly Property LicenseNumber As String
            Get
                Return _licenseNumber
            End Get
        End Property

#Region " 構築/消滅 "

        ''' <summary>
        ''' Builds the principal from a login result: the account, user name and permissions go to
        ''' the base class with a fixed authentication type, and the contract ID and license number
        ''' are stored here.
        ''' </summary>
        Public Sub New(ByVal accountInformation As Authenticator.LoginEntity)
            ' CType from String to this enum converts through its integer type, so
            ' AccountPermissions must hold numeric text; empty or named values throw.
            MyBase.New(accountInformation.Account, accountInformation.UserName, CType(accountInformation.AccountPermissions, Tortalix.Standard.Security.PermissionTypes), "Custom Authenication")
            _contractId = accountInformation.ContractId
            _licenseNumber = accountInformation.LicenseNumber
        End Sub

        ''' <summary>
        ''' Only the account ID and password reach the base class; ContractId and LicenseNumber stay
        ''' empty.
        ''' </summary>
        Public Sub New(ByVal accountId As String, ByVal password As String)
            MyBase.New(accountId, password)
        End Sub

        ''' <summary>
        ''' The caller chooses the authentication type; ContractId and LicenseNumber stay empty.
        ''' </summary>
        Public Sub New(ByVal accountId As String, ByVal accountName As String, ByVal permissions As String, ByVal authenticationType As String)
            MyBase.New(accountId, accountName, CType(permissions, Tortalix.Standard.Security.PermissionTypes), authenticationType)
        End Sub

#End Region

    End Class

End Namespace
