' Holds one record as private fields, each exposed through a property that reads or writes it with
' no checks, conversion or side effects. Nothing in the class computes a value, so any price,
' amount, quantity or code it carries is whatever a caller last assigned. Only five properties are
' Public; the rest are Friend and can be read or set only from code in the same assembly.
Namespace Entities
''' <summary>
''' 工種単価選択用直接工事費編集用エンティティクラス
''' </summary>
Public Class DirectConstructionDataEditEntity

#Region "変数定義"
    ''' <summary>
    ''' Most string fields start as String.Empty, so a new instance returns empty text rather than
    ''' Nothing; assigning Nothing through a property still replaces that default.
    ''' </summary>
    Private _contractId As String = String.Empty            '契約ID
    ''' <summary>
    ''' Unlike the neighbouring strings, this field and the next have no initializer, so they hold
    ''' Nothing until WorkKubun or TypeNbr is set. Callers must test for Nothing before calling
    ''' string members on them.
    ''' </summary>
    Private _workKubun As String                            '作業区分
    Private _typeNbr As String                              '工種番号
    Private _koujiNbr As String = String.Empty              '工事サブシステムの工番
    Private _nbr As Integer = 0                             '行番号
    ''' <summary>
    ''' Integer here, while the similarly labelled _typeNbr is a String, so the two cannot be
    ''' compared without a conversion.
    ''' </summary>
    Private _kousyuNbr As Integer = 0                       '工種番号
    Private _syubetsuNbr As String = String.Empty           '種別番号
    Private _meisyo As String = String.Empty                '名称
    Private _kikaku As String = String.Empty                '規格
    Private _tekiyo1 As String = String.Empty               '摘要１
    Private _tekiyo2 As String = String.Empty               '摘要２
    ''' <summary>
    ''' Decimal, whereas _suryo2 is Double; arithmetic that mixes the two needs an explicit
    ''' conversion. Values that pass through the Double side can pick up binary rounding, since for
    ''' example 0.1 is not held exactly.
    ''' </summary>
    Private _suryo1 As Decimal = 0                          '数量１
    Private _suryo2 As Double = 0                           '数量２
    Private _taniCode As String = String.Empty              '単位コード
    Private _taniName As String = String.Empty              '単位名称
    Private _keijyoRitsu As Decimal = 0                     '計上利率
    Private _roumu As Decimal = 0                           '労務割増率
    Private _keihiKbn As String = String.Empty              '経費区分
    ''' <summary>
    ''' Only the first of the four is Decimal and the other three are Integer, so only this one can
    ''' hold a fractional value.
    ''' </summary>
    Private _kadouKbn1 As Decimal = 0                       '稼働区分1
    Private _kadouKbn2 As Integer = 0                       '稼働区分2
    Private _kadouKbn3 As Integer = 0                       '稼働区分3
    Private _kadouKbn4 As Integer = 0                       '稼働区分4
    Private _tikuCode As String = String.Empty              '地区コード
    ''' <summary>
    ''' Kept as text with no format check, so any string, including an empty one, is accepted as the
    ''' date.
    ''' </summary>
    Private _tanTekYmd As String = String.Empty             '単価適用日付
    ''' <summary>
    ''' Unit prices are Double while the matching amounts are Decimal. No code here multiplies them,
    ''' so keeping _kingaku consistent with _tanka and a quantity is left to the caller.
    ''' </summary>
    Private _tanka As Double = 0                            '単価
    Private _kingaku As Decimal = 0                         '金額
    Private _tanka2 As Double = 0                           '単価
    Private _kingaku2 As Decimal = 0                        '金額
    ''' <summary>
    ''' Four independent slots share the same label, and each defaults to empty.
    ''' </summary>
    Private _bikou1 As String = String.Empty                '備考
    Private _bikou2 As String = String.Empty                '備考
    Private _bikou3 As String = String.Empty                '備考
    Private _bikou4 As String = String.Empty                '備考
    Private _taiwaSentakuJyoken As String = String.Empty    '対話選択条件
    Private _taiwaKumiawase As String = String.Empty        '対話組合
    Private _teikyomotoCode As String = String.Empty        '提供元コード
    ''' <summary>
    ''' Held as plain text like the other date field.
    ''' </summary>
    Private _updateDate As String = String.Empty            '更新日付

#End Region

#Region "プロパティ"

    ''' <summary>
    ''' This property is Public, like WorkKubun, TypeNbr, Nbr and UpdateDate; these five are the
    ''' only members reachable from other assemblies.
    ''' </summary>
    Public Property ContractId() As String
        Get
            Return _contractId
        End Get
        Set(ByVal Value As String)
            _contractId = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing if it has never been set, because the backing field has no initial value.
    ''' </summary>
    Public Property WorkKubun() As String
        Get
            Return _workKubun
        End Get
        Set(ByVal Value As String)
            _workKubun = Value
        End Set
    End Property

    ''' <summary>
    ''' Also returns Nothing until assigned, for the same reason as WorkKubun.
    ''' </summary>
    Public Property TypeNbr() As String
        Get
            Return _typeNbr
        End Get
        Set(ByVal Value As String)
            _typeNbr = Value
        End Set
    End Property

    ''' <summary>
    ''' Friend scope makes this property visible only inside the defining assembly, as are all later
    ''' properties except Nbr and UpdateDate.
    ''' </summary>
    Friend Property KoujiNbr() As String
        Get
            Return _koujiNbr
        End Get
        Set(ByVal Value As String)
            _koujiNbr = Value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to 0, so a caller cannot tell 0 apart from a row number that was never assigned.
    ''' </summary>
    Public Property Nbr() As Integer
        Get
            Return _nbr
        End Get
        Set(ByVal Value As Integer)
            _nbr = Value
        End Set
    End Property

    ''' <summary>
    ''' Integer counterpart to the String TypeNbr; copying between them needs CInt or CStr.
    ''' </summary>
    Friend Property KousyuNbr() As Integer
        Get
            Return _kousyuNbr
        End Get
        Set(ByVal Value As Integer)
            _kousyuNbr = Value
        End Set
    End Property

    Friend Property SyubetsuNbr() As String
        Get
            Return _syubetsuNbr
        End Get
        Set(ByVal Value As String)
            _syubetsuNbr = Value
        End Set
    End Property

    Friend Property Meisyo() As String
        Get
            Return _meisyo
        End Get
        Set(ByVal Value As String)
            _meisyo = Value
        End Set
    End Property

    Friend Property Kikaku() As String
        Get
            Return _kikaku
        End Get
        Set(ByVal Value As String)
            _kikaku = Value
        End Set
    End Property

    Friend Property Tekiyo1() As String
        Get
            Return _tekiyo1
        End Get
        Set(ByVal Value As String)
            _tekiyo1 = Value
        End Set
    End Property

    Friend Property Tekiyo2() As String
        Get
            Return _tekiyo2
        End Get
        Set(ByVal Value As String)
            _tekiyo2 = Value
        End Set
    End Property

    Friend Property Suryo1() As Decimal
        Get
            Return _suryo1
        End Get
        Set(ByVal Value As Decimal)
            _suryo1 = Value
        End Set
    End Property

    ''' <summary>
    ''' Double, unlike Suryo1, so copying between the two needs CDec or CDbl.
    ''' </summary>
    Friend Property Suryo2() As Double
        Get
            Return _suryo2
        End Get
        Set(ByVal Value As Double)
            _suryo2 = Value
        End Set
    End Property

    Friend Property TaniCode() As String
        Get
            Return _taniCode
        End Get
        Set(ByVal Value As String)
            _taniCode = Value
        End Set
    End Property

    Friend Property TaniName() As String
        Get
            Return _taniName
        End Get
        Set(ByVal Value As String)
            _taniName = Value
        End Set
    End Property

    Friend Property KeijyoRitsu() As Decimal
        Get
            Return _keijyoRitsu
        End Get
        Set(ByVal Value As Decimal)
            _keijyoRitsu = Value
        End Set
    End Property

    Friend Property Roumu() As Decimal
        Get
            Return _roumu
        End Get
        Set(ByVal Value As Decimal)
            _roumu = Value
        End Set
    End Property

    Friend Property KeihiKbn() As String
        Get
            Return _keihiKbn
        End Get
        Set(ByVal Value As String)
            _keihiKbn = Value
        End Set
    End Property

    ''' <summary>
    ''' Decimal, while KadouKbn2 to KadouKbn4 are Integer.
    ''' </summary>
    Friend Property KadouKbn1() As Decimal
        Get
            Return _kadouKbn1
        End Get
        Set(ByVal Value As Decimal)
            _kadouKbn1 = Value
        End Set
    End Property

    Friend Property KadouKbn2() As Integer
        Get
            Return _kadouKbn2
        End Get
        Set(ByVal Value As Integer)
            _kadouKbn2 = Value
        End Set
    End Property

    Friend Property KadouKbn3() As Integer
        Get
            Return _kadouKbn3
        End Get
        Set(ByVal Value As Integer)
            _kadouKbn3 = Value
        End Set
    End Property

    Friend Property KadouKbn4() As Integer
        Get
            Return _kadouKbn4
        End Get
        Set(ByVal Value As Integer)
            _kadouKbn4 = Value
        End Set
    End Property

    Friend Property TikuCode() As String
        Get
            Return _tikuCode
        End Get
        Set(ByVal Value As String)
            _tikuCode = Value
        End Set
    End Property

    Friend Property TanTekYmd() As String
        Get
            Return _tanTekYmd
        End Get
        Set(ByVal Value As String)
            _tanTekYmd = Value
        End Set
    End Property

    ''' <summary>
    ''' Double; assigning it to a Decimal such as Kingaku requires a conversion.
    ''' </summary>
    Friend Property Tanka() As Double
        Get
            Return _tanka
        End Get
        Set(ByVal Value As Double)
            _tanka = Value
        End Set
    End Property

    Friend Property Kingaku() As Decimal
        Get
            Return _kingaku
        End Get
        Set(ByVal Value As Decimal)
            _kingaku = Value
        End Set
    End Property

    ''' <summary>
    ''' A second price and amount pair kept separate from Tanka and Kingaku, so setting one pair
    ''' leaves the other unchanged.
    ''' </summary>
    Friend Property Tanka2() As Double
        Get
            Return _tanka2
        End Get
        Set(ByVal Value As Double)
            _tanka2 = Value
        End Set
    End Property

    Friend Property Kingaku2() As Decimal
        Get
            Return _kingaku2
        End Get
        Set(ByVal Value As Decimal)
            _kingaku2 = Value
        End Set
    End Property

    Friend Property Bikou1() As String
        Get
            Return _bikou1
        End Get
        Set(ByVal Value As String)
            _bikou1 = Value
        End Set
    End Property

    Friend Property Bikou2() As String
        Get
            Return _bikou2
        End Get
        Set(ByVal Value As String)
            _bikou2 = Value
        End Set
    End Property

    Friend Property Bikou3() As String
        Get
            Return _bikou3
        End Get
        Set(ByVal Value As String)
            _bikou3 = Value
        End Set
    End Property

    Friend Property Bikou4() As String
        Get
            Return _bikou4
        End Get
        Set(ByVal Value As String)
            _bikou4 = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored exactly as given, with no parsing of its contents.
    ''' </summary>
    Friend Property TaiwaSentakuJyoken() As String
        Get
            Return _taiwaSentakuJyoken
        End Get
        Set(ByVal Value As String)
            _taiwaSentakuJyoken = Value
        End Set
    End Property

    Friend Property TaiwaKumiawase() As String
        Get
            Return _taiwaKumiawase
        End Get
        Set(ByVal Value As String)
            _taiwaKumiawase = Value
        End Set
    End Property

    Friend Property TeikyomotoCode() As String
        Get
            Return _teikyomotoCode
        End Get
        Set(ByVal Value As String)
            _teikyomotoCode = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter accepts any string, and no date parsing or comparison happens here.
    ''' </summary>
    Public Property UpdateDate() As String
        Get
            Return _updateDate
        End Get
        Set(ByVal Value As String)
            _updateDate = Value
        End Set
    End Property
#End Region

End Class
End Namespace
