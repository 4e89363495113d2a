' Holds one material unit-price record as plain read-write properties with no logic, shaped for
' code that copies values in and reads them back out. The four leading contract and date
' properties are Public and every other member is Friend, so only those four can be reached from
' outside the assembly.
Namespace Entities
''' <summary>
''' 材料単価データエンティティクラス
''' </summary>
Public Class MaterialMasterDataEntity
    Public Property ContractId As String = String.Empty
    Public Property EstimateDivision As String = String.Empty
    Public Property ConstructionNumber As String = String.Empty
    Public Property UnitPriceEffectiveDate As String = String.Empty
    ''' <summary>
    ''' Starts False explicitly, which is the same value a Boolean would take without the
    ''' initializer.
    ''' </summary>
    Friend Property ChangeMasterOfUser As Boolean = False
    Friend Property MaterialId As String
    Friend Property MaterialIdTreedata As String
    Friend Property MaterialIdOrderSource As String
    Friend Property MaterialSortOrder As Integer
    Friend Property MaterialGovernmentCode As String
    Friend Property MaterialCommonCode As String
    Friend Property MaterialName As String
    Friend Property Standard As String
    Friend Property Remark As String
    Friend Property InputUnitPrice As Integer
    Friend Property EraUnitPrice As Integer
    Friend Property IccpUnitPrice As Integer
    Friend Property EraPublicationInformation As String
    Friend Property IccpPublicationInformation As String
    Friend Property EntryErrorFlag As String
    Friend Property EraJournalCode As String
    Friend Property EraClassificationCode1 As String
    Friend Property EraClassificationCode2 As String
    Friend Property EraListCode As String
    Friend Property EraMaterialCode As String
    Friend Property EraUnitName As String
    ''' <summary>
    ''' This block repeats the price and publication fields as String with String.Empty defaults,
    ''' while InputUnitPrice, EraUnitPrice and IccpUnitPrice above are Integer; text values here
    ''' need parsing before any arithmetic, and an unset one reads as empty rather than zero.
    ''' </summary>
    Friend Property MaterialUnitPriceid As String = String.Empty
    Friend Property MaterialUnitPriceIdMaterial As String = String.Empty
    Friend Property IdArea As String = String.Empty
    Friend Property ApplDateStart As String = String.Empty
    Friend Property ApplDateEnd As String = String.Empty
    Friend Property UnitPrice As String = String.Empty
    Friend Property MaterialUnitPriceEraUnitPrice As String = String.Empty
    Friend Property MaterialUnitPriceIccpUnitPrice As String = String.Empty
    Friend Property MaterialUnitPriceEraPublicationInformation As String = String.Empty
    Friend Property MaterialUnitPriceIccpPublicationInformation As String = String.Empty

End Class
End Namespace
