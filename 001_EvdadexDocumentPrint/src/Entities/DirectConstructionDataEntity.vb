' Holds one record as private fields, each exposed through a Public property that stores and
' returns the value unchanged. There is no validation, calculation or cross-field rule, so keeping
' numbers, quantities and codes consistent is up to whoever fills the object. Every property is
' Public, so code in any assembly can read and change each field.
Namespace Entities
''' <summary>
''' 直接工事費登録用エンティティクラス
''' </summary>
Public Class DirectConstructionDataEntity

#Region "変数定義"

    ''' <summary>
    ''' Every string field except _kindNumber starts as String.Empty, so it never returns Nothing
    ''' unless Nothing is assigned explicitly.
    ''' </summary>
    Private _contractId As String = String.Empty            '契約ID
    Private _licenseNumber As String = String.Empty         '業者免許更新時登録番号
    Private _estimateDivision As String = String.Empty      '積算情報区分
    Private _constructionNumber As String = String.Empty    '工事サブシステムの工番
    Private _number As Integer = 0                          '行番号
    ''' <summary>
    ''' The five block numbers are independent Integers that default to 0. Nothing links them or
    ''' checks their range, so 0 also means an unset level.
    ''' </summary>
    Private _blockNumber1 As Integer = 0                    '工事区分
    Private _blockNumber2 As Integer = 0                    '工種番号
    Private _blockNumber3 As Integer = 0                    '種別番号
    Private _blockNumber4 As Integer = 0                    '細別番号
    Private _blockNumber5 As Integer = 0                    '枠番号
    ''' <summary>
    ''' Defaults to 0 like the block numbers, and no ordering or uniqueness among rows is enforced
    ''' here.
    ''' </summary>
    Private _detailNumber As Integer = 0                    '内訳明細行連番
    Private _workItemNumber As Integer = 0                  '作業項目番号
    ''' <summary>
    ''' Declared as String but initialized with the integer literal 0, which Visual Basic converts
    ''' to the text "0". A new instance therefore returns "0" from KindNumber rather than an empty
    ''' string.
    ''' </summary>
    Private _kindNumber As String = 0                       '工種コード（単価体系更新版1に存在する歩掛コード）
    Private _name As String = String.Empty                  '名称
    Private _standard As String = String.Empty              '規格
    Private _outline As String = String.Empty               '摘要
    ''' <summary>
    ''' Both quantities are Decimal here, so exact decimal fractions such as 1.25 are held without
    ''' binary rounding.
    ''' </summary>
    Private _quantity1 As Decimal = 0                       '数量1
    Private _quantity2 As Decimal = 0                       '数量2
    Private _unitName As String = String.Empty              '単位名称
    ''' <summary>
    ''' The ratio and the rate are Decimal, and no range is enforced on either.
    ''' </summary>
    Private _unitCostRatio As Decimal = 0                   '計上率
    Private _laborAdditionalRate As Decimal = 0             '労務割増率
    ''' <summary>
    ''' An Integer code that defaults to 0; any Integer value is accepted.
    ''' </summary>
    Private _costsDivision As Integer = 0                   '費用区分
    ''' <summary>
    ''' Decimal, unlike the next three, which are Integer, so only this one can carry a fractional
    ''' value.
    ''' </summary>
    Private _operatingDivision1 As Decimal = 0              '運賃積区分1
    Private _operatingDivision2 As Integer = 0              '運賃積区分2（積算Lのみ）
    Private _operatingDivision3 As Integer = 0              '運賃積区分3（積算Lのみ）
    Private _operatingDivision4 As Integer = 0              '運賃積区分4（積算Lのみ）
    Private _regionCode As String = String.Empty            '地区コード
    ''' <summary>
    ''' The date is kept as text, and the setter does not parse or normalise it.
    ''' </summary>
    Private _unitCostsApplyDate As String = String.Empty    '単価適用日付
    Private _remark1 As String = String.Empty               '備考1
    Private _remark2 As String = String.Empty               '備考2
    Private _remark3 As String = String.Empty               '備考3
    ''' <summary>
    ''' Text like the other date field, with no format check.
    ''' </summary>
    Private _updateDate As String = String.Empty            '更新日付

#End Region

#Region "プロパティ"

    Public Property ContractId() As String
        Get
            Return _contractId
        End Get
        Set(ByVal Value As String)
            _contractId = Value
        End Set
    End Property

    Public Property LicenseNumber() As String
        Get
            Return _licenseNumber
        End Get
        Set(ByVal Value As String)
            _licenseNumber = Value
        End Set
    End Property

    Public Property EstimateDivision() As String
        Get
            Return _estimateDivision
        End Get
        Set(ByVal Value As String)
            _estimateDivision = Value
        End Set
    End Property

    Public Property ConstructionNumber() As String
        Get
            Return _constructionNumber
        End Get
        Set(ByVal Value As String)
            _constructionNumber = Value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to 0, so a caller cannot distinguish 0 from a value that was never assigned.
    ''' </summary>
    Public Property Number() As Integer
        Get
            Return _number
        End Get
        Set(ByVal Value As Integer)
            _number = Value
        End Set
    End Property

    Public Property BlockNumber1() As Integer
        Get
            Return _blockNumber1
        End Get
        Set(ByVal Value As Integer)
            _blockNumber1 = Value
        End Set
    End Property

    Public Property BlockNumber2() As Integer
        Get
            Return _blockNumber2
        End Get
        Set(ByVal Value As Integer)
            _blockNumber2 = Value
        End Set
    End Property

    Public Property BlockNumber3() As Integer
        Get
            Return _blockNumber3
        End Get
        Set(ByVal Value As Integer)
            _blockNumber3 = Value
        End Set
    End Property

    Public Property BlockNumber4() As Integer
        Get
            Return _blockNumber4
        End Get
        Set(ByVal Value As Integer)
            _blockNumber4 = Value
        End Set
    End Property

    Public Property BlockNumber5() As Integer
        Get
            Return _blockNumber5
        End Get
        Set(ByVal Value As Integer)
            _blockNumber5 = Value
        End Set
    End Property

    Public Property DetailNumber() As Integer
        Get
            Return _detailNumber
        End Get
        Set(ByVal Value As Integer)
            _detailNumber = Value
        End Set
    End Property

    Public Property WorkItemNumber() As Integer
        Get
            Return _workItemNumber
        End Get
        Set(ByVal Value As Integer)
            _workItemNumber = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns "0" until it is set, because of the field initializer.
    ''' </summary>
    Public Property KindNumber() As String
        Get
            Return _kindNumber
        End Get
        Set(ByVal Value As String)
            _kindNumber = Value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal Value As String)
            _name = Value
        End Set
    End Property

    Public Property Standard() As String
        Get
            Return _standard
        End Get
        Set(ByVal Value As String)
            _standard = Value
        End Set
    End Property

    Public Property Outline() As String
        Get
            Return _outline
        End Get
        Set(ByVal Value As String)
            _outline = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds an exact Decimal; multiplying it by a Double value elsewhere would need an explicit
    ''' conversion.
    ''' </summary>
    Public Property Quantity1() As Decimal
        Get
            Return _quantity1
        End Get
        Set(ByVal Value As Decimal)
            _quantity1 = Value
        End Set
    End Property

    Public Property Quantity2() As Decimal
        Get
            Return _quantity2
        End Get
        Set(ByVal Value As Decimal)
            _quantity2 = Value
        End Set
    End Property

    Public Property UnitName() As String
        Get
            Return _unitName
        End Get
        Set(ByVal Value As String)
            _unitName = Value
        End Set
    End Property

    Public Property UnitCostRatio() As Decimal
        Get
            Return _unitCostRatio
        End Get
        Set(ByVal Value As Decimal)
            _unitCostRatio = Value
        End Set
    End Property

    Public Property LaborAdditionalRate() As Decimal
        Get
            Return _laborAdditionalRate
        End Get
        Set(ByVal Value As Decimal)
            _laborAdditionalRate = Value
        End Set
    End Property

    Public Property CostsDivision() As Integer
        Get
            Return _costsDivision
        End Get
        Set(ByVal Value As Integer)
            _costsDivision = Value
        End Set
    End Property

    ''' <summary>
    ''' Only this one of the four accepts fractions, because it is Decimal while the other three are
    ''' Integer.
    ''' </summary>
    Public Property OperatingDivision1() As Decimal
        Get
            Return _operatingDivision1
        End Get
        Set(ByVal Value As Decimal)
            _operatingDivision1 = Value
        End Set
    End Property

    Public Property OperatingDivision2() As Integer
        Get
            Return _operatingDivision2
        End Get
        Set(ByVal Value As Integer)
            _operatingDivision2 = Value
        End Set
    End Property

    Public Property OperatingDivision3() As Integer
        Get
            Return _operatingDivision3
        End Get
        Set(ByVal Value As Integer)
            _operatingDivision3 = Value
        End Set
    End Property

    Public Property OperatingDivision4() As Integer
        Get
            Return _operatingDivision4
        End Get
        Set(ByVal Value As Integer)
            _operatingDivision4 = Value
        End Set
    End Property

    Public Property RegionCode() As String
        Get
            Return _regionCode
        End Get
        Set(ByVal Value As String)
            _regionCode = Value
        End Set
    End Property

    ''' <summary>
    ''' The property is named UnitCostsApplayDate while its field is _unitCostsApplyDate, so callers
    ''' must use the property name exactly as spelled.
    ''' </summary>
    Public Property UnitCostsApplayDate As String
        Get
            Return _unitCostsApplyDate
        End Get
        Set(value As String)
            _unitCostsApplyDate = value
        End Set
    End Property

    Public Property Remark1() As String
        Get
            Return _remark1
        End Get
        Set(ByVal Value As String)
            _remark1 = Value
        End Set
    End Property

    Public Property Remark2() As String
        Get
            Return _remark2
        End Get
        Set(ByVal Value As String)
            _remark2 = Value
        End Set
    End Property

    Public Property Remark3() As String
        Get
            Return _remark3
        End Get
        Set(ByVal Value As String)
            _remark3 = Value
        End Set
    End Property

    ''' <summary>
    ''' Accepts any string with no check, just like the other date property.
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
