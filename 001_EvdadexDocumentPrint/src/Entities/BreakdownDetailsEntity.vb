' Holds one record of identifying text, setting values and whole-number amounts as a plain
' property bag: each public property reads or writes exactly one private field, with no
' validation, derived values or side effects. Every field is a String, yet many properties are
' typed Integer, so those values convert to text on each set and back to Integer on each get,
' which compiles only with Option Strict Off. Text-only fields start as String.Empty, and
' Integer-backed fields start as the literal 0, stored as "0", so an unset numeric property reads
' 0. No member depends on another, so properties may be set in any order.
Namespace Entities
''' <summary>
''' The class overrides neither Equals nor ToString, so two instances with identical values still
''' compare as different references, and copying a record means assigning every property by hand.
''' </summary>
Public Class BreakdownDetailsEntity
    ''' <summary>
    ''' Text fields begin as String.Empty rather than Nothing, so a freshly created record can be
    ''' concatenated or have its Length read before anything is assigned.
    ''' </summary>
    Private _koujiNbr As String = String.Empty
    Private _koujiName As String = String.Empty
    Private _koujiBasyo As String = String.Empty
    Private _hatyu As String = String.Empty
    Private _kousyuNbr As String = String.Empty
    ''' <summary>
    ''' The Integer literal 0 is converted to the text "0" on assignment, which lets KeihiRitsu read
    ''' back as 0 on a new instance; converting an empty string to Integer would throw instead.
    ''' </summary>
    Private _keihiRitsu As String = 0
    Private _ipankoutu As String = String.Empty
    Private _sekotiku As String = String.Empty
    Private _tikuhosei As String = String.Empty
    Private _imageUp As String = String.Empty
    ''' <summary>
    ''' _jikihosei, _takasa, _maebarai and _tax follow the same pattern: text storage behind an
    ''' Integer property, starting at "0".
    ''' </summary>
    Private _jikihosei As String = 0
    Private _takasa As String = 0
    Private _kaijyoHosei As String = String.Empty
    Private _maebarai As String = 0
    Private _hosyou As String = String.Empty
    Private _koujiKbn As String = String.Empty
    Private _tikuCode As String = String.Empty
    Private _tax As String = 0
    ''' <summary>
    ''' _ketasu stays plain text through a String property, so it is never parsed, and whatever
    ''' characters are assigned come back unchanged.
    ''' </summary>
    Private _ketasu As String = String.Empty
    ''' <summary>
    ''' The two date-like fields are ordinary strings with no format, calendar or range check here,
    ''' and each keeps its own value independently of the other.
    ''' </summary>
    Private _tanTekYmd As String = String.Empty
    Private _tanTekYmd2 As String = String.Empty
    Private _kouSu As String = String.Empty
    Private _kyoHosei As String = String.Empty
    Private _imgHosei As String = String.Empty
    Private _genHosei As String = String.Empty
    Private _ipnHosei As String = String.Empty
    Private _koujikakaku As String = String.Empty
    ''' <summary>
    ''' Each field ending in 2 pairs with the same-named field above it, but nothing in the class
    ''' copies one set into the other, so code filling both must assign each explicitly.
    ''' </summary>
    Private _kyoHosei2 As String = String.Empty
    Private _imgHosei2 As String = String.Empty
    Private _genHosei2 As String = String.Empty
    Private _ipnHosei2 As String = String.Empty
    Private _koujikakaku2 As String = String.Empty
    Private _syukyuflg As String = String.Empty
    Private _syukyuflg2 As String = String.Empty
    Private _ictflg As String = String.Empty
    Private _ictflg2 As String = String.Empty
    Private _hotsummerRate As String = String.Empty
    Private _hotsummerRate2 As String = String.Empty
    Private _typeNbr As String = String.Empty
    ''' <summary>
    ''' From here through _ikkatukeijyo, every field backs an Integer amount property and starts at
    ''' "0", so a new record reads as all-zero amounts until values are assigned.
    ''' </summary>
    Private _chokkohi As String = 0
    Private _syobunhi1 As String = 0
    Private _kasetugai As String = 0
    Private _genbagai As String = 0
    Private _ippangai As String = 0
    Private _keihigai1 As String = 0
    Private _kanzaihi As String = 0
    Private _mushotaiyo As String = 0
    Private _shikyuhin1 As String = 0
    Private _shikyuhin2 As String = 0
    Private _shikyuhin3 As String = 0
    Private _gigyosonshitu As String = 0
    Private _genbaippangai As String = 0
    Private _keihigai2 As String = 0
    Private _shikyuhin4 As String = 0
    Private _unpanhi As String = 0
    Private _junbihi As String = 0
    Private _gijyutuhi As String = 0
    Private _ekimuhi As String = 0
    Private _anzenhi As String = 0
    Private _eizenhi As String = 0
    Private _genbakaizen As String = 0
    Private _syobunhi2 As String = 0
    Private _genbaKanrigai As String = 0
    Private _keihigai3 As String = 0
    Private _shikyuhin5 As String = 0
    Private _ikkatukeijyo As String = 0
    ''' <summary>
    ''' Starts as String.Empty and changes only through MotoKoujiNumber, so an empty value and a
    ''' never-set value look the same to readers.
    ''' </summary>
    Private _motokoujiNbr As String = String.Empty

    ''' <summary>
    ''' 工事番号
    ''' </summary>
    Public Property KoujiNumber As String
        Get
            ' Returns String.Empty on a new instance, not Nothing, because of the field
            ' initializer.
            Return _koujiNbr
        End Get
        Set(value As String)
            ' Any string is accepted, including Nothing, which replaces the empty default; after
            ' that, readers see Nothing rather than String.Empty.
            _koujiNbr = value
        End Set
    End Property

    ''' <summary>
    ''' 工事名
    ''' </summary>
    Public Property KoujiName As String
        Get
            Return _koujiName
        End Get
        Set(value As String)
            _koujiName = value
        End Set
    End Property

    ''' <summary>
    ''' 工事場所
    ''' </summary>
    Public Property KoujiBasyo As String
        Get
            Return _koujiBasyo
        End Get
        Set(value As String)
            _koujiBasyo = value
        End Set
    End Property


    ''' <summary>
    ''' 発注者
    ''' </summary>
    Public Property Hatyu As String
        Get
            Return _hatyu
        End Get
        Set(value As String)
            _hatyu = value
        End Set
    End Property

    ''' <summary>
    ''' 工種番号
    ''' </summary>
    Public Property KosyuNumber As String
        Get
            Return _kousyuNbr
        End Get
        Set(value As String)
            _kousyuNbr = value
        End Set
    End Property
    ''' <summary>
    ''' 経費率
    ''' </summary>
    Public Property KeihiRitsu As Integer
        Get
            ' Each read converts the stored text to Integer. The setter is the only writer and
            ' always stores text made from an Integer, so the conversion only ever sees valid
            ' Integer text, such as "0" on a new instance.
            Return _keihiRitsu
        End Get
        Set(value As Integer)
            ' The Integer is turned into its text form before it is stored: assigning 12 stores
            ' "12", and the next read turns it back into 12.
            _keihiRitsu = value
        End Set
    End Property
    ''' <summary>
    ''' 遠距離間工種
    ''' </summary>
    Public Property IpanKoutu As String
        Get
            Return _ipankoutu
        End Get
        Set(value As String)
            _ipankoutu = value
        End Set
    End Property
    ''' <summary>
    ''' 施工地区
    ''' </summary>
    Public Property SekoTiku As String
        Get
            Return _sekotiku
        End Get
        Set(value As String)
            _sekotiku = value
        End Set
    End Property

    ''' <summary>
    ''' 地区補正
    ''' </summary>
    Public Property TikuHosei As String
        Get
            Return _tikuhosei
        End Get
        Set(value As String)
            _tikuhosei = value
        End Set
    End Property
    ''' <summary>
    ''' 図面イメージUP率
    ''' </summary>
    Public Property ImageUp As String
        Get
            Return _imageUp
        End Get
        Set(value As String)
            _imageUp = value
        End Set
    End Property

    ''' <summary>
    ''' 次期補正
    ''' </summary>
    Public Property JikiHosei As Integer
        Get
            ' Uses the same round trip as KeihiRitsu: a new instance yields 0, and any value
            ' assigned earlier comes back unchanged because Integer text converts back without
            ' loss.
            Return _jikihosei
        End Get
        Set(value As Integer)
            _jikihosei = value
        End Set
    End Property

    ''' <summary>
    ''' 工期（基本工期）
    ''' </summary>
    Public Property Takasa As Integer
        Get
            ' Reads _takasa, the field its setter writes, with no link to any other property;
            ' assigning 90 stores "90" and the next read returns 90.
            Return _takasa
        End Get
        Set(value As Integer)
            _takasa = value
        End Set
    End Property
    ''' <summary>
    ''' 解除補正
    ''' </summary>
    Public Property KaijyoHosei As String
        Get
            Return _kaijyoHosei
        End Get
        Set(value As String)
            _kaijyoHosei = value
        End Set
    End Property

    ''' <summary>
    ''' 前払金補正
    ''' </summary>
    Public Property Maebarai As Integer
        Get
            ' There is no range check, so a negative value such as -500 is stored as "-500" and
            ' read back unchanged.
            Return _maebarai
        End Get
        Set(value As Integer)
            _maebarai = value
        End Set
    End Property
    ''' <summary>
    ''' 保証（漏水、塩害、その他
    ''' </summary>
    Public Property Hosyou As String
        Get
            Return _hosyou
        End Get
        Set(value As String)
            _hosyou = value
        End Set
    End Property

    ''' <summary>
    ''' 工事区分
    ''' </summary>
    Public Property KoujiKbn As String
        Get
            Return _koujiKbn
        End Get
        Set(value As String)
            _koujiKbn = value
        End Set
    End Property
    ''' <summary>
    ''' 地区コード
    ''' </summary>
    Public Property TikuCode As String
        Get
            Return _tikuCode
        End Get
        Set(value As String)
            _tikuCode = value
        End Set
    End Property

    ''' <summary>
    ''' 消費税
    ''' </summary>
    Public Property Tax As Integer
        Get
            Return _tax
        End Get
        Set(value As Integer)
            ' Only whole numbers fit here. With Option Strict Off, a Double such as 8.5 passed to
            ' this setter is first converted to Integer using round half to even, so it is stored
            ' as "8".
            _tax = value
        End Set
    End Property
    ''' <summary>
    ''' 計算結果（立ち）
    ''' </summary>
    Public Property Ketasu As String
        Get
            Return _ketasu
        End Get
        Set(value As String)
            _ketasu = value
        End Set
    End Property
    ''' <summary>
    ''' 単価適用年月日
    ''' </summary>
    Public Property TanTekYmd As String
        Get
            ' Returned exactly as stored, and a new instance gives String.Empty, so any caller
            ' that parses it as a date must handle the empty case.
            Return _tanTekYmd
        End Get
        Set(value As String)
            _tanTekYmd = value
        End Set
    End Property
    ''' <summary>
    ''' 単価適用年月日
    ''' </summary>
    Public Property TanTekYmd2 As String
        Get
            ' Independent of TanTekYmd, so assigning one never changes the other.
            Return _tanTekYmd2
        End Get
        Set(value As String)
            _tanTekYmd2 = value
        End Set
    End Property
    ''' <summary>
    ''' 工数
    ''' </summary>
    Public Property Kousu As String
        Get
            Return _kouSu
        End Get
        Set(value As String)
            _kouSu = value
        End Set
    End Property
    ''' <summary>
    ''' 共通
    ''' </summary>
    Public Property KyoHosei As String
        Get
            Return _kyoHosei
        End Get
        Set(value As String)
            _kyoHosei = value
        End Set
    End Property

    ''' <summary>
    ''' イメージタン
    ''' </summary>
    Public Property ImgHosei As String
        Get
            Return _imgHosei
        End Get
        Set(value As String)
            _imgHosei = value
        End Set
    End Property
    ''' <summary>
    ''' 現場マ里
    ''' </summary>
    Public Property GenHosei As String
        Get
            Return _genHosei
        End Get
        Set(value As String)
            _genHosei = value
        End Set
    End Property
    ''' <summary>
    ''' 一般（主任、フォアマン、普通作業員）
    ''' </summary>
    Public Property IpnHosei As String
        Get
            Return _ipnHosei
        End Get
        Set(value As String)
            _ipnHosei = value
        End Set
    End Property

    ''' <summary>
    ''' 工事価格
    ''' </summary>
    Public Property KoujiKakaku As String
        Get
            Return _koujikakaku
        End Get
        Set(value As String)
            _koujikakaku = value
        End Set
    End Property
    ''' <summary>
    ''' 共通
    ''' </summary>
    Public Property KyoHosei2 As String
        Get
            Return _kyoHosei2
        End Get
        Set(value As String)
            _kyoHosei2 = value
        End Set
    End Property

    ''' <summary>
    ''' イメージタン
    ''' </summary>
    Public Property ImgHosei2 As String
        Get
            Return _imgHosei2
        End Get
        Set(value As String)
            _imgHosei2 = value
        End Set
    End Property
    ''' <summary>
    ''' 現場マ里
    ''' </summary>
    Public Property GenHosei2 As String
        Get
            Return _genHosei2
        End Get
        Set(value As String)
            _genHosei2 = value
        End Set
    End Property
    ''' <summary>
    ''' 一般（主任、フォアマン、普通作業員）
    ''' </summary>
    Public Property IpnHosei2 As String
        Get
            Return _ipnHosei2
        End Get
        Set(value As String)
            _ipnHosei2 = value
        End Set
    End Property

    ''' <summary>
    ''' 工事価格
    ''' </summary>
    Public Property KoujiKakaku2 As String
        Get
            Return _koujikakaku2
        End Get
        Set(value As String)
            _koujikakaku2 = value
        End Set
    End Property
    ''' <summary>
    ''' 週休
    ''' </summary>
    Public Property SyukyuFlg As String
        Get
            ' The flag is text, not Boolean, so any string is kept as given; "1", "true" and
            ' String.Empty are all distinct values to this property.
            Return _syukyuflg
        End Get
        Set(value As String)
            _syukyuflg = value
        End Set
    End Property
    ''' <summary>
    ''' 週休
    ''' </summary>
    Public Property SyukyuFlg2 As String
        Get
            Return _syukyuflg2
        End Get
        Set(value As String)
            _syukyuflg2 = value
        End Set
    End Property
    ''' <summary>
    ''' 街区制度
    ''' </summary>
    Public Property IctFlg As String
        Get
            ' Like SyukyuFlg, IctFlg and IctFlg2 are independent text values whose unset state is
            ' String.Empty.
            Return _ictflg
        End Get
        Set(value As String)
            _ictflg = value
        End Set
    End Property
    ''' <summary>
    ''' 街区制度
    ''' </summary>
    Public Property IctFlg2 As String
        Get
            Return _ictflg2
        End Get
        Set(value As String)
            _ictflg2 = value
        End Set
    End Property
    ''' <summary>
    ''' 暑中
    ''' </summary>
    Public Property HotsummerRate As String
        Get
            ' Unlike the Integer properties, this rate is never converted, so a value with a
            ' fraction, such as "1.5", keeps its digits exactly.
            Return _hotsummerRate
        End Get
        Set(value As String)
            _hotsummerRate = value
        End Set
    End Property
    ''' <summary>
    ''' 暑中
    ''' </summary>
    Public Property HotsummerRate2 As String
        Get
            Return _hotsummerRate2
        End Get
        Set(value As String)
            _hotsummerRate2 = value
        End Set
    End Property
    ''' <summary>
    ''' 種別
    ''' </summary>
    Public Property TypeNumber As String
        Get
            Return _typeNbr
        End Get
        Set(value As String)
            _typeNbr = value
        End Set
    End Property

    ''' <summary>
    ''' 直工費
    ''' </summary>
    Public Property Chokkohi As Integer
        Get
            ' Returns 0 for a new instance because the field starts as "0"; otherwise it returns
            ' whatever was last assigned, not a sum of other amounts.
            Return _chokkohi
        End Get
        Set(value As Integer)
            ' The setter accepts the full Integer range, -2,147,483,648 to 2,147,483,647, so a
            ' larger total overflows before it can be passed in.
            _chokkohi = value
        End Set
    End Property
    ''' <summary>
    ''' 諸雑費①
    ''' </summary>
    Public Property Syobunhi1 As Integer
        Get
            Return _syobunhi1
        End Get
        Set(value As Integer)
            _syobunhi1 = value
        End Set
    End Property

    ''' <summary>
    ''' 仮設費対象額
    ''' </summary>
    Public Property KasetuGai As Integer
        Get
            Return _kasetugai
        End Get
        Set(value As Integer)
            _kasetugai = value
        End Set
    End Property

    ''' <summary>
    ''' 現場（広域）
    ''' </summary>
    Public Property GenbaGai As Integer
        Get
            Return _genbagai
        End Get
        Set(value As Integer)
            _genbagai = value
        End Set
    End Property
    ''' <summary>
    ''' 純工事（一般管理費等対象額）
    ''' </summary>
    Public Property IppanGai As Integer
        Get
            Return _ippangai
        End Get
        Set(value As Integer)
            _ippangai = value
        End Set
    End Property
    ''' <summary>
    ''' 経費 3
    ''' </summary>
    Public Property KeihiGai1 As Integer
        Get
            Return _keihigai1
        End Get
        Set(value As Integer)
            _keihigai1 = value
        End Set
    End Property
    ''' <summary>
    ''' 端数 4-0
    ''' </summary>
    Public Property Kanzaihi As Integer
        Get
            Return _kanzaihi
        End Get
        Set(value As Integer)
            _kanzaihi = value
        End Set
    End Property
    ''' <summary>
    ''' 無償貸与 5
    ''' </summary>
    Public Property MushoTaiyo As Integer
        Get
            Return _mushotaiyo
        End Get
        Set(value As Integer)
            _mushotaiyo = value
        End Set
    End Property

    ''' <summary>
    ''' 支給品 6-1
    ''' </summary>
    Public Property Shikyuhin1 As Integer
        Get
            Return _shikyuhin1
        End Get
        Set(value As Integer)
            _shikyuhin1 = value
        End Set
    End Property

    ''' <summary>
    ''' 支給品 6-2
    ''' </summary>
    Public Property Shikyuhin2 As Integer
        Get
            Return _shikyuhin2
        End Get
        Set(value As Integer)
            _shikyuhin2 = value
        End Set
    End Property
    ''' <summary>
    ''' 支給品 6-3
    ''' </summary>
    Public Property Shikyuhin3 As Integer
        Get
            Return _shikyuhin3
        End Get
        Set(value As Integer)
            _shikyuhin3 = value
        End Set
    End Property
    ''' <summary>
    ''' 業務返還金 7
    ''' </summary>
    Public Property GigyoSonshitu As Integer
        Get
            Return _gigyosonshitu
        End Get
        Set(value As Integer)
            _gigyosonshitu = value
        End Set
    End Property

    ''' <summary>
    ''' 変動満額（現場含む一般管理費対象額）
    ''' </summary>
    Public Property GenbaIppanGai As Integer
        Get
            ' Nothing here computes this value from GenbaGai, IppanGai or any other amount; it
            ' holds exactly the last assigned value, so callers must keep totals consistent
            ' themselves.
            Return _genbaippangai
        End Get
        Set(value As Integer)
            _genbaippangai = value
        End Set
    End Property

    ''' <summary>
    ''' 諸雑費 8-1
    ''' </summary>
    Public Property KeihiGai2 As Integer
        Get
            Return _keihigai2
        End Get
        Set(value As Integer)
            _keihigai2 = value
        End Set
    End Property

    ''' <summary>
    ''' 支給日数 8-2
    ''' </summary>
    Public Property Shikyuhin4 As Integer
        Get
            Return _shikyuhin4
        End Get
        Set(value As Integer)
            _shikyuhin4 = value
        End Set
    End Property

    ''' <summary>
    ''' 運搬費 9-1
    ''' </summary>
    Public Property Unpanhi As Integer
        Get
            Return _unpanhi
        End Get
        Set(value As Integer)
            _unpanhi = value
        End Set
    End Property
    ''' <summary>
    ''' 準備費 9-2
    ''' </summary>
    Public Property Junbihi As Integer
        Get
            Return _junbihi
        End Get
        Set(value As Integer)
            _junbihi = value
        End Set
    End Property
    ''' <summary>
    ''' 技術管理費 9-3
    ''' </summary>
    Public Property Gijyutuhi As Integer
        Get
            Return _gijyutuhi
        End Get
        Set(value As Integer)
            _gijyutuhi = value
        End Set
    End Property
    ''' <summary>
    ''' 営繕費 9-4
    ''' </summary>
    Public Property Ekimuhi As Integer
        Get
            Return _ekimuhi
        End Get
        Set(value As Integer)
            _ekimuhi = value
        End Set
    End Property

    ''' <summary>
    ''' 安全費 9-5
    ''' </summary>
    Public Property Anzenhi As Integer
        Get
            Return _anzenhi
        End Get
        Set(value As Integer)
            _anzenhi = value
        End Set
    End Property
    ''' <summary>
    ''' 営繕費 9-6
    ''' </summary>
    Public Property Eizenhi As Integer
        Get
            Return _eizenhi
        End Get
        Set(value As Integer)
            _eizenhi = value
        End Set
    End Property
    ''' <summary>
    ''' 現場改善費 10-1
    ''' </summary>
    Public Property GenbaKaizen As Integer
        Get
            Return _genbakaizen
        End Get
        Set(value As Integer)
            _genbakaizen = value
        End Set
    End Property
    ''' <summary>
    ''' 諸雑費 10-2
    ''' </summary>
    Public Property Syobunhi2 As Integer
        Get
            Return _syobunhi2
        End Get
        Set(value As Integer)
            _syobunhi2 = value
        End Set
    End Property

    ''' <summary>
    ''' 現場管理費 11
    ''' </summary>
    Public Property GenbaKanriGai As Integer
        Get
            Return _genbaKanrigai
        End Get
        Set(value As Integer)
            _genbaKanrigai = value
        End Set
    End Property
    ''' <summary>
    ''' 経費 12
    ''' </summary>
    Public Property KeihiGai3 As Integer
        Get
            Return _keihigai3
        End Get
        Set(value As Integer)
            _keihigai3 = value
        End Set
    End Property
    ''' <summary>
    ''' 支給品 13
    ''' </summary>
    Public Property Shikyuhin5 As Integer
        Get
            Return _shikyuhin5
        End Get
        Set(value As Integer)
            _shikyuhin5 = value
        End Set
    End Property
    ''' <summary>
    ''' 一括計上 14
    ''' </summary>
    Public Property IkkatuKeijyo As Integer
        Get
            ' The last of the amount properties; like the others, it reads "0" as 0 until
            ' assigned.
            Return _ikkatukeijyo
        End Get
        Set(value As Integer)
            _ikkatukeijyo = value
        End Set
    End Property

    ''' <summary>
    ''' 内訳書（直工費のCode12、Code16、Code22）対象工事登録画面のMSG表示用
    ''' </summary>
    Public Property MotoKoujiNumber As String
        Get
            ' Returns String.Empty until assigned; the property only stores the text and performs
            ' no lookup.
            Return _motokoujiNbr
        End Get
        Set(value As String)
            _motokoujiNbr = value
        End Set
    End Property
End Class
End Namespace
