' Carries one row for editing as Friend auto-properties, with the same ContractId lookup as the
' detail entity, which reads the contract from the current UserPrincipal on each access. Strings
' default to String.Empty and numbers to 0.
Imports Evdadex.Systems.Updater.Security
Namespace Entities
Public Class KjSekouchiwakeEditEntity

    ''' <summary>
    ''' CType fails with InvalidCastException when the current principal is not a UserPrincipal, and
    ''' the value is never cached, so a changed principal shows on the next read.
    ''' </summary>
    Friend ReadOnly Property ContractId As String
        Get
            Return CType(My.User.CurrentPrincipal, UserPrincipal).ContractId
        End Get
    End Property
    Friend Property WorkKbn As String = String.Empty
    Friend Property TypeNbr As String = String.Empty
    Friend Property KoujiNbr As String = String.Empty
    Friend Property Hatyu As String = String.Empty
    Friend Property UchiwakeId As Integer = 0
    Friend Property CommonCode As String = String.Empty
    Friend Property CommonCodeMasterKbn As String = String.Empty
    Friend Property LocalCode As String = String.Empty
    Friend Property UchiwakeNbr As String = String.Empty
    Friend Property Meisyo As String = String.Empty
    Friend Property Kikaku As String = String.Empty
    Friend Property Tekiyo As String = String.Empty
    Friend Property MeisaiGoukeiKingaku As Double = 0
    Friend Property Suryo As Decimal = 0
    Friend Property Tanka As Double = 0
    Friend Property TaniCode As String = String.Empty
    Friend Property TaniName As String = String.Empty
    Friend Property TikuCode As String = String.Empty
    ''' <summary>
    ''' TanTekYmd and TanTekYmd2 are held as String, so any comparison between them is a text
    ''' comparison, not a numeric or date one, unless callers parse them first.
    ''' </summary>
    Friend Property TanTekYmd As String = String.Empty
    Friend Property TanTekYmd2 As String = String.Empty
    ''' <summary>
    ''' Rate and cost properties again mix Decimal and Double; arithmetic across them, such as Roumu
    ''' times KikaiKouseihi, is carried out in Double.
    ''' </summary>
    Friend Property TankaRitsu As Decimal = 0
    Friend Property Roumu As Decimal = 0
    Friend Property KikaiKouseihi As Double = 0
    Friend Property RoumuKouseihi As Double = 0
    Friend Property ZairyoKouseihi As Double = 0
    Friend Property ShijyotankaKouseihi As Double = 0
    Friend Property HyojyunTanka As Decimal = 0
    Friend Property Biko As String = String.Empty
    Friend Property HiatariSekoryo As String = String.Empty
    Friend Property MarumeCode As String = String.Empty
    Friend Property TaiwaSentakuJyoken As String = String.Empty
    Friend Property TaiwaSentakuJyokenMeisyo As String = String.Empty
    Friend Property TaiwaKumiawase As String = String.Empty
    Friend Property TankaSanshutsuMojiretsu As String = String.Empty
    Friend Property BugakariNendo As Integer = 0
    Friend Property TokyoTankaFlag As Integer = 0
    Friend Property HiyoShubetsu As Integer = 0
End Class
End Namespace
