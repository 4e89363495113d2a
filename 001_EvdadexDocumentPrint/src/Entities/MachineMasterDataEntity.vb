' Carries one record of construction machine unit-price data as read-write auto-properties with no
' behaviour of their own, so code that fills an instance and code that reads it share state only
' through these properties. Every member is Friend, so although the class is Public, only code in
' the same assembly can get or set them. String properties without an initializer start as
' Nothing, and numeric ones start at zero.
Namespace Entities
''' <summary>
''' 建設機械単価データエンティティクラス
''' </summary>
Public Class MachineMasterDataEntity
    Friend Property MachineId As String
    Friend Property MachineIdTreedata As String
    Friend Property MachineCommonCode As String
    Friend Property BigClassification As String
    Friend Property MiddleClassification As String
    Friend Property SmallClassification As String
    Friend Property SubClassification As String
    Friend Property DetailClassification As String
    Friend Property BodyAccessoriesDivision As String
    Friend Property PublicationPage As String
    Friend Property MachineName As String
    Friend Property MachineStandard As String
    Friend Property MultiLineFlag As String
    Friend Property ConsecutiveNumber As Integer
    Friend Property MultiLineName As String
    ''' <summary>
    ''' Mass, price and some time values are Double, while the rate and day-count fields around them
    ''' are Integer, so assigning a fractional value to an Integer property either fails to compile
    ''' under Option Strict or gets rounded.
    ''' </summary>
    Friend Property UnitPowerOutputMass As Double
    Friend Property Reserve1 As String
    Friend Property MachineMass As Double
    Friend Property BasePrice As Double
    Friend Property StandardUseYear As Double
    Friend Property StandardRunningTime As Integer
    Friend Property StandardRunningDay As Integer
    Friend Property StandardCommonUseDay As Integer
    Friend Property MaintenanceRepairRatio As Integer
    Friend Property RatioPeriodicMaintenance As Integer
    Friend Property RatioSpotRepair As Integer
    Friend Property ControlCostRate As Integer
    Friend Property SurvivalRate As Integer
    Friend Property RentalFeeRateFlag As Integer
    ''' <summary>
    ''' MachineDivisionFlag, Reserve2, FuelDivision, Reserve3 and SpecialReport are the only String
    ''' properties here that start as String.Empty; every other String property is Nothing until
    ''' assigned, so reading code must handle both cases.
    ''' </summary>
    Friend Property MachineDivisionFlag As String = String.Empty
    Friend Property RunningFeeRate As Integer
    Friend Property RunningFeeDate As Integer
    Friend Property CommonUseFeeRate As Integer
    Friend Property CommonUseFee As Integer
    Friend Property RunningEquivalentRateFee As Integer
    Friend Property RunningEquivalentFee As Integer
    Friend Property ComUseEquivalentFeeEate As Double
    Friend Property ComUseEquivalentFee As Double
    Friend Property RunningSpotRepair As Double
    Friend Property Reserve2 As String = String.Empty
    Friend Property RunningTimePerDay As Double
    Friend Property CommonUseTimePerDay As Double
    Friend Property FuelConsumptionRate As Double
    Friend Property FuelDivision As String = String.Empty
    Friend Property FuelConsumption As Integer
    Friend Property Reserve3 As String = String.Empty
    Friend Property SpecialReport As String = String.Empty
    Friend Property RentForRate As Double
    Friend Property DuringYearStandard As Double
    Friend Property RockCorrection1 As Double
    Friend Property RockCorrection2 As Double

End Class
End Namespace
