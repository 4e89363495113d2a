Namespace Global.Evdadex.Common

    ''' <summary>
    ''' 見積区分（工事区分）。値は WorkKubun（作業区分）の数値と同じ。
    ''' 端数調整時、値 3 は単価表コード "13"（工種レベル 3）、値 2 は "12"（工種レベル 2）を選び、
    ''' 値 4 は上水道（管材費の半額計上）。同じ値に業務ごとの名前を付けている。
    ''' </summary>
    Public Enum EstimateDivisions
        ''' <summary>1:一般土木</summary>
        Kanri = 1
        ''' <summary>2:治山・林道（端数調整 "12"）</summary>
        Pavement = 2
        ''' <summary>
        ''' These are further names for value 2, the same as Pavement.
        ''' </summary>
        Ichiban = 2
        Ordinary = 2
        Sanshutsu = 2
        AddingWork = 2
        SaikenGaisyutuhi = 2
        Kensetsu = 2
        Kyouryo = 2
        Bridge = 2
        NakazumeLabor = 2
        concretePost = 2
        DoboJinnryoku = 2
        KoushuDan = 2
        Challenge = 2
        SplitEstimate = 2
        Parking = 2
        RiverChannels = 2
        C0206_ConstructionCost = 2
        ''' <summary>3:土地改良（端数調整 "13"）</summary>
        LandImprovement = 3
        ''' <summary>
        ''' These are further names for value 3, the same as LandImprovement.
        ''' </summary>
        GeneralConstruction = 3
        Tokubetsu = 3
        Aspc = 3
        ReconstructionWork = 3
        SaikenBuhinKae = 3
        Shicyoson = 3
        Yakubutu = 3
        RouteBoard = 3
        NakazumeMaterial = 3
        conDetails = 3
        DoboKiki = 3
        Koushuhyo = 3
        Expense = 3
        EstimateDivisionsModule = 3
        CivilEngineeringWorks = 3
        C0203_ConstructionCost = 3
        ''' <summary>4:上水道（管材費半額）</summary>
        Maintenance = 4
        ''' <summary>
        ''' These are further names for value 4, the same as Maintenance.
        ''' </summary>
        DemolitionWork = 4
        Shunoji = 4
        WorkCategoryA = 4
        HalfRad = 4
        DirectSupply = 4
        ''' <summary>工種番号 9:仮設合計（工種番号と比較）</summary>
        Chushajo = 9
    End Enum

    ''' <summary>
    ''' 見積区分（工事区分）の名称
    ''' </summary>
    Public NotInheritable Class EstimateDivisionNames

        ''' <summary>工事区分の値と名称</summary>
        Private Shared ReadOnly _names As New Dictionary(Of Integer, String) From {
            {1, "一般土木"},
            {2, "治山・林道"},
            {3, "土地改良"},
            {4, "上水道"}}

        ''' <summary>
        ''' The private constructor blocks instances; names are looked up through GetValue.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' 工事区分の列挙名（DocumentPrintDefinition.WorkKbn または EstimateDivisions の名前、
        ''' 名前のない値は数字）から名称を返す。該当しなければ空文字。
        ''' </summary>
        ''' <param name="name">列挙名</param>
        ''' <returns>工事区分名称</returns>
        Public Shared Function GetValue(ByVal name As String) As String
            ' value starts at -1, which is not a key in _names, so a name that parses as neither
            ' enum returns empty.
            Dim workKbn As Global.Evdadex.DocumentPrint.Definition.DocumentPrintDefinition.WorkKbn
            Dim division As EstimateDivisions
            Dim value As Integer = -1

            If String.IsNullOrEmpty(name) Then Return String.Empty

            ' WorkKbn is tried first, so a name defined in both enums takes WorkKbn's value.
            ' Enum.TryParse also accepts numeric text: "3" gives 土地改良, while "99" parses but has
            ' no entry.
            If [Enum].TryParse(name, workKbn) Then
                value = CInt(workKbn)
            ElseIf [Enum].TryParse(name, division) Then
                value = CInt(division)
            End If

            ' Only values 1 to 4 have names, so value 9 (Chushajo) returns empty.
            If _names.ContainsKey(value) Then
                Return _names(value)
            End If
            Return String.Empty
        End Function

    End Class

End Namespace
