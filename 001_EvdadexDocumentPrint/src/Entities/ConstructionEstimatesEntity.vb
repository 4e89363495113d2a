' Carries one row of construction-estimate data as text: header fields, an item line with volume,
' unit and amount, base, first and change amounts, and min/max bounds. Every property is a Friend
' String auto-property with no logic, so all formatting and number conversion happen in the code
' that fills or reads it.
Namespace Entities

    Public Class ConstructionEstimatesEntity

#Region "properties"
        Friend Property Title As String

        Friend Property KojiNo As String

        Friend Property KojiName As String

        Friend Property KojiBasho As String

        Friend Property Hacchu As String

        Friend Property Kousyu As String

        Friend Property Area As String

        Friend Property AreaHosei As String

        Friend Property Kaizen As String

        Friend Property Maebarai As String

        Friend Property HosyoHi As String

        Friend Property Tandoku As String

        Friend Property ImageUp As String

        Friend Property Indent As String

        Friend Property Himoku1 As String

        Friend Property Himoku2 As String

        Friend Property Himoku3 As String

        Friend Property Volume As String

        Friend Property Tani As String

        ''' <summary>
        ''' The amount is not computed from Volume here, so keeping the two consistent is up to the
        ''' caller.
        ''' </summary>
        Friend Property Kingaku As String

        Friend Property Tekiyo As String

        Friend Property Hosei As String

        Friend Property BaseKingaku As String
        ''' <summary>
        ''' The eight First* and Cng* properties default to String.Empty, while the rest start as
        ''' Nothing. Calls such as Trim or Length are safe on these eight when unset but fail on the
        ''' others.
        ''' </summary>
        Friend Property FirstKingaku As String = String.Empty
        Friend Property FirstTosho As String = String.Empty
        Friend Property FirstSinki As String = String.Empty
        Friend Property FirstTotal As String = String.Empty

        Friend Property CngKingaku As String = String.Empty
        Friend Property CngTosho As String = String.Empty
        Friend Property CngSinki As String = String.Empty
        Friend Property CngTotal As String = String.Empty

        ''' <summary>
        ''' The Min* and Max* properties form matching amount, correction and base triplets, plus
        ''' the standalone MinValue and MaxValue. Because all of them are strings, any range check
        ''' needs parsing first.
        ''' </summary>
        Friend Property MinKingaku As String

        Friend Property MinHosei As String

        Friend Property MinBase As String

        Friend Property MaxKingaku As String

        Friend Property MaxHosei As String

        Friend Property MaxBase As String

        Friend Property MinValue As String

        Friend Property MaxValue As String

#End Region

    End Class

End Namespace
