' Carries one printable row of a cost breakdown: identifying text, line-item labels, quantities,
' unit prices, amounts, remarks and processing codes. Every member is a private field behind a
' Friend property, so only code in the same assembly can read or change it, and no property
' validates or derives anything. Numeric working values (Decimal prices and quantities, Long
' amounts) sit beside separate String display fields for the same kind of data, and the class does
' not keep the two in step. Most text fields start as Nothing, while the remarks and the
' combination text start as String.Empty.
Namespace Entities
''' <summary>
''' 工事原価内訳書データ取得クラス
''' </summary>
Public Class ConstructionDetailEntity

    ''' <summary>
    ''' Starts at 0 by default. As an Integer it holds at most 2,147,483,647, while the Long amount
    ''' fields below can hold far more, so implicitly copying a larger Long amount into it raises an
    ''' OverflowException.
    ''' </summary>
    Private _moneyFirst As Integer
    Private _moneyChange As Integer
    ''' <summary>
    ''' New Decimal() is zero, so every Decimal field here starts at 0, and the product of an unset
    ''' price and any quantity is therefore 0.
    ''' </summary>
    Private _decTanka1 As Decimal = New Decimal()
    Private _culcTanka1 As Decimal = New Decimal()
    Private _decSuryo1 As Decimal = New Decimal()
    ''' <summary>
    ''' The calculated amounts are Long while unit prices and quantities are Decimal, so a price
    ''' times quantity has to become a whole number before it is stored here. An implicit
    ''' assignment under Option Strict Off, or CLng, rounds half to even. For example, 2.5 becomes 2
    ''' and 3.5 becomes 4.
    ''' </summary>
    Private _culcKingaku1 As Long = 0
    ''' <summary>
    ''' The fields ending in 2 mirror those ending in 1 one for one but share no storage, so
    ''' changing DecTanka1 leaves DecTanka2 unchanged.
    ''' </summary>
    Private _decTanka2 As Decimal = New Decimal()
    Private _culcTanka2 As Decimal = New Decimal()
    Private _decSuryo2 As Decimal = New Decimal()
    Private _culcKingaku2 As Long = 0
    ''' <summary>
    ''' Declared without an initializer, so this and the other text fields through _syubetsuNbr
    ''' start as Nothing; calling a String method on them before assignment throws a
    ''' NullReferenceException.
    ''' </summary>
    Private _title As String
    Private _tousyo As String
    Private _kojiNo As String
    Private _areaName As String
    Private _kojiName As String
    Private _kojiPlace As String
    Private _indent As String
    ''' <summary>
    ''' Both numbers start at 0, unlike SyubetsuNbr, which is text and starts as Nothing.
    ''' </summary>
    Private _nbr As Integer
    Private _kousyuNbr As Integer
    Private _himoku1 As String
    Private _himoku2 As String
    Private _himoku3 As String
    ''' <summary>
    ''' These strings are separate from DecSuryo1, DecTanka1 and CulcKingaku1, and nothing here
    ''' formats the numeric values into them, so both sets must be filled explicitly.
    ''' </summary>
    Private _volume1 As String
    Private _tani As String
    Private _tanka1 As String
    Private _kingaku1 As String
    Private _volume2 As String
    Private _tanka2 As String
    Private _kingaku2 As String
    Private _tekiyo1 As String
    Private _tekiyo2 As String
    Private _tekiyo3 As String
    Private _keihiKbn As String
    Private _syubetsuNbr As String
    Private _taiwaKumiawase As String = String.Empty
    ''' <summary>
    ''' Decimal, unlike the Integer KeihiRitsu in BreakdownDetailsEntity, so a fractional rate keeps
    ''' its digits; it starts at 0.
    ''' </summary>
    Private _keijyoRitsu As Decimal = New Decimal()
    Private _bikou1 As String = String.Empty
    Private _bikou2 As String = String.Empty
    Private _bikou3 As String = String.Empty
    ''' <summary>
    ''' Starts at 0, and any Integer is accepted, not only 0 and 1.
    ''' </summary>
    Private _breakdownDetailDataFlag As Integer = 0
    ''' <summary>
    ''' Starts at 1, not 0, so a row that never has RoundCode assigned reports 1.
    ''' </summary>
    Private _roundCode As Integer = 1


    ''' <summary>金額①設計書×金額</summary>
    Friend Property MoneyFirst As Integer
        Get
            ' Returns 0 until assigned, and Friend access limits callers to the same assembly.
            Return _moneyFirst
        End Get
        Set(ByVal value As Integer)
            _moneyFirst = value
        End Set
    End Property

    ''' <summary>金額②単価×調整数量</summary>
    Friend Property MoneyChange As Integer
        Get
            Return _moneyChange
        End Get
        Set(ByVal value As Integer)
            _moneyChange = value
        End Set
    End Property

    ''' <summary>単価1(課税)</summary>
    Friend Property DecTanka1 As Decimal
        Get
            Return _decTanka1
        End Get
        Set(value As Decimal)
            _decTanka1 = value
        End Set
    End Property

    ''' <summary>単価1(課税)</summary>
    Friend Property CulcTanka1 As Decimal
        Get
            ' Kept apart from DecTanka1: the two share a summary, but each property writes only
            ' its own field.
            Return _culcTanka1
        End Get
        Set(value As Decimal)
            _culcTanka1 = value
        End Set
    End Property
    ''' <summary>数量(課税)</summary>
    Friend Property DecSuryo1 As Decimal
        Get
            Return _decSuryo1
        End Get
        Set(value As Decimal)
            _decSuryo1 = value
        End Set
    End Property
    ''' <summary>金額1(課税)</summary>
    Friend Property CulcKingaku1 As Long
        Get
            ' Returns 0 until assigned. Nothing here multiplies CulcTanka1 by DecSuryo1, so this
            ' amount matches them only if the caller stores the product.
            Return _culcKingaku1
        End Get
        Set(value As Long)
            _culcKingaku1 = value
        End Set
    End Property
    ''' <summary>単価3(課税)</summary>
    Friend Property DecTanka2 As Decimal
        Get
            Return _decTanka2
        End Get
        Set(value As Decimal)
            _decTanka2 = value
        End Set
    End Property

    ''' <summary>単価3(課税)</summary>
    Friend Property CulcTanka2 As Decimal
        Get
            Return _culcTanka2
        End Get
        Set(value As Decimal)
            _culcTanka2 = value
        End Set
    End Property
    ''' <summary>数量(課税)</summary>
    Friend Property DecSuryo2 As Decimal
        Get
            Return _decSuryo2
        End Get
        Set(value As Decimal)
            _decSuryo2 = value
        End Set
    End Property
    ''' <summary>金額3(課税)</summary>
    Friend Property CulcKingaku2 As Long
        Get
            Return _culcKingaku2
        End Get
        Set(value As Long)
            _culcKingaku2 = value
        End Set
    End Property

    ''' <summary>タイトル</summary>
    Friend Property Title As String
        Get
            Return _title
        End Get
        Set(value As String)
            _title = value
        End Set
    End Property

    ''' <summary>頭書 </summary>
    Friend Property Tousyo As String
        Get
            Return _tousyo
        End Get
        Set(value As String)
            _tousyo = value
        End Set
    End Property

    ''' <summary>工事番号</summary>
    Friend Property KojiNo As String
        Get
            Return _kojiNo
        End Get
        Set(value As String)
            _kojiNo = value
        End Set
    End Property

    ''' <summary>地区地番号</summary>
    Friend Property AreaName As String
        Get
            Return _areaName
        End Get
        Set(value As String)
            _areaName = value
        End Set
    End Property

    ''' <summary>工事名</summary>
    Friend Property KojiName As String
        Get
            Return _kojiName
        End Get
        Set(value As String)
            _kojiName = value
        End Set
    End Property

    ''' <summary>工事場所</summary>
    Friend Property KojiPlace As String
        Get
            Return _kojiPlace
        End Get
        Set(value As String)
            _kojiPlace = value
        End Set
    End Property

    ''' <summary>インデント</summary>
    Friend Property Indent As String
        Get
            Return _indent
        End Get
        Set(value As String)
            _indent = value
        End Set
    End Property

    ''' <summary>内訳書Nbr</summary>
    Friend Property Nbr As Integer
        Get
            Return _nbr
        End Get
        Set(value As Integer)
            _nbr = value
        End Set
    End Property

    ''' <summary>工種Nbr</summary>
    Friend Property KousyuNbr As Integer
        Get
            Return _kousyuNbr
        End Get
        Set(value As Integer)
            _kousyuNbr = value
        End Set
    End Property

    ''' <summary>費目1</summary>
    Friend Property Himoku1 As String
        Get
            Return _himoku1
        End Get
        Set(value As String)
            _himoku1 = value
        End Set
    End Property

    ''' <summary>費目2</summary>
    Friend Property Himoku2 As String
        Get
            Return _himoku2
        End Get
        Set(value As String)
            _himoku2 = value
        End Set
    End Property

    ''' <summary>費目3</summary>
    Friend Property Himoku3 As String
        Get
            Return _himoku3
        End Get
        Set(value As String)
            _himoku3 = value
        End Set
    End Property

    ''' <summary>数量1</summary>
    Friend Property Volume1 As String
        Get
            Return _volume1
        End Get
        Set(value As String)
            _volume1 = value
        End Set
    End Property

    ''' <summary>単位</summary>
    Friend Property Tani As String
        Get
            Return _tani
        End Get
        Set(value As String)
            _tani = value
        End Set
    End Property

    ''' <summary>単価1</summary>
    Friend Property Tanka1 As String
        Get
            Return _tanka1
        End Get
        Set(value As String)
            _tanka1 = value
        End Set
    End Property

    ''' <summary>金額1</summary>
    Friend Property Kingaku1 As String
        Get
            Return _kingaku1
        End Get
        Set(value As String)
            _kingaku1 = value
        End Set
    End Property

    ''' <summary>数量2</summary>
    Friend Property Volume2 As String
        Get
            Return _volume2
        End Get
        Set(value As String)
            _volume2 = value
        End Set
    End Property

    ''' <summary>単価2</summary>
    Friend Property Tanka2 As String
        Get
            Return _tanka2
        End Get
        Set(value As String)
            _tanka2 = value
        End Set
    End Property

    ''' <summary>金額2</summary>
    Friend Property Kingaku2 As String
        Get
            Return _kingaku2
        End Get
        Set(value As String)
            _kingaku2 = value
        End Set
    End Property

    ''' <summary>摘要1</summary>
    Friend Property Tekiyo1 As String
        Get
            Return _tekiyo1
        End Get
        Set(value As String)
            _tekiyo1 = value
        End Set
    End Property

    ''' <summary>摘要2</summary>
    Friend Property Tekiyo2 As String
        Get
            Return _tekiyo2
        End Get
        Set(value As String)
            _tekiyo2 = value
        End Set
    End Property

    ''' <summary>摘要3</summary>
    Friend Property Tekiyo3 As String
        Get
            Return _tekiyo3
        End Get
        Set(value As String)
            _tekiyo3 = value
        End Set
    End Property

    ''' <summary>経費区分</summary>
    Friend Property KeihiKbn As String
        Get
            Return _keihiKbn
        End Get
        Set(value As String)
            _keihiKbn = value
        End Set
    End Property

    ''' <summary>種別</summary>
    Friend Property SyubetsuNbr As String
        Get
            Return _syubetsuNbr
        End Get
        Set(value As String)
            _syubetsuNbr = value
        End Set
    End Property

    ''' <summary>諸経費対象額組み合わせ</summary>
    Friend Property TaiwaKumiawase() As String
        Get
            ' The empty parentheses declare no parameters, so this behaves like the other
            ' properties, and it returns String.Empty until assigned.
            Return _taiwaKumiawase
        End Get
        Set(value As String)
            _taiwaKumiawase = value
        End Set
    End Property

    ''' <summary>経費率 </summary>
    Friend Property KeijyoRitsu() As Decimal
        Get
            Return _keijyoRitsu
        End Get
        Set(value As Decimal)
            _keijyoRitsu = value
        End Set
    End Property

    ''' <summary>備考1</summary>
    Friend Property Bikou1() As String
        Get
            ' Bikou1 through Bikou3 start as String.Empty, unlike most text here, so they can be
            ' used without a Nothing check unless a caller assigns Nothing.
            Return _bikou1
        End Get
        Set(value As String)
            _bikou1 = value
        End Set
    End Property

    ''' <summary>備考2</summary>
    Friend Property Bikou2() As String
        Get
            Return _bikou2
        End Get
        Set(value As String)
            _bikou2 = value
        End Set
    End Property

    ''' <summary>備考3</summary>
    Friend Property Bikou3() As String
        Get
            Return _bikou3
        End Get
        Set(value As String)
            _bikou3 = value
        End Set
    End Property

    ''' <summary>内訳データ存在フラグ </summary>
    Friend Property BreakdownDetailDataFlag() As Integer
        Get
            Return _breakdownDetailDataFlag
        End Get
        Set(ByVal value As Integer)
            _breakdownDetailDataFlag = value
        End Set
    End Property

    ''' <summary>丸め区分</summary>
    Friend Property RoundCode As Integer
        Get
            ' Returns 1 on a new instance because of the field initializer, and any Integer can be
            ' assigned.
            Return _roundCode
        End Get
        Set(ByVal value As Integer)
            _roundCode = value
        End Set
    End Property

End Class
End Namespace
