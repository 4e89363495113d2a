' Carries one detail row for editing as auto-properties, all Friend so only this assembly can use
' them; the only computed member, ContractId, reads the contract from the current user principal.
' Strings start as String.Empty and numbers as 0, so a new instance holds no Nothing strings.
' Properties ending in Tokyo sit beside same-named properties without the suffix, so one row
' carries both sets of values.
Imports Evdadex.Systems.Updater.Security
Namespace Entities
Public Class KjSekouchiwakeDEditEntity

    ''' <summary>
    ''' Reads My.User.CurrentPrincipal on every access, so it reflects the principal set at read
    ''' time, not when the object was built; CType throws InvalidCastException if that principal is
    ''' not a UserPrincipal, and a Nothing principal ends in NullReferenceException.
    ''' </summary>
    Friend ReadOnly Property ContractId As String
        Get
            Return CType(My.User.CurrentPrincipal, UserPrincipal).ContractId
        End Get
    End Property
    Friend Property WorkKbn As String = String.Empty
    Friend Property TypeNbr As String = String.Empty
    Friend Property KoujiNbr As String = String.Empty
    Friend Property UchiwakeId As Integer = 0
    Friend Property UchiwakeShosaiId As Integer = 0
    Friend Property CommonCode As String = String.Empty
    Friend Property CommonCodeMasterKbn As String = String.Empty
    Friend Property KouseiKbn As String = String.Empty
    Friend Property KouseiKbnId As Integer = 0
    Friend Property UchiwakeNbr As String = String.Empty
    Friend Property MeisaiCommonCode As String = String.Empty
    Friend Property MeisaiCommonCodeKbn As String = String.Empty
    Friend Property MeisaiLocalCode As String = String.Empty
    Friend Property Meisyo As String = String.Empty
    Friend Property kikaku As String = String.Empty
    Friend Property Tekiyo As String = String.Empty
    ''' <summary>
    ''' Amounts and rates mix Double and Decimal, and VB widens Decimal to Double in mixed
    ''' arithmetic: Suryo 2.5 times Tanka 100.0 yields the Double 250.0, and storing such a result
    ''' in Kingaku, which is Decimal, needs a narrowing conversion.
    ''' </summary>
    Friend Property MeisaiGoukeiKingaku As Double = 0
    Friend Property Suryo As Decimal = 0
    Friend Property TaniCode As String = String.Empty
    Friend Property TaniName As String = String.Empty
    Friend Property KijyunTanka As Double = 0
    Friend Property Tanka As Double = 0
    Friend Property Kingaku As Decimal = 0
    Friend Property Kouseihi As Double = 0
    Friend Property MeisaiCommonCodeTokyo As String = String.Empty
    Friend Property MeisaiCommonCodeKbnTokyo As String = String.Empty
    Friend Property MeisyoTokyo As String = String.Empty
    Friend Property KikakuTokyo As String = String.Empty
    Friend Property TekiyoTokyo As String = String.Empty
    Friend Property TankaTokyo As Decimal = 0
    Friend Property Bikou1 As String = String.Empty
    Friend Property Bikou2 As String = String.Empty
    Friend Property Bikou3 As String = String.Empty
    Friend Property Bikou4 As String = String.Empty
    Friend Property GaitouJyoken As String = String.Empty
    Friend Property TaiwaSentakuJyoken As String = String.Empty
    Friend Property DenominatorRatio As Double = 0
    Friend Property NumeratorRatio As Double = 0
    Friend Property SetteiKbn As String = String.Empty
    Friend Property SetteiSushiki As String = String.Empty
    Friend Property Setteichi As Double = 0
    Friend Property ShozappiFlag As String = String.Empty
    Friend Property ShozappiKubun As String = String.Empty
    Friend Property HiatariSekoryo As String = String.Empty
    Friend Property KeijyoRitsu As Decimal = 0
    Friend Property KeihiKbn As String = String.Empty
    Friend Property KadouKbn1 As Decimal = 0
    Friend Property KadouKbn2 As Integer = 0
    Friend Property KadouKbn3 As Integer = 0
    Friend Property KadouKbn4 As Integer = 0
    Friend Property ComponentCosts As Decimal = 0
    Friend Property TaiwaKumiawase As String = String.Empty
    Friend Property TaiwaKumiawaseTokyo As String = String.Empty
End Class
End Namespace
