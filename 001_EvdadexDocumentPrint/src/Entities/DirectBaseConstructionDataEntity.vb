Namespace Entities
    ''' <summary>
    ''' Base data of one construction project. Text properties start as String.Empty, so an unset
    ''' value prints blank and can be used without a Nothing check unless a caller assigns Nothing.
    ''' Numeric properties start at 0, so an unset rate, amount or year cannot be told from a real
    ''' zero. The money amounts are Integer and cannot exceed 2,147,483,647; CInt on a larger value
    ''' throws OverflowException. ConsumptionTax is Integer, so a fractional rate is lost: CInt(8.5)
    ''' gives 8, because Visual Basic rounds halves to even. Cost items such as CommonTemporaryCosts
    ''' are String, so they must be parsed before arithmetic. ConstructionKbn and
    ''' ConstractionKbnName share the summary 工事区分, as do AreaCode and AreaName with 地域区分. Each pair
    ''' holds two separate values, and setting one does not update the other.
    ''' </summary>
    Public Class DirectBaseConstructionDataEntity
        ''' <summary>
        ''' 契約ID
        ''' </summary>
        Public Property ContractId As String = String.Empty

        ''' <summary>
        ''' 許可番号
        ''' </summary>
        Public Property LicenseNumber As String = String.Empty

        ''' <summary>
        ''' 見積区分
        ''' </summary>
        Public Property EstimateDivision As String = String.Empty

        ''' <summary>
        ''' 工事番号
        ''' </summary>
        Public Property ConstructionNumber As String = String.Empty

        ''' <summary>
        ''' 工事名
        ''' </summary>
        Public Property ConstructionName As String = String.Empty

        ''' <summary>
        ''' 工事場所
        ''' </summary>
        Public Property ConstructionPlace As String = String.Empty

        ''' <summary>
        ''' 発注者
        ''' </summary>
        Public Property ConstructionOrder As String = String.Empty

        ''' <summary>
        ''' 有効数字
        ''' </summary>
        Public Property EffectiveDigit As String = String.Empty

        ''' <summary>
        ''' 工事工種
        ''' </summary>
        Public Property WorkItem As String = String.Empty

        ''' <summary>
        ''' 経費補正率
        ''' </summary>
        Public Property KeihiCorrectionFactor As Decimal

        ''' <summary>
        ''' 市町村補正
        ''' </summary>
        Public Property CityCorrection As String = String.Empty

        ''' <summary>
        ''' 地域補正
        ''' </summary>
        Public Property AreaCorrection As String = String.Empty

        ''' <summary>
        ''' 特殊地域・作業補正
        ''' </summary>
        Public Property ImageUp As String = String.Empty

        ''' <summary>
        ''' 積雪寒冷補正
        ''' </summary>
        Public Property SeasonCorrection As Decimal

        ''' <summary>
        ''' 標高加算
        ''' </summary>
        Public Property Height As Decimal

        ''' <summary>
        ''' 離島航路補正
        ''' </summary>
        Public Property SeaCorrection As String = String.Empty

        ''' <summary>
        ''' 前払金率
        ''' </summary>
        Public Property PrepaymentRate As Decimal

        ''' <summary>
        ''' Integer with no initializer, so it reads 0 until assigned.
        ''' </summary>
        Public Property CompensationMethod As Integer

        ''' <summary>
        ''' 工事区分
        ''' </summary>
        Public Property ConstructionKbn As String = String.Empty

        ''' <summary>
        ''' 地域区分
        ''' </summary>
        Public Property AreaCode As String = String.Empty

        ''' <summary>
        ''' 単価適応月
        ''' </summary>
        Public Property UnitPriceEffectiveDate As String = String.Empty

        ''' <summary>
        ''' 単価刊行物
        ''' </summary>
        Public Property PricePublications As String = String.Empty

        ''' <summary>
        ''' 作成日
        ''' </summary>
        Public Property MakeDate As String = String.Empty

        ''' <summary>
        ''' 消費税率
        ''' </summary>
        Public Property ConsumptionTax As Integer

        ''' <summary>
        ''' 共通仮設費
        ''' </summary>
        Public Property CommonTemporaryCosts As String = String.Empty

        ''' <summary>
        ''' 環境補正
        ''' </summary>
        Public Property ImageCorrection As String = String.Empty

        ''' <summary>
        ''' 現場管理費
        ''' </summary>
        Public Property SiteManagementCosts As String = String.Empty

        ''' <summary>
        ''' 一般管理費
        ''' </summary>
        Public Property GeneralManagementCosts As String = String.Empty

        ''' <summary>
        ''' 工事原価
        ''' </summary>
        Public Property ConstractionCosts As String = String.Empty

        ''' <summary>
        ''' 増減共通仮設費
        ''' </summary>
        Public Property CngCommonTemporaryCosts As String = String.Empty

        ''' <summary>
        ''' 増減環境
        ''' </summary>
        Public Property CngImageCorrection As String = String.Empty

        ''' <summary>
        ''' 増減現場管理費
        ''' </summary>
        Public Property CngSiteManagementCosts As String = String.Empty

        ''' <summary>
        ''' 増減一般管理費
        ''' </summary>
        Public Property CngGeneralManagementCosts As String = String.Empty

        ''' <summary>
        ''' 増減工事原価
        ''' </summary>
        Public Property ChangeConstractionCosts As String = String.Empty

        ''' <summary>
        ''' 計画金額
        ''' </summary>
        Public Property PlanedMoney As Integer

        ''' <summary>
        ''' 契約金額
        ''' </summary>
        Public Property ContractPrice As Integer

        ''' <summary>
        ''' 1回目計画金額
        ''' </summary>
        Public Property PlanedMoney1 As Integer

        ''' <summary>
        ''' 1回目契約金額
        ''' </summary>
        Public Property ContractPrice1 As Integer

        ''' <summary>
        ''' 備考
        ''' </summary>
        Public Property Remarks As String = String.Empty

        ''' <summary>
        ''' 基準年度
        ''' </summary>
        Public Property YardstickAppliedYear As Integer

        ''' <summary>
        ''' 経費対象年度
        ''' </summary>
        Public Property ExpensesAppliedYear As Integer

        ''' <summary>
        ''' 機械損料基準年度
        ''' </summary>
        Public Property MachineAppliedYear As Integer

        ''' <summary>
        ''' 更新日時
        ''' </summary>
        Public Property UpdateDate As String = String.Empty

        ''' <summary>
        ''' 工事区分
        ''' </summary>
        Public Property ConstractionKbnName As String = String.Empty

        ''' <summary>
        ''' 地域区分
        ''' </summary>
        Public Property AreaName As String = String.Empty

    End Class
End Namespace
