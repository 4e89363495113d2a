' Holds, in one flat object, the fields of several construction-package record kinds: package
' header, conditions, a configuration breakdown split into machine, labor, material and market
' parts, numbered condition texts, and a final price group. It has no behavior. Every property is
' a Friend auto-property, so only code in the same assembly can fill or read it. Which groups are
' populated for a given instance is decided entirely by that calling code.
Namespace Entities
    Public Class ConstractionPackageDataEntity
#Region "工事パッケージ情報"
        ''' <summary>
        ''' This is the only property with an explicit initializer. Every other String here starts
        ''' as Nothing and every numeric property as zero, so an unfilled field reads as Nothing or
        ''' 0 rather than as an empty string.
        ''' </summary>
        Friend Property ChangeMasterOfUser As Boolean = False
        Friend Property PackageId As String
        Friend Property ConstructionPackageNumber As String
        Friend Property ConstructionPackageName As String
        Friend Property EstimateUnit As String
        Friend Property TargetYear As String
        Friend Property SPackCommonCode As String
        Friend Property LocalGvCodeKagoshima As String
        ''' <summary>
        ''' The counts are stored as String, so any arithmetic or comparison on them needs a
        ''' conversion first.
        ''' </summary>
        Friend Property ConditionCount As String
        Friend Property ConditionCountExtension As String
        Friend Property ConfiguratoinCount As String
#End Region

#Region "工事パッケージ条件情報"
        ''' <summary>
        ''' Holds one condition row's values alongside the package fields above. The three Code*
        ''' properties are separate String slots, one for each place name that appears in the
        ''' property names.
        ''' </summary>
        Friend Property PackageConditionId As String
        Friend Property IdConstructionPackage As String
        Friend Property ConditionNumber As String
        Friend Property ConditionName As String
        Friend Property CodeKagoshima As String
        Friend Property CodeMiyazaki As String
        Friend Property CodeKumamoto As String
        Friend Property ExtensionFlag As String
#End Region

#Region "工事パッケージ構成内訳情報"
        ''' <summary>
        ''' The breakdown has a fixed number of slots per category: three machine, four labor, four
        ''' material and one market, each category with its own DistributionRatio value. A row
        ''' needing more slots has nowhere to go in this type.
        ''' </summary>
        Friend Property ConstractionPackageConfigId As String
        Friend Property ConstractionPackageConfigIdConstructionPackage As String
        Friend Property ConstractionPackageConfigIdPackageYearBefore As String
        Friend Property ConstractionPackageConfigIdPackageExcel As String
        ''' <summary>
        ''' This is a Double while the ratio and amount fields below are Decimal. VB arithmetic
        ''' mixing the two yields Double, so assigning such a result back to a Decimal needs an
        ''' explicit conversion under Option Strict.
        ''' </summary>
        Friend Property StandardUnitprice As Double
        Friend Property DistributionRatioMachine As Decimal
        Friend Property Machine1 As Decimal
        Friend Property Machine2 As Decimal
        Friend Property Machine3 As Decimal
        Friend Property DistributionRatioLabor As Decimal
        Friend Property labor1 As Decimal
        Friend Property labor2 As Decimal
        Friend Property labor3 As Decimal
        Friend Property labor4 As Decimal
        Friend Property DistributionRatioMaterial As Decimal
        Friend Property material1 As Decimal
        Friend Property material2 As Decimal
        Friend Property material3 As Decimal
        Friend Property material4 As Decimal
        Friend Property DistributionRatiomarket As Decimal
        Friend Property MachineName1 As String
        ''' <summary>
        ''' Each machine name is paired with an Integer cost flag, which reads 0 when never set.
        ''' </summary>
        Friend Property MachineName1CostFlag As Integer
        Friend Property MachineName2 As String
        Friend Property MachineName2CostFlag As Integer
        Friend Property MachineName3 As String
        Friend Property MachineName3CostFlag As Integer
        Friend Property LaborName1 As Decimal
        Friend Property LaborName2 As Decimal
        Friend Property LaborName3 As Decimal
        Friend Property LaborName4 As Decimal
        Friend Property MaterialName1 As String
        Friend Property MaterialName2 As String
        Friend Property MaterialName3 As String
        Friend Property MaterialName4 As String
        Friend Property MarketName As String
#End Region

#Region "工事パッケージ構成内訳情報"
        Friend Property Remark As String
        ''' <summary>
        ''' There are twenty fixed slots, Condition1 to Condition20, rather than a collection. Code
        ''' filling them must address each one by name, and a twenty-first value cannot be stored.
        ''' </summary>
        Friend Property Condition1 As String
        Friend Property Condition2 As String
        Friend Property Condition3 As String
        Friend Property Condition4 As String
        Friend Property Condition5 As String
        Friend Property Condition6 As String
        Friend Property Condition7 As String
        Friend Property Condition8 As String
        Friend Property Condition9 As String
        Friend Property Condition10 As String
        Friend Property Condition11 As String
        Friend Property Condition12 As String
        Friend Property Condition13 As String
        Friend Property Condition14 As String
        Friend Property Condition15 As String
        Friend Property Condition16 As String
        Friend Property Condition17 As String
        Friend Property Condition18 As String
        Friend Property Condition19 As String
        Friend Property Condition20 As String


        ''' <summary>
        ''' This is a second, parallel set of twenty slots using the same 1 to 20 numbering as the
        ''' Condition properties above.
        ''' </summary>
        Friend Property TalksCondition1 As String
        Friend Property TalksCondition2 As String
        Friend Property TalksCondition3 As String
        Friend Property TalksCondition4 As String
        Friend Property TalksCondition5 As String
        Friend Property TalksCondition6 As String
        Friend Property TalksCondition7 As String
        Friend Property TalksCondition8 As String
        Friend Property TalksCondition9 As String
        Friend Property TalksCondition10 As String
        Friend Property TalksCondition11 As String
        Friend Property TalksCondition12 As String
        Friend Property TalksCondition13 As String
        Friend Property TalksCondition14 As String
        Friend Property TalksCondition15 As String
        Friend Property TalksCondition16 As String
        Friend Property TalksCondition17 As String
        Friend Property TalksCondition18 As String
        Friend Property TalksCondition19 As String
        Friend Property TalksCondition20 As String
#End Region

        Friend Property ConstractionPackegeTokyoId As String
        ''' <summary>
        ''' TargeYears is an Integer while TargetYear above is a String, so copying or comparing
        ''' between them needs an explicit conversion.
        ''' </summary>
        Friend Property TargeYears As Integer
        Friend Property ConsecutiveNumber As String
        Friend Property Division As String
        Friend Property CommonCode As String
        Friend Property NameStarndard As String
        Friend Property PackageConfigUnitName As String
        Friend Property Unit As String
        ''' <summary>
        ''' The prices and EffectiveDigit are held as String, so any rounding or arithmetic on them
        ''' happens only after the caller parses them.
        ''' </summary>
        Friend Property PriceEranit As String
        Friend Property PriceIccop As String
        Friend Property PriceMlit As String
        Friend Property EffectiveDigit As String

    End Class
End Namespace
