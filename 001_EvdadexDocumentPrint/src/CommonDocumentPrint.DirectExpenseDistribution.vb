' Adds one expense amount into running bucket totals, choosing the buckets from an eight-character
' expense classification code. Two variants fill a Hashtable: one tests single digit positions
' against keys D1 to D8 and D11, the other branches on the first two digits to reach keys "02" to
' "15". Two variants fill a per-work-area Dic3, keyed by the work area plus a bucket code, by
' matching whole codes. One amount can land in several buckets in a single call. Every variant
' logs any exception and then passes it up to the caller.
Imports System.Data.SqlClient
Imports Evdadex.Operation
Imports Tortalix.Standard
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Data


Partial Public Class CommonDocumentPrint
    ''' <summary>
    ''' Matched as a whole code by both Dic3 variants; there, like "70000000", it adds nothing
    ''' through the If blocks.
    ''' </summary>
    Public Const BaseDivision As String = "10000000"

#Region "経費額分配処理"
    ''' <summary>
    ''' [ 経費額分配処理を行います ]
    ''' </summary>
    Public Shared Sub CalcDirectExpensesCosts(ByRef directConstructionCosts As Hashtable, _
                                              ByVal keihiKbn As String, _
                                              ByVal kingaku As Decimal)

        ' Each test runs independently, so one code can add the amount to several keys; no test
        ' excludes another.
        Try
            '変数宣言
            Dim kojiHikitsuke As Decimal = 0.0
            Dim processed As Boolean = False

            ' The plain And and Or do not short-circuit, so every Substring runs, and a code
            ' shorter than eight characters throws there. Example: "30000010" has first digit 3
            ' and a "0" at position 7, so D11 gets the amount; its "1" at position 6 also adds it
            ' to D7 further down.
            If (keihiKbn.Substring(0, 1) = "1" And keihiKbn.Substring(2, 6) = "000000") Or _
            (keihiKbn.Substring(0, 1) = "2" And keihiKbn.Substring(2, 6) = "000000") Or _
            (keihiKbn.Substring(0, 1) = "3" And keihiKbn.Substring(7, 1) = "0") Or _
            (keihiKbn.Substring(0, 1) = "4" And keihiKbn.Substring(7, 1) = "0") Or _
            (keihiKbn.Substring(0, 1) = "7" And keihiKbn.Substring(7, 1) = "0") Then

                ' A key that is absent returns Nothing, and CType turns that into 0, so a missing
                ' bucket starts from zero.
                kojiHikitsuke = CType(directConstructionCosts("D11"), Decimal) + kingaku
                directConstructionCosts("D11") = kojiHikitsuke
                processed = True
            End If

            ' A code such as "70000000" also passes the D11 test, because its last character is
            ' "0", so it is added to both D11 and D1.
            If (keihiKbn.Substring(0, 1) = "1" And keihiKbn.Substring(2, 6) = "000000") Or _
               (keihiKbn.Substring(0, 1) = "7" And keihiKbn.Substring(2, 6) = "000000") Then

                kojiHikitsuke = CType(directConstructionCosts("D1"), Decimal) + kingaku
                directConstructionCosts("D1") = kojiHikitsuke
                processed = True
            End If

            If (keihiKbn.Substring(0, 1) = "2" And keihiKbn.Substring(2, 6) = "000000") Then

                kojiHikitsuke = CType(directConstructionCosts("D2"), Decimal) + kingaku
                directConstructionCosts("D2") = kojiHikitsuke
                processed = True
            End If

            ' Positions 2 to 7 act as flags for D3 to D8. Example: "11010010" sets positions 3 and
            ' 6, so only D4 and D7 get the amount; D1 and D11 miss, because positions 2 to 7 are
            ' not all zero.
            If keihiKbn.Substring(2, 1) = "1" Then

                kojiHikitsuke = CType(directConstructionCosts("D3"), Decimal) + kingaku
                directConstructionCosts("D3") = kojiHikitsuke
                processed = True
            End If

            If keihiKbn.Substring(3, 1) = "1" Then
                kojiHikitsuke = CType(directConstructionCosts("D4"), Decimal) + kingaku
                directConstructionCosts("D4") = kojiHikitsuke
                processed = True
            End If

            If keihiKbn.Substring(4, 1) = "1" Then
                kojiHikitsuke = CType(directConstructionCosts("D5"), Decimal) + kingaku
                directConstructionCosts("D5") = kojiHikitsuke
                processed = True
            End If

            If keihiKbn.Substring(5, 1) = "1" Then
                kojiHikitsuke = CType(directConstructionCosts("D6"), Decimal) + kingaku
                directConstructionCosts("D6") = kojiHikitsuke
                processed = True
            End If

            If keihiKbn.Substring(6, 1) = "1" Then
                kojiHikitsuke = CType(directConstructionCosts("D7"), Decimal) + kingaku
                directConstructionCosts("D7") = kojiHikitsuke
                processed = True
            End If

            If keihiKbn.Substring(7, 1) = "1" Then
                kojiHikitsuke = CType(directConstructionCosts("D8"), Decimal) + kingaku
                directConstructionCosts("D8") = kojiHikitsuke
                processed = True
            End If

        Catch ex As Exception
            ' Logged here, then passed on, so the caller still sees the failure.
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' [ 経費額分配処理を行います ]
    ''' </summary>
    Public Shared Sub CalcReportDirectExpensesCosts(ByRef directConstructionCosts As Dic3(Of String, String, Decimal), _
                                              ByVal keihiKbn As String, _
                                              ByVal kingaku As Decimal, _
                                              ByVal workArea As String)

        ' Buckets are addressed by workArea plus a two-digit code, so each work area keeps its own
        ' totals.
        Dim processed As Boolean = False

        Try
            ' Case Else adds every code not listed here to "00". That includes codes the If blocks
            ' below also handle, so "20000000" is added to both "00" and "02". The four listed
            ' codes go only to their own bucket.
            Select Case keihiKbn

                Case "50000101"
                    directConstructionCosts(workArea, "08") += kingaku
                    processed = True

                Case "65000101", "70000101"
                    directConstructionCosts(workArea, "09") += kingaku
                    processed = True

                Case "70110101"
                    directConstructionCosts(workArea, "10") += kingaku
                    processed = True

                Case "66000111"
                    directConstructionCosts(workArea, "11") += kingaku
                    processed = True

                Case Else    '次工事台帳配下の経費以外の場合
                    directConstructionCosts(workArea, "00") += kingaku
            End Select

            ' These two codes reach only "00" through Case Else; this block adds nothing more.
            If keihiKbn = BaseDivision OrElse _
                    keihiKbn = "70000000" Then
                processed = True
            End If

            If keihiKbn = "20000000" Then
                directConstructionCosts(workArea, "02") += kingaku
                processed = True
            End If

            ' Both codes map to "03"; each is simply checked twice.
            If keihiKbn = "41110000" OrElse _
                    keihiKbn = "70110000" OrElse _
                    keihiKbn = "41110000" OrElse _
                    keihiKbn = "70110000" Then    '経費

                directConstructionCosts(workArea, "03") += kingaku
                processed = True
            End If

            If keihiKbn = "42111000" OrElse _
                    keihiKbn = "70111000" Then    '旅費交通費

                directConstructionCosts(workArea, "04") += kingaku
                processed = True
            End If

            If keihiKbn = "70001100" Then    '通勤交通費
                directConstructionCosts(workArea, "07") += kingaku
                processed = True
            End If

            If keihiKbn = "43111100" OrElse keihiKbn = "70111100" Then    '時間外勤務手当
                directConstructionCosts(workArea, "05") += kingaku
                processed = True
            End If

            ' Here "44000000" goes to "12" as well as "00". The Dic3 Sekoutanka overload adds
            ' nothing for this code.
            If keihiKbn = "44000000" Then    '海外事業費
                directConstructionCosts(workArea, "12") += kingaku
                processed = True
            End If

            If keihiKbn = "30000010" Then
                directConstructionCosts(workArea, "06") += kingaku
                processed = True
            End If

        Catch ex As Exception
            ' Logged, then passed to the caller as the other variants do.
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' [ 経費額分配処理を行います ]
    ''' </summary>
    Public Shared Sub CalcReportDirectExpensesCostsSekoutanka(ByRef directConstructionCosts As Hashtable, _
                                              ByVal keihiKbn As String, _
                                              ByVal kingaku As Decimal)

        ' Branches on digit fields rather than whole codes, so a whole family shares one bucket.
        ' Example: "41000000" reaches "03" here, but the exact-match variants need "41110000".
        Try

            Dim keihiBunruiKou As String
            Dim keihiBunruiCyuu As String
            Dim keihiBunruiKai1 As String
            Dim keihiBunruiKai2 As String
            Dim keihiBunruiKai3 As String
            Dim keihiBunruiKai4 As String
            Dim keihiBunruiKai5 As String
            Dim keihiBunruiKai6 As String

            ' Splits the code into eight one-character fields, one for each classification level,
            ' which the branches below compare.
            keihiBunruiKou = CommonFunctions.Substring(keihiKbn, 0, 1)
            '経費分類中
            keihiBunruiCyuu = CommonFunctions.Substring(keihiKbn, 1, 1)
            '経費分類階層1
            keihiBunruiKai1 = CommonFunctions.Substring(keihiKbn, 2, 1)
            '経費分類階層2
            keihiBunruiKai2 = CommonFunctions.Substring(keihiKbn, 3, 1)
            '経費分類階層3
            keihiBunruiKai3 = CommonFunctions.Substring(keihiKbn, 4, 1)
            '経費分類階層4
            keihiBunruiKai4 = CommonFunctions.Substring(keihiKbn, 5, 1)
            '経費分類階層5
            keihiBunruiKai5 = CommonFunctions.Substring(keihiKbn, 6, 1)
            '経費分類階層6
            keihiBunruiKai6 = CommonFunctions.Substring(keihiKbn, 7, 1)

            ' The first digit picks the family. "1" and any digit without a Case add nothing. The
            ' += on a Hashtable value works on Object through late binding.
            Select Case keihiBunruiKou
                Case "1"
                Case "2"
                    directConstructionCosts("02") += kingaku
                Case "3"
                    directConstructionCosts("06") += kingaku
                Case "4"
                    ' Second digit "1", "2" or "3" maps to "03", "04" or "05". Example: "42111000"
                    ' goes to "04". Second digit "4" or any other adds nothing.
                    If keihiBunruiCyuu = "1" Then
                        directConstructionCosts("03") += kingaku
                    ElseIf keihiBunruiCyuu = "2" Then
                        directConstructionCosts("04") += kingaku
                    ElseIf keihiBunruiCyuu = "3" Then
                        directConstructionCosts("05") += kingaku
                    ElseIf keihiBunruiCyuu = "4" Then
                    End If
                Case "5"
                    directConstructionCosts("08") += kingaku
                Case "6"
                    ' Second digit "5" goes to "09" and "6" to "11"; other second digits add
                    ' nothing.
                    If keihiBunruiCyuu = "5" Then
                        directConstructionCosts("09") += kingaku
                    Else
                        If keihiBunruiCyuu = "6" Then
                            directConstructionCosts("11") += kingaku
                        End If
                    End If
                Case "7"   '人件費
                    ' Only three full codes under 7 add anything: "70110101" goes to "10",
                    ' "70001100" to "07", and "70111001" to "15". Other 7 codes, such as
                    ' "70000101", add nothing here, although the exact-match variants send that
                    ' one to "09".
                    If (keihiBunruiCyuu = "0" AndAlso keihiBunruiKai1 = "1" AndAlso keihiBunruiKai2 = "1" AndAlso keihiBunruiKai3 = "0" AndAlso keihiBunruiKai4 = "1" AndAlso keihiBunruiKai5 = "0" AndAlso keihiBunruiKai6 = "1") Then
                        directConstructionCosts("10") += kingaku
                    End If
                    If (keihiBunruiCyuu = "0" AndAlso keihiBunruiKai1 = "0" AndAlso keihiBunruiKai2 = "0" AndAlso keihiBunruiKai3 = "1" AndAlso keihiBunruiKai4 = "1" AndAlso keihiBunruiKai5 = "0" AndAlso keihiBunruiKai6 = "0") Then
                        directConstructionCosts("07") += kingaku
                    End If
                    If (keihiBunruiCyuu = "0" AndAlso keihiBunruiKai1 = "1" AndAlso keihiBunruiKai2 = "1" AndAlso keihiBunruiKai3 = "1" AndAlso keihiBunruiKai4 = "0" AndAlso keihiBunruiKai5 = "0" AndAlso keihiBunruiKai6 = "1") Then
                        directConstructionCosts("15") += kingaku
                    End If
            End Select

        Catch ex As Exception
            ' Logged, then passed up unchanged.
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' [ 経費額分配処理を行います ]
    ''' </summary>
    Public Shared Sub CalcReportDirectExpensesCostsSekoutanka(ByRef directConstructionCosts As Dic3(Of String, String, Decimal), _
                                              ByVal keihiKbn As String, _
                                              ByVal kingaku As Decimal, ByVal workArea As String)

        ' Whole-code matching only, with no fallback bucket. A code not listed below adds nothing,
        ' unlike CalcReportDirectExpensesCosts, which sends it to "00".
        Dim processed As Boolean = False

        Try

            ' These two codes add nothing to any work area.
            If keihiKbn = BaseDivision OrElse _
                    keihiKbn = "70000000" Then
                processed = True
            End If

            If keihiKbn = "20000000" Then
                directConstructionCosts(workArea, "02") += kingaku
                processed = True
            End If

            ' Each code is listed twice; either one adds to "03".
            If keihiKbn = "41110000" OrElse _
                keihiKbn = "70110000" OrElse _
                keihiKbn = "41110000" OrElse _
                keihiKbn = "70110000" Then    '経費

                directConstructionCosts(workArea, "03") += kingaku
                processed = True
            End If

            If keihiKbn = "42111000" OrElse _
                    keihiKbn = "70111000" Then    '旅費交通費

                directConstructionCosts(workArea, "04") += kingaku
                processed = True
            End If

            If keihiKbn = "70001100" Then    '通勤交通費
                directConstructionCosts(workArea, "07") += kingaku
                processed = True
            End If

            If keihiKbn = "43111100" OrElse _
                    keihiKbn = "70111100" Then    '時間外勤務手当

                directConstructionCosts(workArea, "05") += kingaku
                processed = True
            End If

            ' Matched but left without any addition, so overseas amounts are not totalled by this
            ' overload.
            If keihiKbn = "44000000" Then    '海外事業費
                processed = True
            End If

            If keihiKbn = "30000010" Then
                directConstructionCosts(workArea, "06") += kingaku
                processed = True
            End If

            ' Covers the codes that CalcReportDirectExpensesCosts handles in its Select Case, but
            ' here there is no "00" total beside them.
            If keihiKbn = "50000101" Then   '所長交通費
                directConstructionCosts(workArea, "08") += kingaku
                processed = True
            End If

            ' Two codes share bucket "09", so their amounts merge into one total per work area.
            If keihiKbn = "65000101" OrElse _
                    keihiKbn = "70000101" Then    '短期従業員 ,嘱託従業員
                directConstructionCosts(workArea, "09") += kingaku
                processed = True
            End If

            If keihiKbn = "70110101" Then    '派遣
                directConstructionCosts(workArea, "10") += kingaku
                processed = True
            End If

            If keihiKbn = "66000111" Then
                directConstructionCosts(workArea, "11") += kingaku
                processed = True
            End If

        Catch ex As Exception
            ' Logged, then passed up so the caller can stop its accumulation.
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub

#End Region
End Class
