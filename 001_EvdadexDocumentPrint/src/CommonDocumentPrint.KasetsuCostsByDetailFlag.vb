' Adds one amount at a time into a running table of decimal totals. The row key is himoku, and the
' column codes are chosen from the characters of the fixed-layout code string keihiKbn. The same
' amount is also added to the "F" row under each chosen column. Callers pass the same table on
' every call, so sums build up across calls, and nothing here clears or reads them back. The
' overloads differ in shape: one adds workArea as an outer key, one ignores the code string and
' fills fixed columns, and one can skip the total and labor columns. Errors are logged and
' rethrown.
Option Strict Off
Option Explicit On

Imports Evdadex.Common
Imports Tortalix.Standard.Common
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Utilities
Imports Tortalix.Standard.Logging
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports PDF = Evdadex.Common.DocumentPrint
Imports Evdadex.Operation.NoshoNyuryoku

Partial Public Class CommonDocumentPrint

    ''' <summary>
    ''' Adds kingaku under himoku and "F" for every column whose test on keihiKbn passes, so one
    ''' call can hit several columns. VB And/Or evaluate both sides, and index 7 is read on every
    ''' path, so keihiKbn must be non-null with at least 8 characters whatever the flag is. Example:
    ''' keihiKbn "10100000", kingaku 500, himoku "A", flag 0 adds 500 to columns "00", "11" and "3"
    ''' of both "A" and "F", and to nothing else.
    ''' </summary>
    Public Shared Sub CalcKasetsuExpensesCosts(ByRef commonTemporaryConstructionCosts As Dic3(Of String, String, Decimal),
                                               ByVal keihiKbn As String,
                                               ByVal kingaku As Decimal,
                                               ByVal himoku As String,
                                               ByVal breakdownDetailDataFlag As Integer)
        Dim existKasetsuFlag As Boolean = False

        ' A keihiKbn shorter than 8 characters makes Substring throw after the "00" additions are
        ' already made, so the caller can be left with a partly updated table.
        Try
            ' A.通常の場合
            If breakdownDetailDataFlag = 0 Then
                ' Only a flag of exactly 0 counts as a normal row. Any other value skips this "00"
                ' total and the "11" column below, but columns "2" to "8" are still filled.
                commonTemporaryConstructionCosts(himoku, "00") += kingaku
                commonTemporaryConstructionCosts("F", "00") += kingaku
            End If

            ' 労務費の場合
            If breakdownDetailDataFlag = 0 _
                AndAlso (keihiKbn.Substring(0, 1) = "1" And (keihiKbn.Substring(2, 1) = "1" Or keihiKbn.Substring(3, 1) = "1") _
                         Or keihiKbn.Substring(0, 1) = "2" And keihiKbn.Substring(2, 1) = "1" _
                         Or keihiKbn.Substring(0, 1) = "3" _
                         Or (keihiKbn.Substring(0, 1) = "4" And (keihiKbn.Substring(2, 1) = "1" Or keihiKbn.Substring(3, 1) = "1") And keihiKbn.Substring(7, 1) = "0") _
                         Or (keihiKbn.Substring(0, 1) = "7" And (keihiKbn.Substring(4, 1) = "1" Or keihiKbn.Substring(5, 1) = "1") And keihiKbn.Substring(7, 1) = "0")) Then
                ' And binds tighter than Or, so this test passes in five cases: first character
                ' "1" with index 2 or 3 set; "2" with index 2 set; "3" alone; "4" with index 2 or
                ' 3 set and index 7 "0"; or "7" with index 4 or 5 set and index 7 "0".
                commonTemporaryConstructionCosts(himoku, "11") += kingaku
                commonTemporaryConstructionCosts("F", "11") += kingaku
                existKasetsuFlag = True
            End If

            If keihiKbn.Substring(0, 1) = "1" And (keihiKbn.Substring(2, 1) = "1" Or keihiKbn.Substring(3, 1) = "1") _
                Or keihiKbn.Substring(0, 1) = "7" And (keihiKbn.Substring(2, 1) = "1" Or keihiKbn.Substring(3, 1) = "1") Then
                existKasetsuFlag = True
            End If

            ' 機械経費費の場合
            If keihiKbn.Substring(0, 1) = "2" And keihiKbn.Substring(2, 1) = "1" Then
                ' Column "2" needs index 2 set as well, so every row posted here also lands in
                ' column "3" just below.
                commonTemporaryConstructionCosts(himoku, "2") += kingaku
                commonTemporaryConstructionCosts("F", "2") += kingaku
                existKasetsuFlag = True
            End If

            ' 材料費の場合
            If keihiKbn.Substring(2, 1) = "1" Then
                ' Indexes 2 and 3 are tested separately and ignore the first character, so
                ' "10110000" adds kingaku to both "3" and "4".
                commonTemporaryConstructionCosts(himoku, "3") += kingaku
                commonTemporaryConstructionCosts("F", "3") += kingaku
                existKasetsuFlag = True
            End If
            If keihiKbn.Substring(3, 1) = "1" Then
                commonTemporaryConstructionCosts(himoku, "4") += kingaku
                commonTemporaryConstructionCosts("F", "4") += kingaku
                existKasetsuFlag = True
            End If

            ' 安全対策費の場合
            If keihiKbn.Substring(4, 1) = "1" Then
                commonTemporaryConstructionCosts(himoku, "5") += kingaku
                commonTemporaryConstructionCosts("F", "5") += kingaku
                existKasetsuFlag = True
            End If
            If keihiKbn.Substring(5, 1) = "1" Then
                commonTemporaryConstructionCosts(himoku, "6") += kingaku
                commonTemporaryConstructionCosts("F", "6") += kingaku
                existKasetsuFlag = True
            End If

            ' その他の場合
            If keihiKbn.Substring(0, 1) = "3" Then
                ' With flag 0, a first character of "3" has already passed the labor test, so the
                ' amount appears in both "11" and "7".
                commonTemporaryConstructionCosts(himoku, "7") += kingaku
                commonTemporaryConstructionCosts("F", "7") += kingaku
                existKasetsuFlag = True
            End If

            ' 現場事務所の場合
            If keihiKbn.Substring(7, 1) = "1" Then
                ' Codes starting with "4" or "7" reach "11" only when index 7 is "0" and reach
                ' here only when it is "1", so such a code never lands in both columns in one
                ' call.
                commonTemporaryConstructionCosts(himoku, "8") += kingaku
                commonTemporaryConstructionCosts("F", "8") += kingaku
                existKasetsuFlag = True
            End If

        Catch ex As Exception
            ' Throw keeps the original stack trace, and any additions made before the failure stay
            ' in the table.
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same routing as the Dic3 overload, with workArea as the outer key so each work area
    ''' keeps its own rows, including its own "F" row.
    ''' </summary>
    Public Shared Sub CalcKasetsuExpensesCosts(ByRef commonTemporaryConstructionCosts As Dic4(Of String, String, String, Decimal),
                                                ByVal keihiKbn As String,
                                                ByVal kingaku As Decimal,
                                                ByVal himoku As String,
                                                ByVal breakdownDetailDataFlag As Integer,
                                                ByVal workArea As String)
        Dim existKasetsuFlag As Boolean = False

        Try
            ' A.通常の場合
            If breakdownDetailDataFlag = 0 Then
                commonTemporaryConstructionCosts(workArea, himoku, "00") += kingaku
                commonTemporaryConstructionCosts(workArea, "F", "00") += kingaku
            End If

            ' 労務費の場合
            If breakdownDetailDataFlag = 0 _
                AndAlso (keihiKbn.Substring(0, 1) = "1" And (keihiKbn.Substring(2, 1) = "1" Or keihiKbn.Substring(3, 1) = "1") _
                         Or keihiKbn.Substring(0, 1) = "2" And keihiKbn.Substring(2, 1) = "1" _
                         Or keihiKbn.Substring(0, 1) = "3" _
                         Or (keihiKbn.Substring(0, 1) = "4" And (keihiKbn.Substring(2, 1) = "1" Or keihiKbn.Substring(3, 1) = "1") And keihiKbn.Substring(7, 1) = "0") _
                         Or (keihiKbn.Substring(0, 1) = "7" And (keihiKbn.Substring(4, 1) = "1" Or keihiKbn.Substring(5, 1) = "1") And keihiKbn.Substring(7, 1) = "0")) Then
                commonTemporaryConstructionCosts(workArea, himoku, "11") += kingaku
                commonTemporaryConstructionCosts(workArea, "F", "11") += kingaku
                existKasetsuFlag = True
            End If

            If keihiKbn.Substring(0, 1) = "1" And (keihiKbn.Substring(2, 1) = "1" Or keihiKbn.Substring(3, 1) = "1") _
                Or keihiKbn.Substring(0, 1) = "7" And (keihiKbn.Substring(2, 1) = "1" Or keihiKbn.Substring(3, 1) = "1") Then
                existKasetsuFlag = True
            End If

            ' 機械経費費の場合
            If keihiKbn.Substring(0, 1) = "2" And keihiKbn.Substring(2, 1) = "1" Then
                commonTemporaryConstructionCosts(workArea, himoku, "2") += kingaku
                commonTemporaryConstructionCosts(workArea, "F", "2") += kingaku
                existKasetsuFlag = True
            End If

            ' 材料費の場合
            If keihiKbn.Substring(2, 1) = "1" Then
                commonTemporaryConstructionCosts(workArea, himoku, "3") += kingaku
                commonTemporaryConstructionCosts(workArea, "F", "3") += kingaku
                existKasetsuFlag = True
            End If
            If keihiKbn.Substring(3, 1) = "1" Then
                commonTemporaryConstructionCosts(workArea, himoku, "4") += kingaku
                commonTemporaryConstructionCosts(workArea, "F", "4") += kingaku
                existKasetsuFlag = True
            End If

            ' 安全対策費の場合
            If keihiKbn.Substring(4, 1) = "1" Then
                commonTemporaryConstructionCosts(workArea, himoku, "5") += kingaku
                commonTemporaryConstructionCosts(workArea, "F", "5") += kingaku
                existKasetsuFlag = True
            End If
            If keihiKbn.Substring(5, 1) = "1" Then
                commonTemporaryConstructionCosts(workArea, himoku, "6") += kingaku
                commonTemporaryConstructionCosts(workArea, "F", "6") += kingaku
                existKasetsuFlag = True
            End If

            ' その他の場合
            If keihiKbn.Substring(0, 1) = "3" Then
                commonTemporaryConstructionCosts(workArea, himoku, "7") += kingaku
                commonTemporaryConstructionCosts(workArea, "F", "7") += kingaku
                existKasetsuFlag = True
            End If

            ' 現場事務所の場合
            If keihiKbn.Substring(7, 1) = "1" Then
                commonTemporaryConstructionCosts(workArea, himoku, "8") += kingaku
                commonTemporaryConstructionCosts(workArea, "F", "8") += kingaku
                existKasetsuFlag = True
            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Needs no code string. With flag 0 it adds kingaku to columns "00", "11" and "1" under
    ''' himoku, and any other flag leaves the table untouched. Example: himoku "8", kingaku 200 adds
    ''' 200 to ("8","00"), ("8","11") and ("8","1") and leaves "F" unchanged.
    ''' </summary>
    Public Shared Sub CalcKasetsuExpensesCostsForWorkItemLevel(ByRef commonTemporaryConstructionCosts As Dic3(Of String, String, Decimal),
                                               ByVal kingaku As Decimal,
                                               ByVal himoku As String,
                                               ByVal breakdownDetailDataFlag As Integer)
        Try
            ' A.通常の場合
            If breakdownDetailDataFlag = 0 Then
                commonTemporaryConstructionCosts(himoku, "00") += kingaku
                ' "00" and "11" are mirrored into "F" only for himoku other than "8", and column
                ' "1" below is never mirrored.
                If himoku <> "8" Then
                    commonTemporaryConstructionCosts("F", "00") += kingaku
                End If

                commonTemporaryConstructionCosts(himoku, "11") += kingaku
                If himoku <> "8" Then
                    commonTemporaryConstructionCosts("F", "11") += kingaku
                End If

                commonTemporaryConstructionCosts(himoku, "1") += kingaku
            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' When hasuAdjustment is True, the whole "00", "11" and "1" block is skipped and only columns
    ''' "2" to "8" are filled, whatever the flag. Unlike the first overload, this one posts matching
    ''' codes that start with "1" or "7" to column "1".
    ''' </summary>
    Public Shared Sub CalcKasetsuExpensesCosts(ByRef commonTemporaryConstructionCosts As Dic3(Of String, String, Decimal),
                                               ByVal keihiKbn As String,
                                               ByVal kingaku As Decimal,
                                               ByVal himoku As String,
                                               ByVal breakdownDetailDataFlag As Integer,
                                               ByVal hasuAdjustment As Boolean)
        Dim existKasetsuFlag As Boolean = False

        Try
            If hasuAdjustment = False Then
                ' A.通常の場合
                If breakdownDetailDataFlag = 0 Then
                    commonTemporaryConstructionCosts(himoku, "00") += kingaku
                    ' Himoku "8" is kept out of "F" for "00" and "11", yet column "1" and columns
                    ' "2" to "8" are mirrored into "F" for every himoku, "8" included.
                    If himoku <> "8" Then
                        commonTemporaryConstructionCosts("F", "00") += kingaku
                    End If
                End If

                ' 労務費の場合
                If breakdownDetailDataFlag = 0 _
                    AndAlso (keihiKbn.Substring(0, 1) = "1" And (keihiKbn.Substring(2, 1) = "1" Or keihiKbn.Substring(3, 1) = "1") _
                            Or keihiKbn.Substring(0, 1) = "2" And keihiKbn.Substring(2, 1) = "1" _
                            Or keihiKbn.Substring(0, 1) = "3" _
                            Or (keihiKbn.Substring(0, 1) = "4" And (keihiKbn.Substring(2, 1) = "1" Or keihiKbn.Substring(3, 1) = "1") And keihiKbn.Substring(7, 1) = "0") _
                            Or (keihiKbn.Substring(0, 1) = "7" And (keihiKbn.Substring(4, 1) = "1" Or keihiKbn.Substring(5, 1) = "1") And keihiKbn.Substring(7, 1) = "0")) Then
                    commonTemporaryConstructionCosts(himoku, "11") += kingaku
                    If himoku <> "8" Then
                        commonTemporaryConstructionCosts("F", "11") += kingaku
                    End If
                    existKasetsuFlag = True
                End If

                If keihiKbn.Substring(0, 1) = "1" And (keihiKbn.Substring(2, 1) = "1" Or keihiKbn.Substring(3, 1) = "1") _
                        Or keihiKbn.Substring(0, 1) = "7" And (keihiKbn.Substring(2, 1) = "1" Or keihiKbn.Substring(3, 1) = "1") Then
                    ' This test ignores breakdownDetailDataFlag, so rows with a nonzero flag still
                    ' reach column "1" when hasuAdjustment is False. Example: "70100000" posts to
                    ' "1" and "3" but not to "11", because "7" needs index 4 or 5 for that column.
                    commonTemporaryConstructionCosts(himoku, "1") += kingaku
                    commonTemporaryConstructionCosts("F", "1") += kingaku
                    existKasetsuFlag = True
                End If

            End If

            ' 機械経費費の場合
            If keihiKbn.Substring(0, 1) = "2" And keihiKbn.Substring(2, 1) = "1" Then
                commonTemporaryConstructionCosts(himoku, "2") += kingaku
                commonTemporaryConstructionCosts("F", "2") += kingaku
                existKasetsuFlag = True
            End If

            ' 材料費の場合
            If keihiKbn.Substring(2, 1) = "1" Then
                commonTemporaryConstructionCosts(himoku, "3") += kingaku
                commonTemporaryConstructionCosts("F", "3") += kingaku
                existKasetsuFlag = True
            End If
            If keihiKbn.Substring(3, 1) = "1" Then
                commonTemporaryConstructionCosts(himoku, "4") += kingaku
                commonTemporaryConstructionCosts("F", "4") += kingaku
                existKasetsuFlag = True
            End If

            ' 安全対策費の場合
            If keihiKbn.Substring(4, 1) = "1" Then
                commonTemporaryConstructionCosts(himoku, "5") += kingaku
                commonTemporaryConstructionCosts("F", "5") += kingaku
                existKasetsuFlag = True
            End If
            If keihiKbn.Substring(5, 1) = "1" Then
                commonTemporaryConstructionCosts(himoku, "6") += kingaku
                commonTemporaryConstructionCosts("F", "6") += kingaku
                existKasetsuFlag = True
            End If

            ' その他の場合
            If keihiKbn.Substring(0, 1) = "3" Then
                commonTemporaryConstructionCosts(himoku, "7") += kingaku
                commonTemporaryConstructionCosts("F", "7") += kingaku
                existKasetsuFlag = True
            End If

            ' 現場事務所の場合
            If keihiKbn.Substring(7, 1) = "1" Then
                ' Index 7 is read here on every call that gets this far, which is why a short
                ' keihiKbn always ends in the Catch below.
                commonTemporaryConstructionCosts(himoku, "8") += kingaku
                commonTemporaryConstructionCosts("F", "8") += kingaku
                existKasetsuFlag = True
            End If

        Catch ex As Exception
            ' The error is logged, then rethrown unchanged, and additions already made are not
            ' undone.
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub

End Class
