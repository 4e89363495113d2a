' Holds one expense-rate record as a flat set of String properties with no logic of its own; every
' value, including limits, variables, marks and the date, is kept as text, so callers must parse
' values before doing arithmetic.
Namespace Entities
Public Class ExpenseRateEntity
    ''' <summary>
    ''' Friend, so only code in this assembly can read or set it, unlike the Public properties
    ''' below.
    ''' </summary>
    Friend Property IdentityId As String
    Public Property WorkDivision As String
    Public Property TypeNumber As String
    Public Property CostsNameCode As String
    Public Property DivisionNumber As String
    Public Property SmallestTargetMoney As String
    Public Property MaximumValue As String
    Public Property VariableA As String
    Public Property VariableB As String
    Public Property VariableC As String
    Public Property MimiumValue As String
    Public Property BiggesTargetMoney As String
    Public Property VariableUa As String
    Public Property VariableUb As String
    Public Property VariableLa As String
    Public Property VariableLb As String
    Public Property CalculationMethod As String
    Public Property DivisionNumberR As String
    Public Property ConstructionTypeNumber As String
    Public Property CorrectionFactor As String
    Public Property CalculationMethodR As String
    Public Property ConditionValue1 As String
    Public Property ConditionMark1 As String
    Public Property ConditionValue2 As String
    Public Property ConditionMark2 As String
    ''' <summary>
    ''' The only property with an initializer; every other property stays Nothing until it is set.
    ''' </summary>
    Public Property ExpensesCostsDate As String = String.Empty
End Class
End Namespace
