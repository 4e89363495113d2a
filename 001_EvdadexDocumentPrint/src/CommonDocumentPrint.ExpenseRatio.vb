' Works out one overhead-expense rate and the resulting amount for a print entity. identityIdCode
' "1" to "4" chooses which of the four overhead categories labelled at the start is computed.
' CalcExpenseRatio reads the rate master through GetExpenseRate and picks a base rate by where the
' target amount falls against the master's smallest and biggest target amounts, then layers
' district, ICT, two-day-week, marine and season or height corrections on top. Each step edits
' ent.CostRate and wraps ent.CalcFomula2 in a new pair of parentheses, so the order of the steps
' is also the order read in the printed formula. A header override read through GetKeihiRit then
' decides whether the result stays a rate or becomes a fixed amount, and Costs, the display
' formulas and the Himoku values are filled from that.
Imports Tortalix.Standard
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Evdadex.Common
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.BaseClasses
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Operation
Imports System.Math
Imports Tortalix.Standard.Utilities

Partial Public Class CommonDocumentPrint

#Region "Methods"


    ''' <summary>
    ''' 諸経費率の計算
    ''' </summary>
    ''' <param name="entHeader"></param>
    ''' <param name="ent"></param>
    ''' <param name="identityIdCode"></param>
    ''' <param name="targetAmountForRate"></param>
    ''' <param name="hoseiflg"></param>
    ''' <remarks></remarks>
    Public Shared Sub CalcExpenseRatio(ByVal entHeader As DocumentPrintEntity, ByRef ent As DocumentPrintEntity, ByVal identityIdCode As String, ByVal targetAmountForRate As Decimal, Optional ByVal hoseiflg As Int32 = 0)
        ' Any failure is logged and rethrown, so ent may be left partly filled when the caller
        ' sees the exception.
        Try

            ' pA and pB stay 0 unless a formula branch reads them from the master, so the Case "4"
            ' above-maximum path prints 0 for both.
            Dim pA As Double = 0 'A係数
            Dim pB As Double = 0 'b係数
            Dim sKeihiRatio1 As New ExpenseRateEntity 'A試算用諸経費率ﾏｽﾀｴﾝﾃｨﾃｨ
            Dim sKeihiRatio2 As ExpenseRateEntity 'A試算用諸経費率補正ﾏｽﾀｴﾝﾃｨﾃｨ
            ' Holds the header's override text for this category; it stays empty when hoseiflg is
            ' non-zero, which forces the plain rate path further down.
            Dim wHoseiName As String

            '================
            '見出し作成
            '================
            Select Case identityIdCode
                ' Only codes "1" to "4" set the labels; any other code leaves the label fields as
                ' they came in. Himoku6 and Himoku7 label the target amount and the rate whose
                ' values are written at the very end.
                Case "1"
                    ent.Taisyogaku1 = "共通仮設費対象額"
                    ent.Taisyogaku2 = "共通仮設費（率計上）"
                    ent.Himoku1 = "共通仮設費（処分費除く）"
                    ent.Himoku2 = "処分費対象額"
                    ent.Himoku6 = "共通仮設費対象額"
                    ent.Himoku7 = "共通仮設費率"
                Case "2"
                    ent.Taisyogaku1 = "現場管理費対象額"
                    ent.Taisyogaku2 = "現場管理費（率計上）"
                    ent.Himoku1 = "純工事費"
                    ent.Himoku2 = "処分費対象額"
                    ent.Himoku6 = "現場管理費対象額"
                    ent.Himoku7 = "現場管理費率"
                Case "3"
                    ent.Taisyogaku1 = "一般管理費対象額"
                    ent.Taisyogaku2 = "一般管理費（率計上）"
                    ent.Himoku1 = "工事原価"
                    ent.Himoku2 = "処分費対象額"
                    ent.Himoku6 = "一般管理費対象額"
                    ent.Himoku7 = "一般管理費率"
                Case "4"
                    ent.Taisyogaku1 = "現場環境改善費対象額"
                    ent.Taisyogaku2 = "現場環境改善費（率計上）"
                    ent.Himoku1 = "直接工事費計"
                    ent.Himoku2 = "処分費対象額"
                    ent.Himoku6 = "現場環境改善費対象額"
                    ent.Himoku7 = "現場環境改善費率"
            End Select

            '================
            '元率の計算
            '================
            '対象額別諸経費率の作成
            GetExpenseRate(entHeader, sKeihiRatio1, identityIdCode, entHeader.DatabaseConnectionName)

            '最大～最小対象額までの間の場合
            Select Case Convert.ToDouble(targetAmountForRate)
                ' Cases are tested in order, so a target exactly equal to SmallestTargetMoney
                ' takes this floor branch and gets MaximumValue. CalcFomula2 holds a "<="
                ' comparison here, which later steps test for to recognise this branch.
                Case Is <= sKeihiRatio1.SmallestTargetMoney '最小対象額以下の場合
                    ent.CostRate = sKeihiRatio1.MaximumValue
                    ent.Himoku3 = "最小対象額"
                    ent.HimokuV3 = CDec(sKeihiRatio1.SmallestTargetMoney).ToString("#,0")
                    ent.Himoku4 = "最大値"
                    ent.HimokuV4 = sKeihiRatio1.MaximumValue
                    ent.Himoku5 = "対象額"
                    ent.HimokuV5 = targetAmountForRate.ToString("#,0")
                    ent.CalcValue2 = ent.CostRate
                    ent.CalcFomula2 = targetAmountForRate.ToString("#,0") & " <= " & CDec(sKeihiRatio1.SmallestTargetMoney).ToString("#,0")

                ' A target above BiggesTargetMoney normally gets the capped minimum rate. For
                ' codes "1" and "2", a BiggesTargetMoney of 0 or less means no cap: with both
                ' bounds 0 and a target of 5,000,000, the target is not <= 0 but is > 0, so
                ' control lands here and falls through to the formula instead.
                Case Is > sKeihiRatio1.BiggesTargetMoney '最大対象額より大きい場合

                    Select Case identityIdCode
                        Case "1"
                            If sKeihiRatio1.BiggesTargetMoney > 0 Then
                                ent.CostRate = sKeihiRatio1.MimiumValue
                                ent.Himoku3 = "最大対象額"
                                ent.HimokuV3 = CDec(sKeihiRatio1.BiggesTargetMoney).ToString("#,0")
                                ent.Himoku4 = "最小値"
                                ent.HimokuV4 = sKeihiRatio1.MimiumValue
                                ent.Himoku5 = "対象額"
                                ent.HimokuV5 = targetAmountForRate.ToString("#,0")
                                ent.CalcValue2 = ent.CostRate
                                ' CalcFomula2 here is only the minimum value itself, with no
                                ' comparison text.
                                ent.CalcFomula2 = CDec(sKeihiRatio1.MimiumValue)
                            Else
                                '乗率計算
                                'Costrate = (fAカリ * (対象額 ^ flb)) * 100) / 100
                                pA = sKeihiRatio1.VariableA
                                pB = sKeihiRatio1.VariableB
                                ' Fix(x * 100 + 0.5) / 100 rounds the rate to two decimals for
                                ' non-negative x. With pA = 10, pB = -0.2 and a target of
                                ' 1,000,000, the power is 0.0631 and x is 0.631; 63.1 + 0.5 =
                                ' 63.6, Fix gives 63, and the rate is 0.63.
                                ent.CostRate = Fix(pA * System.Math.Pow(Convert.ToDouble(targetAmountForRate), pB) * 100 + 0.5) / 100
                                ent.Himoku3 = "A"
                                ent.HimokuV3 = pA
                                ent.Himoku4 = "b"
                                ent.HimokuV4 = pB
                                ent.Himoku5 = "対象額"
                                ent.HimokuV5 = targetAmountForRate.ToString("#,0")
                                ent.CalcValue2 = ent.CostRate
                                ent.CalcFomula2 = " ( " & pA & " * ( " & targetAmountForRate & " ^ " & pB & " ) " & "* 100) / 100"
                            End If
                        Case "2"
                            If sKeihiRatio1.BiggesTargetMoney > 0 Then
                                ent.CostRate = sKeihiRatio1.MimiumValue
                                ent.Himoku3 = "最大対象額"
                                ent.HimokuV3 = CDec(sKeihiRatio1.BiggesTargetMoney).ToString("#,0")
                                ent.Himoku4 = "最小値"
                                ent.HimokuV4 = sKeihiRatio1.MimiumValue
                                ent.Himoku5 = "対象額"
                                ent.HimokuV5 = targetAmountForRate.ToString("#,0")
                                ent.CalcValue2 = ent.CostRate
                                ent.CalcFomula2 = CDec(sKeihiRatio1.MimiumValue)
                            Else
                                '乗率計算
                                'Costrate = (fAカリ * (対象額 ^ flb)) * 100) / 100
                                pA = sKeihiRatio1.VariableA
                                pB = sKeihiRatio1.VariableB
                                ent.CostRate = Fix(pA * System.Math.Pow(Convert.ToDouble(targetAmountForRate), pB) * 100 + 0.5) / 100
                                ent.Himoku3 = "A"
                                ent.HimokuV3 = pA
                                ent.Himoku4 = "b"
                                ent.HimokuV4 = pB
                                ent.Himoku5 = "対象額"
                                ent.HimokuV5 = targetAmountForRate.ToString("#,0")
                                ent.CalcValue2 = ent.CostRate
                                ent.CalcFomula2 = " ( " & pA & " * ( " & Convert.ToDouble(targetAmountForRate) & " ^ " & pB & " ) " & "* 100) / 100"
                            End If
                        ' Codes "3" and "4" take the minimum value whenever the target is above
                        ' BiggesTargetMoney, with no check for a zero bound.
                        Case "3"
                            ent.CostRate = sKeihiRatio1.MimiumValue
                            ent.Himoku3 = "最大対象額"
                            ent.HimokuV3 = CDec(sKeihiRatio1.BiggesTargetMoney).ToString("#,0")
                            ent.Himoku4 = "最小値"
                            ent.HimokuV4 = sKeihiRatio1.MimiumValue
                            ent.Himoku5 = "対象額"
                            ent.HimokuV5 = targetAmountForRate.ToString("#,0")
                            ent.CalcValue2 = ent.CostRate
                            ent.CalcFomula2 = CDec(sKeihiRatio1.MimiumValue)
                        ' pA and pB are still 0 at this point, so the A and b values shown for
                        ' this case are 0.
                        Case "4"
                            ent.CostRate = sKeihiRatio1.MimiumValue
                            ent.Himoku3 = "A"
                            ent.HimokuV3 = pA
                            ent.Himoku4 = "b"
                            ent.HimokuV4 = pB
                            ent.Himoku5 = "対象額"
                            ent.HimokuV5 = targetAmountForRate.ToString("#,0")
                            ent.CalcValue2 = ent.CostRate
                            ent.CalcFomula2 = CDec(sKeihiRatio1.MimiumValue)
                    End Select

                ' Reached when the target is above SmallestTargetMoney and at most
                ' BiggesTargetMoney; a target equal to the biggest amount is therefore computed by
                ' formula rather than capped.
                Case Else       '最小～最大対象額までの間の場合
                    pA = sKeihiRatio1.VariableA
                    pB = sKeihiRatio1.VariableB

                    Select Case identityIdCode
                        Case "1"
                            '乗率計算
                            'Costrate = (fAカリ * (対象額 ^ flb)) * 100) / 100
                            ent.CostRate = Fix(pA * System.Math.Pow(Convert.ToDouble(targetAmountForRate), pB) * 100 + 0.5) / 100
                            ent.CalcFomula2 = pA.ToString("#,0.#####") & " * ( " & targetAmountForRate.ToString("#,0") & " ^ " & pB & " )"
                        Case "2"
                            '乗率計算
                            'Costrate = (fAカリ * (対象額 ^ flb)) * 100) / 100
                            ent.CostRate = Fix(pA * System.Math.Pow(Convert.ToDouble(targetAmountForRate), pB) * 100 + 0.5) / 100
                            ent.CalcFomula2 = pA.ToString("#,0.#####") & " * ( " & targetAmountForRate.ToString("#,0") & " ^ " & pB & " )"
                        ' Code "3" uses a base-10 logarithm instead of a power. With pA = -2, pB =
                        ' 20 and a target of 100,000,000, Log10 is 8 and -16 + 20 = 4; 4 * 100 +
                        ' 0.5 = 400.5 fixes to 400, giving 4.00.
                        Case "3"
                            '対数計算
                            'Costrate = Int(((fAカリ * Log10(対象額) + flb) * 100) + 0.5) / 100
                            ent.CostRate = CType((Fix(((pA * Log10(Convert.ToDouble(targetAmountForRate))) + pB) * 100 + 0.5) / 100), Decimal)
                            ent.CalcFomula2 = pA.ToString("#,0.#####") & " * Log10( " & targetAmountForRate.ToString("#,0") & " ) + " & pB
                        Case "4"
                            '乗率計算
                            'Costrate = (fAカリ * (対象額 ^ flb)) * 100) / 100
                            ent.CostRate = Fix(pA * System.Math.Pow(Convert.ToDouble(targetAmountForRate), pB) * 100 + 0.5) / 100
                            ent.CalcFomula2 = pA.ToString("#,0.#####") & " * ( " & targetAmountForRate.ToString("#,0") & " ^ " & pB & " )"
                    End Select
                    ' These labels and values are the same for all four codes, so they are set
                    ' once after the inner Select. HimokuV3 keeps up to five decimals of A.
                    ent.Himoku3 = "A"
                    ent.HimokuV3 = pA.ToString("#,0.#####")
                    ent.Himoku4 = "b"
                    ent.HimokuV4 = pB
                    ent.Himoku5 = "対象額"
                    ent.HimokuV5 = targetAmountForRate.ToString("#,0")
                    ent.CalcValue2 = ent.CostRate
            End Select

            'A試算用諸経費率補正ﾏｽﾀｴﾝﾃｨﾃｨ
            sKeihiRatio2 = New ExpenseRateEntity


            ' Code "3" reads the correction master through the overload without a category number.
            ' Other codes pass the code converted to an integer, so a non-numeric code would fail
            ' in CInt here.
            If identityIdCode.Equals("3") Then
                GetExpenseRateRevision(entHeader, sKeihiRatio2, entHeader.DatabaseConnectionName)
            Else
                GetExpenseRateRevision(entHeader, sKeihiRatio2, CInt(identityIdCode), entHeader.DatabaseConnectionName)
            End If

            '地域係数補正
            Select Case identityIdCode
                Case "3"
                    ' The factor is applied only when it parses to a positive value, so a zero or
                    ' negative result leaves the code "3" rate unchanged. For example, 4.00 * 1.05
                    ' * 100 + 0.5 = 420.5, which fixes to 420 and gives 4.20.
                    ent.DistrictCorrection = Parse.ToDecimal(sKeihiRatio2.CorrectionFactor, False)

                    If ent.DistrictCorrection > 0 Then
                        ent.CostRate = Fix((ent.CostRate * ent.DistrictCorrection * 100) + 0.5D) / 100
                        ent.CalcFomula2 = "(" & ent.CalcFomula2 & ") * " & ent.DistrictCorrection
                    End If
                ' Code "4" gets no district correction.
                Case "4"

                Case Else
                    ' The "<=" text from the floor branch is swapped for the rate itself. The
                    ' correction then wraps a number rather than a comparison, and the final "rate
                    ' = " prefix is no longer skipped.
                    If ent.CalcFomula2.Contains("<=") Then
                        ent.CalcFomula2 = ent.CostRate
                    End If
                    ' A Nothing factor skips the correction. CalculationMethod 0 multiplies the
                    ' rate by the factor and any other value adds it: 0.63 with a factor of 1.1
                    ' becomes 0.693 by multiplying, but 1.73 by adding.
                    If Not sKeihiRatio2.CorrectionFactor Is Nothing Then
                        ent.DistrictCorrection = CType(sKeihiRatio2.CorrectionFactor, Decimal)
                        If sKeihiRatio1.CalculationMethod = 0 Then
                            ent.CalcFomula2 = "(" & ent.CalcFomula2 & ") * " & ent.DistrictCorrection
                            ent.CostRate = ent.CostRate * ent.DistrictCorrection
                        Else
                            ent.CalcFomula2 = "(" & ent.CalcFomula2 & ") + " & ent.DistrictCorrection
                            ent.CostRate = ent.CostRate + ent.DistrictCorrection
                        End If
                        ' WorkKubun 3 keeps the unrounded corrected rate here. The unconditional
                        ' rounding after the later adjustments still brings it to two decimals.
                        If entHeader.WorkKubun <> 3 Then
                            ent.CostRate = (Int(ent.CostRate * 100 + 0.5D) / 100)
                        End If
                    End If
            End Select


            'ICT適用現場でロボットの割増あれば率に適用
            Select Case identityIdCode
                ' The ICT and two-day-week adjustments apply only to codes other than "3" and "4".
                Case "3", "4"
                Case Else
                    Dim fDiv As String = String.Empty
                    ' FirstOrChange 1 selects the ...First header fields and any other value
                    ' selects the ...Change fields. The same choice recurs in the later steps.
                    If entHeader.FirstOrChange = 1 Then
                        fDiv = entHeader.IctFlagFirst
                    Else
                        fDiv = entHeader.IctFlagChange
                    End If
                    ' GetIctCorrection is called only when the chosen flag is "1". wkDiv is passed
                    ' as "1" or "2" according to the code, and stays empty for any other code.
                    If fDiv = "1" Then
                        Dim wkDiv As String = String.Empty
                        Select Case identityIdCode
                            Case "1"
                                wkDiv = "1"
                            Case "2"
                                wkDiv = "2"
                        End Select

                        Dim idv As String = String.Empty
                        ent.CostRate = GetIctCorrection(entHeader, wkDiv, ent.CostRate, fDiv, idv)
                        ' When idv is non-empty after the call, it is printed as a multiplier
                        ' around the formula so far. The rate itself is whatever GetIctCorrection
                        ' returned.
                        If idv <> String.Empty Then
                            ent.CalcFomula2 = "(" & ent.CalcFomula2 & ") * " & idv
                        End If
                    End If
            End Select

            Select Case identityIdCode
                Case "3", "4"
                Case Else
                    '週休２日対応現場でロボットの割増あれば率に適用
                    Dim fDiv As String = String.Empty
                    If entHeader.FirstOrChange = 1 Then
                        fDiv = entHeader.WeekCorrectionFirst
                    Else
                        fDiv = entHeader.WeekCorrectionChange
                    End If
                    Dim wkDiv As String = String.Empty
                    Select Case identityIdCode
                        Case "1"
                            wkDiv = "3"
                        Case "2"
                            wkDiv = "4"
                    End Select

                    Dim idv As String = String.Empty
                    ' Unlike the ICT step, GetDayOffCorrection is called whatever the flag value,
                    ' and the flag is passed in. wkDiv uses "3" and "4" here, where the ICT step
                    ' used "1" and "2".
                    ent.CostRate = GetDayOffCorrection(entHeader, wkDiv, ent.CostRate, fDiv, idv)
                    If idv <> String.Empty Then
                        ent.CalcFomula2 = "(" & ent.CalcFomula2 & ") * " & idv
                    End If
            End Select

            '化工、土木で陸、海に分かれている工種採用＝1の現場補正を率に適用
            If identityIdCode = "1" Then

                ' Reset first, so MarinTransportCorrection reads 0 whenever the condition below
                ' fails.
                ent.MarinTransportCorrection = 0
                ' Only code "1" with WorkKubun 1, TypeNbr "5" and SeaCorrection "1" gets this
                ' additive correction. And evaluates every operand rather than stopping at the
                ' first false one.
                If entHeader.WorkKubun = 1 And entHeader.TypeNbr = "5" And entHeader.SeaCorrection = "1" Then
                    ' Kousyu is padded to three digits, so a value of 1 matches "001", which adds
                    ' 0.8 points; every other work type adds 0.6, so 0.63 becomes 1.23.
                    Select Case entHeader.Kousyu.ToString.PadLeft(3, "0"c)
                        Case "001"      '土木一般
                            ent.MarinTransportCorrection = 0.8
                        Case "002", "004"    '造成  地下構造物
                            ent.MarinTransportCorrection = 0.6
                        Case "003"
                            ent.MarinTransportCorrection = 0.6
                        Case Else
                            ent.MarinTransportCorrection = 0.6
                    End Select
                    ent.CostRate = ent.CostRate + ent.MarinTransportCorrection
                    ent.CalcFomula2 = "(" & ent.CalcFomula2 & ") + " & ent.MarinTransportCorrection
                End If

            End If

            '自動補正項目を考慮して率値の再計算
            Select Case identityIdCode
                Case "2"
                    ' A positive JikiHosei is added and takes precedence. Only when it is 0 or
                    ' less is HotsummerRateFirst or HotsummerRateChange, chosen by FirstOrChange,
                    ' added, and then only when that value is not null and not "0".
                    If entHeader.JikiHosei > 0 Then
                        ent.CostRate = ent.CostRate + CDec(entHeader.JikiHosei)
                        ent.CalcFomula2 = "(" & ent.CalcFomula2 & ") + " & entHeader.JikiHosei
                    Else
                        If entHeader.FirstOrChange = 1 Then
                            If (Not IsNull(entHeader.HotsummerRateFirst)) AndAlso (entHeader.HotsummerRateFirst <> "0") Then
                                ent.CostRate = ent.CostRate + CType(entHeader.HotsummerRateFirst, Decimal)
                                ent.CalcFomula2 = "(" & ent.CalcFomula2 & ") + " & entHeader.HotsummerRateFirst
                            End If
                        Else
                            If (Not IsNull(entHeader.HotsummerRateChange)) AndAlso (entHeader.HotsummerRateChange <> "0") Then
                                ent.CostRate = ent.CostRate + CType(entHeader.HotsummerRateChange, Decimal)
                                ent.CalcFomula2 = "(" & ent.CalcFomula2 & ") + " & entHeader.HotsummerRateChange
                            End If
                        End If
                    End If
                    ' Independently of the step above, code "2" adds a flat 2 points for WorkKubun
                    ' 1, work type "008" and a TeichoHeight of 20 or more.
                    If entHeader.WorkKubun = 1 And entHeader.Kousyu.ToString.PadLeft(3, "0"c) = "008" And entHeader.TeichoHeight >= 20 Then
                        ent.CostRate = ent.CostRate + 2
                        ent.CalcFomula2 = "(" & ent.CalcFomula2 & ") + " & 2
                    End If
            End Select

            '四捨五入
            ent.CostRate = (Int(ent.CostRate * 100 + 0.5D) / 100)

            If identityIdCode.Equals("3") Then
                GetExpenseRateRevision(entHeader, sKeihiRatio2, entHeader.DatabaseConnectionName)
            Else
                GetExpenseRateRevision(entHeader, sKeihiRatio2, CInt(identityIdCode), entHeader.DatabaseConnectionName)
            End If

            '================
            '割当用の計算
            '================

            wHoseiName = String.Empty

            ' A non-zero hoseiflg keeps wHoseiName empty, so the header override is ignored and
            ' the rounded CostRate is used as is. On the first side, code "2" reads
            ' SiteManagementCosts.
            If hoseiflg = 0 Then
                If entHeader.FirstOrChange = 1 Then
                    Select Case identityIdCode
                        Case "1"
                            wHoseiName = entHeader.CommonTemporaryCostsFirst
                        Case "2"
                            wHoseiName = entHeader.SiteManagementCosts
                        Case "3"
                            wHoseiName = entHeader.GeneralManagementCosts
                        Case "4"
                            wHoseiName = entHeader.ImageCorrectionFirst
                    End Select
                Else
                    Select Case identityIdCode
                        Case "1"
                            wHoseiName = entHeader.CommonTemporaryCostsChange
                        Case "2"
                            wHoseiName = entHeader.SiteManagementCostsChange
                        Case "3"
                            wHoseiName = entHeader.GeneralManagementCostsChange
                        Case "4"
                            wHoseiName = entHeader.ImageCorrectionChange
                    End Select
                End If
            End If


            Dim hoseisyu As String = ""

            ' This call runs even when wHoseiName is empty. The value used for the amount comes
            ' from the second call below.
            GetKeihiRit(ent.CostRate, wHoseiName, hoseisyu)


            ' The branches below depend on hoseisyu being "+", "*" or empty after GetKeihiRit.
            If wHoseiName = "" Then '金額補正式がなしならば
                ' With no override, Costs is TargetAmountForRate times the rate taken as a
                ' percentage: 10,000,000 at 0.63 gives 63,000 before TC or RO is applied. The
                ' amount uses ent.TargetAmountForRate, not the targetAmountForRate argument used
                ' to look up the rate. Code "3" passes 1 to TC and code "4" passes -2; other codes
                ' use RO with -2 when WorkKubun is 3, else TC with -2.
                ent.RateAssignment = ent.CostRate
                Select Case identityIdCode
                    Case "3"
                        ent.Costs = TC(ent.TargetAmountForRate * (ent.RateAssignment / 100), 1)
                    Case "4"
                        ent.Costs = TC(ent.TargetAmountForRate * (ent.RateAssignment / 100), -2)
                    Case Else
                        If entHeader.WorkKubun = 3 Then
                            ent.Costs = RO(ent.TargetAmountForRate * (ent.RateAssignment / 100), -2)
                        Else
                            ent.Costs = TC(ent.TargetAmountForRate * (ent.RateAssignment / 100), -2)
                        End If
                End Select
            Else
                ' GetKeihiRit's result is read as a fixed amount when it is above 999 and as a
                ' rate percentage otherwise; hoseisyu picks how it combines with the computed
                ' rate.
                Dim wCostKeihi As Decimal
                wCostKeihi = GetKeihiRit(ent.CostRate, wHoseiName, hoseisyu)

                If hoseisyu.Equals("+") Then
                    ' For "+" with an amount, the rate-based cost is computed first with CostRate
                    ' and the amount is added on top, so 63,000 plus 50,000 gives 113,000.
                    ' RateAssignment is then overwritten with the amount, so HimokuV7 shows the
                    ' amount, not a rate.
                    If wCostKeihi > 999 Then
                        ent.RateAssignment = ent.CostRate
                        Select Case identityIdCode
                            Case "3"
                                ent.Costs = (TC(ent.TargetAmountForRate * ent.RateAssignment / 100, 1)) + wCostKeihi
                            Case "4"
                                ent.Costs = (TC(ent.TargetAmountForRate * (ent.RateAssignment / 100), -2)) + wCostKeihi
                            Case Else
                                If entHeader.WorkKubun = 3 Then
                                    ent.Costs = (RO(ent.TargetAmountForRate * ent.RateAssignment / 100, -2)) + wCostKeihi
                                Else
                                    ent.Costs = (TC(ent.TargetAmountForRate * ent.RateAssignment / 100, -2)) + wCostKeihi
                                End If
                        End Select
                        ent.RateAssignment = wCostKeihi
                        ' The override text is appended to CalcFomula2 without parentheses.
                        ent.CalcFomula2 &= wHoseiName
                    Else
                        ' For "+" with a rate, the returned value replaces CostRate outright and
                        ' drives Costs.
                        ent.CostRate = wCostKeihi
                        ent.RateAssignment = wCostKeihi
                        Select Case identityIdCode
                            Case "3"
                                ent.Costs = TC(ent.TargetAmountForRate * (ent.RateAssignment / 100), 1)
                                ' The CalcFomula3 written here for code "3" is rebuilt after the
                                ' branches end.
                                ent.CalcFomula3 = "(" & ent.CalcFomula2 & ")" & wHoseiName
                            Case "4"
                                ent.Costs = TC(ent.TargetAmountForRate * (ent.RateAssignment / 100), -2)
                            Case Else
                                If entHeader.WorkKubun = 3 Then
                                    ent.Costs = RO(ent.TargetAmountForRate * (ent.RateAssignment / 100), -2)
                                Else
                                    ent.Costs = TC(ent.TargetAmountForRate * (ent.RateAssignment / 100), -2)
                                End If
                        End Select
                        ent.CalcFomula2 = "(" & ent.CalcFomula2 & ")" & wHoseiName
                    End If
                ElseIf hoseisyu.Equals("*") Then
                    If wCostKeihi > 999 Then
                        ' On this path the specified amount becomes Costs directly.
                        ent.RateAssignment = wCostKeihi
                        ent.Costs = wCostKeihi
                        ent.CalcFomula2 = "(" & ent.CalcFomula2 & ")" & "金額指定" & wHoseiName
                    Else
                        ' For "*" with a rate, the returned value replaces CostRate just as on the
                        ' "+" rate path; only the formula text differs.
                        ent.CostRate = wCostKeihi
                        ent.RateAssignment = wCostKeihi
                        Select Case identityIdCode
                            Case "3"
                                ent.Costs = TC(ent.TargetAmountForRate * (ent.RateAssignment / 100), 1)
                            Case "4"
                                ent.Costs = TC(ent.TargetAmountForRate * (ent.RateAssignment / 100), -2)
                            Case Else
                                If entHeader.WorkKubun = 3 Then
                                    ent.Costs = RO(ent.TargetAmountForRate * (ent.RateAssignment / 100), -2)
                                Else
                                    ent.Costs = TC(ent.TargetAmountForRate * (ent.RateAssignment / 100), -2)
                                End If
                        End Select
                        ent.CalcFomula2 = "(" & ent.CalcFomula2 & ")" & "指定% " & wHoseiName
                    End If
                ElseIf hoseisyu.Equals("") Then
                    ' With an empty operator, the returned value is used directly and CalcValue2
                    ' is updated to it, while CostRate keeps the computed rate. Above 999 the
                    ' value becomes Costs itself; otherwise it is applied as a percentage, and in
                    ' both cases CalcFomula2 is replaced outright rather than wrapped.
                    ent.RateAssignment = wCostKeihi
                    ent.CalcValue2 = ent.RateAssignment
                    If wCostKeihi > 999 Then
                        ent.RateAssignment = wCostKeihi
                        ent.Costs = wCostKeihi
                        ent.CalcFomula2 = wHoseiName & " 指定"
                    Else
                        ent.RateAssignment = wCostKeihi
                        Select Case identityIdCode
                            Case "3"
                                ent.Costs = TC(ent.TargetAmountForRate * (ent.RateAssignment / 100), 1)
                            Case "4"
                                ent.Costs = TC(ent.TargetAmountForRate * (ent.RateAssignment / 100), -2)
                            Case Else
                                If entHeader.WorkKubun = 3 Then
                                    ent.Costs = RO(ent.TargetAmountForRate * (ent.RateAssignment / 100), -2)
                                Else
                                    ent.Costs = TC(ent.TargetAmountForRate * (ent.RateAssignment / 100), -2)
                                End If
                        End Select
                        ent.CalcFomula2 = ent.Costs.ToString("#,0") & " = " & ent.TargetAmountForRate.ToString("#,0") & " * " & ent.RateAssignment & " 指定%  "
                    End If
                End If
            End If

            ' CalcFomula3 is rebuilt from the final Costs and RateAssignment on every path. Where
            ' RateAssignment holds an amount, the text shows that amount in the "%" position.
            ent.CalcFomula3 = ent.Costs.ToString("#,0") & " = " & ent.TargetAmountForRate.ToString("#,0") & " * " & ent.RateAssignment & " %  "

            ' A formula still holding "<=" can come only from the floor branch of codes "3" and
            ' "4", whose text was never swapped for a rate. All others get a "CostRate = " prefix.
            If Not ent.CalcFomula2.Contains("<=") Then
                ent.CalcFomula2 = ent.CostRate & " = " & ent.CalcFomula2
            End If

            ' CalcValue3 and HimokuV6 are formatted with thousands separators and no decimals, so
            ' any fractional part of the amounts is not printed.
            ent.CalcValue3 = ent.Costs.ToString("#,0")

            ent.HimokuV6 = ent.TargetAmountForRate.ToString("#,0")

            ent.HimokuV7 = ent.RateAssignment

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

    End Sub

#End Region

End Class
