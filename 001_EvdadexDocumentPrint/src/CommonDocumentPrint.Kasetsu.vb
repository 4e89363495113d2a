' Adds one cost amount into a caller-owned table of Decimal totals, keyed by cost item code
' (himoku) and work-class code ("00", "1" to "8", "11"). The Dic4 overloads also key by work area,
' as the first key. Each method reads single characters of keihiKbn to decide which work classes
' receive the amount, so one amount can be counted under several classes at once. Every addition
' goes twice: once to the himoku row and once to a summary row, "F" for the expense calculation
' and "E" for the overhead calculations. The methods only add and never reset, so callers call
' them once per detail line and read the totals afterwards.
Option Strict Off
Option Explicit On

Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Common
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Properties
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common.CustomTypesDefinition
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.Common.DocumentPrint.Testing
Imports Evdadex.Operation
Imports System.Data.SqlClient
Imports System.Drawing
Imports Evdadex.Common

Partial Public Class CommonDocumentPrint

#Region "見積明細書  建築原価計算(内訳書の保存用)Class"
    ''' <summary>
    ''' 経費計算
    ''' </summary>
    ''' <param name="commonTemporaryConstructionCosts">工事原価格納済Object</param>
    ''' <param name="keihiKbn">経費区分</param>
    ''' <param name="kingaku">金額</param>
    ''' <param name="himoku">費目コード</param>
    ''' <param name="breakdownDetailDataFlag">内訳書(費用)  0:標準単価  1:材料費(内訳書)  2:労務費(内訳書)
    ''' </param>
    ''' <param name="hasuAdjustment">端数調整行の追加でないフラグ</param>
    Public Shared Sub CalcKasetsuExpensesCosts(ByRef commonTemporaryConstructionCosts As Dic4(Of String, String, String, Decimal), ByVal keihiKbn As String, ByVal kingaku As Decimal, ByVal himoku As String,
                                                ByVal breakdownDetailDataFlag As Integer, ByVal hasuAdjustment As Boolean, ByVal workArea As String)
        ' Each work class whose test on keihiKbn passes gets the amount. For example, with
        ' keihiKbn "10100000", flag 0, himoku "5", kingaku 1000 and hasuAdjustment False, 1000 is
        ' added under classes 00, 11, 1 and 3. Nothing is added under 4 to 8, because positions 3,
        ' 4, 5 and 7 are "0" and the first character is not "3". keihiKbn must be non-null and at
        ' least eight characters long, because positions up to index 7 are read.
        Dim sumFlag As Boolean = False
        Try
            ' When hasuAdjustment is True, classes 00, 11 and 1 are skipped. The position-based
            ' classes 2 to 8 below are still applied.
            If Not hasuAdjustment Then
                '(03)費用
                If breakdownDetailDataFlag = 0 Then
                    commonTemporaryConstructionCosts(workArea, himoku, "00") += kingaku                         '作業区分00
                    ' Cost item "8" is left out of the "F" total for classes 00 and 11 only.
                    ' Classes 1 to 8 below add it to "F" regardless.
                    If himoku <> "8" Then
                        commonTemporaryConstructionCosts(workArea, "F", "00") += kingaku
                    End If
                End If
                '17福利厚生費
                If breakdownDetailDataFlag = 0 AndAlso
                   ((keihiKbn.Substring(0, 1) = "1" And (keihiKbn.Substring(2, 1) = "1" Or keihiKbn.Substring(3, 1) = "1")) Or                    '社会保険・労働保険事業主負担
                   (keihiKbn.Substring(0, 1) = "2" And keihiKbn.Substring(2, 1) = "1") Or                                                          '退職金積立及び給付事業主負担
                   (keihiKbn.Substring(0, 1) = "3") Or                                                                                             '慰安娯楽及び厚生福利事業主負担
                   ((keihiKbn.Substring(0, 1) = "4") And (keihiKbn.Substring(2, 1) = "1" Or keihiKbn.Substring(3, 1) = "1") And keihiKbn.Substring(7, 1) = "0") Or                             '出張所（その他）かつ現場（その他）の場合は福祉施設へ記載し、それ以外は現場管理へ記載
                   ((keihiKbn.Substring(0, 1) = "7") And (keihiKbn.Substring(4, 1) = "1" Or keihiKbn.Substring(5, 1) = "1") And keihiKbn.Substring(7, 1) = "0")) Then              '業務委託（その他）かつ現場（その他）の場合は福祉施設へ記載し、それ以外は現場管理へ記載
                    ' The AndAlso skips the keihiKbn tests when the flag is not 0. Inside the
                    ' test, And and Or do not short-circuit, so every Substring call is made and
                    ' index 7 must exist.
                    commonTemporaryConstructionCosts(workArea, himoku, "11") += kingaku                         '作業区分11
                    If himoku <> "8" Then
                        commonTemporaryConstructionCosts(workArea, "F", "11") += kingaku
                    End If
                    sumFlag = True
                End If

                ' Class 1 has no flag check and no cost item "8" exclusion. It fires for a first
                ' character of "1" or "7" when position 2 or 3 is "1".
                If (keihiKbn.Substring(0, 1) = "1" And (keihiKbn.Substring(2, 1) = "1" Or keihiKbn.Substring(3, 1) = "1")) Or                              '社会保険・労働保険本社負担
                   (keihiKbn.Substring(0, 1) = "7" And (keihiKbn.Substring(2, 1) = "1" Or keihiKbn.Substring(3, 1) = "1")) Then                        '業務委託本社負担
                    commonTemporaryConstructionCosts(workArea, himoku, "1") += kingaku                          '作業区分1
                    commonTemporaryConstructionCosts(workArea, "F", "1") += kingaku
                    sumFlag = True
                End If
            End If

            '18給料分類
            If keihiKbn.Substring(0, 1) = "2" And keihiKbn.Substring(2, 1) = "1" Then                       '退職金積立及び給付出張所負担
                ' This needs the first character "2" and position 2 equal to "1". Such a code also
                ' satisfies the position-2 test below, so it is counted under both class 2 and
                ' class 3.
                commonTemporaryConstructionCosts(workArea, himoku, "2") += kingaku
                commonTemporaryConstructionCosts(workArea, "F", "2") += kingaku
                sumFlag = True
            End If
            ' Positions 2, 3, 4 and 5 map one-to-one onto classes 3, 4, 5 and 6. The tests are
            ' independent, so a code with several "1"s adds the amount to several classes.
            If keihiKbn.Substring(2, 1) = "1" Then      '出張所（その他）
                commonTemporaryConstructionCosts(workArea, himoku, "3") += kingaku
                commonTemporaryConstructionCosts(workArea, "F", "3") += kingaku
                sumFlag = True
            End If
            If keihiKbn.Substring(3, 1) = "1" Then      '出張所（その他）
                commonTemporaryConstructionCosts(workArea, himoku, "4") += kingaku
                commonTemporaryConstructionCosts(workArea, "F", "4") += kingaku
                sumFlag = True
            End If
            If keihiKbn.Substring(4, 1) = "1" Then      '現場（その他）
                commonTemporaryConstructionCosts(workArea, himoku, "5") += kingaku
                commonTemporaryConstructionCosts(workArea, "F", "5") += kingaku
                sumFlag = True
            End If
            If keihiKbn.Substring(5, 1) = "1" Then      '現場（その他）
                commonTemporaryConstructionCosts(workArea, himoku, "6") += kingaku
                commonTemporaryConstructionCosts(workArea, "F", "6") += kingaku
                sumFlag = True
            End If

            ' A first character of "3" always reaches class 7 here. When hasuAdjustment is False
            ' and the flag is 0, it has also reached class 11 above.
            If keihiKbn.Substring(0, 1) = "3" Then      '慰安娯楽及び厚生福利
                commonTemporaryConstructionCosts(workArea, himoku, "7") += kingaku
                commonTemporaryConstructionCosts(workArea, "F", "7") += kingaku
                sumFlag = True
            End If

            ' Position 7 equal to "1" selects class 8. For first characters "4" and "7", the class
            ' 11 test above requires position 7 to be "0".
            If keihiKbn.Substring(7, 1) = "1" Then      '福利施設
                commonTemporaryConstructionCosts(workArea, himoku, "8") += kingaku
                commonTemporaryConstructionCosts(workArea, "F", "8") += kingaku
                sumFlag = True
            End If

        Catch e As Exception
            ' The error is logged and rethrown. Any additions made before the failing Substring
            ' call stay in the table. For example, with flag 0 and a keihiKbn shorter than eight
            ' characters, class 00 has already been increased when the class 11 test throws.
            Logger.WriteError(e)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' 諸経費増減額計算
    ''' </summary>
    ''' <param name="commonTemporaryConstructionCosts">工事原価格納済Object</param>
    ''' <param name="kingaku">金額</param>
    ''' <param name="himoku">費目コード</param>
    ''' <param name="breakdownDetailDataFlag">内訳書(費用)  0:標準単価  1:材料費(内訳書)  2:労務費(内訳書)
    ''' </param>
    Public Shared Sub CalcKasetsuBussinessLossExpensesCostsForWorkItemLevel(ByRef commonTemporaryConstructionCosts As Dic3(Of String, String, Decimal), ByVal kingaku As Decimal,
                                                                            ByVal himoku As String, ByVal breakdownDetailDataFlag As Integer)
        ' keihiKbn is not read here. With flag 0, the amount is added under classes 00, 11 and 1,
        ' both to the himoku row and to the "E" total: for kingaku 500, six cells each grow by
        ' 500. Any other flag leaves the table unchanged.
        Try
            '前期不足額(精算金)
            '03.費用
            If breakdownDetailDataFlag = 0 Then
                commonTemporaryConstructionCosts(himoku, "00") += kingaku                                                      '作業区分00
                commonTemporaryConstructionCosts("E", "00") += kingaku
                commonTemporaryConstructionCosts(himoku, "11") += kingaku                                                      '作業区分11
                commonTemporaryConstructionCosts("E", "11") += kingaku
                commonTemporaryConstructionCosts(himoku, "1") += kingaku                                                       '作業区分1
                commonTemporaryConstructionCosts("E", "1") += kingaku
            End If
        Catch e As Exception
            Logger.WriteError(e)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' 経費計算
    ''' </summary>
    ''' <param name="commonTemporaryConstructionCosts">工事原価格納済Object</param>
    ''' <param name="keihiKbn">経費区分</param>
    ''' <param name="kingaku">金額</param>
    ''' <param name="himoku">費目コード</param>
    ''' <param name="breakdownDetailDataFlag">内訳書(費用)  0:標準単価  1:材料費(内訳書)  2:労務費(内訳書)
    ''' </param>
    ''' <param name="hasuAdjustment">端数調整行の追加でないフラグ</param>
    Public Shared Sub CalcKasetsuBussinessLossExpensesCosts(ByRef commonTemporaryConstructionCosts As Dic3(Of String, String, Decimal), ByVal keihiKbn As String, ByVal kingaku As Decimal, ByVal himoku As String,
                                                ByVal breakdownDetailDataFlag As Integer, ByVal hasuAdjustment As Boolean)
        ' This follows the same shape as the expense calculation, with three differences. The
        ' summary row is "E", cost item "8" is not excluded from it, and the head-office tests
        ' require positions 2 through 7 to be all "0" (Substring(2, 6) = "000000").
        Dim sumFlag As Boolean = False
        Try
            If Not hasuAdjustment Then
                '<<前期不足額(精算金)の処理>>
                '(03)費用　※諸経費は、摘要欄が「前期以前の精算分」のみ

                '<作業区分00の時のみ、諸経費計も>
                If breakdownDetailDataFlag = 0 Then
                    ' Unlike the "F" total in the expense calculation, every cost item, including
                    ' "8", is added to "E" here.
                    commonTemporaryConstructionCosts(himoku, "00") += kingaku                         '作業区分00
                    commonTemporaryConstructionCosts("E", "00") += kingaku
                End If

                'かつ、諸経費区分により費目に加算
                '17福利厚生費
                If breakdownDetailDataFlag = 0 AndAlso ((keihiKbn.Substring(0, 1) = "1" And keihiKbn.Substring(2, 6) = "000000") Or                                     '社会保険・労働保険本社負担
                   (keihiKbn.Substring(0, 1) = "3" And keihiKbn.Substring(7, 1) = "0") Or                                                                 '慰安娯楽及び厚生福利事業主負担
                   (keihiKbn.Substring(0, 1) = "4" And keihiKbn.Substring(7, 1) = "0") Or                                                                 '出張所その他かつ現場(その他)
                   (keihiKbn.Substring(0, 1) = "7" And keihiKbn.Substring(7, 1) = "0")) Then                                                                   '業務委託（その他）
                    ' For example, "10000000" passes the first test and "30000000" the second.
                    ' "30000001" fails, because position 7 must be "0" for first characters "3",
                    ' "4" and "7".
                    commonTemporaryConstructionCosts(himoku, "11") += kingaku                         '作業区分11
                    commonTemporaryConstructionCosts("E", "11") += kingaku
                    sumFlag = True
                End If

                '18.給料分類
                If (keihiKbn.Substring(0, 1) = "1" And keihiKbn.Substring(2, 6) = "000000") Or                                                                  '社会保険・労働保険本社負担
                   (keihiKbn.Substring(0, 1) = "7" And keihiKbn.Substring(2, 6) = "000000") Then                                                                    '業務委託本社負担
                    ' Class 1 takes first character "1" or "7" only when positions 2 to 7 are all
                    ' "0". Such a code can therefore never also reach classes 3 to 6 or 8 below.
                    commonTemporaryConstructionCosts(himoku, "1") += kingaku                         '作業区分1
                    commonTemporaryConstructionCosts("E", "1") += kingaku
                    sumFlag = True
                End If
            End If

            ' Class 2 requires positions 2 to 7 to be all "0", so it excludes classes 3 to 6 and
            ' 8. In the expense calculation, class 2 instead requires position 2 to be "1". For
            ' example, "20000000" with flag 0 and hasuAdjustment False lands only in classes 00
            ' and 2.
            If (keihiKbn.Substring(0, 1) = "2" And keihiKbn.Substring(2, 6) = "000000") Then                                                  '退職積立及び給付本社負担
                commonTemporaryConstructionCosts(himoku, "2") += kingaku
                commonTemporaryConstructionCosts("E", "2") += kingaku
                sumFlag = True
            End If

            ' As in the expense calculation, positions 2, 3, 4 and 5 feed classes 3, 4, 5 and 6
            ' independently of the first character.
            If keihiKbn.Substring(2, 1) = "1" Then      '出張所事業主負担
                commonTemporaryConstructionCosts(himoku, "3") += kingaku
                commonTemporaryConstructionCosts("E", "3") += kingaku
                sumFlag = True
            End If

            If keihiKbn.Substring(3, 1) = "1" Then      '出張所（その他）
                commonTemporaryConstructionCosts(himoku, "4") += kingaku
                commonTemporaryConstructionCosts("E", "4") += kingaku
                sumFlag = True
            End If

            If keihiKbn.Substring(4, 1) = "1" Then      '現場事業主負担
                commonTemporaryConstructionCosts(himoku, "5") += kingaku
                commonTemporaryConstructionCosts("E", "5") += kingaku
                sumFlag = True
            End If

            If keihiKbn.Substring(5, 1) = "1" Then      '現場（その他）
                commonTemporaryConstructionCosts(himoku, "6") += kingaku
                commonTemporaryConstructionCosts("E", "6") += kingaku
                sumFlag = True
            End If

            ' Every first character "3" reaches class 7, whether or not hasuAdjustment skipped the
            ' class 11 step.
            If keihiKbn.Substring(0, 1) = "3" Then      '慰安娯楽及び厚生福利
                commonTemporaryConstructionCosts(himoku, "7") += kingaku
                commonTemporaryConstructionCosts("E", "7") += kingaku
                sumFlag = True
            End If

            ' For example, "40000001" with flag 0 and hasuAdjustment False reaches only classes 00
            ' and 8. It fails class 11 because position 7 is "1".
            If keihiKbn.Substring(7, 1) = "1" Then      '福利施設
                commonTemporaryConstructionCosts(himoku, "8") += kingaku
                commonTemporaryConstructionCosts("E", "8") += kingaku
                sumFlag = True
            End If

        Catch e As Exception
            ' The error is logged and rethrown. Additions already made for this call are not
            ' undone.
            Logger.WriteError(e)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' 経費計算
    ''' </summary>
    ''' <param name="commonTemporaryConstructionCosts">工事原価格納済Object</param>
    ''' <param name="keihiKbn">経費区分</param>
    ''' <param name="kingaku">金額</param>
    ''' <param name="himoku">費目コード</param>
    ''' <param name="breakdownDetailDataFlag">内訳書(費用)  0:標準単価  1:材料費(内訳書)  2:労務費(内訳書)
    ''' </param>
    ''' <param name="hasuAdjustment">端数調整行の追加でないフラグ</param>
    Public Shared Sub CalcKasetsuBussinessLossExpensesCosts(ByRef commonTemporaryConstructionCosts As Dic4(Of String, String, String, Decimal), ByVal keihiKbn As String, ByVal kingaku As Decimal, ByVal himoku As String,
                                                ByVal breakdownDetailDataFlag As Integer, ByVal hasuAdjustment As Boolean, ByVal workArea As String)
        ' This applies the same tests and classes as the two-key overload above, with workArea as
        ' the first key of every cell. A change to either overload's conditions has to be made in
        ' both to keep their totals consistent.
        Dim sumFlag As Boolean = False
        Try
            ' When hasuAdjustment is True, classes 00, 11 and 1 are skipped, just as in the other
            ' overloads.
            If Not hasuAdjustment Then
                '<<前期不足額(精算金)の処理>>
                '(03)費用　※諸経費は、摘要欄が「前期以前の精算分」のみ

                '<作業区分00の時のみ、諸経費計も>
                If breakdownDetailDataFlag = 0 Then
                    commonTemporaryConstructionCosts(workArea, himoku, "00") += kingaku                         '作業区分00
                    commonTemporaryConstructionCosts(workArea, "E", "00") += kingaku
                End If

                'かつ、諸経費区分により費目に加算
                '17福利厚生費
                If breakdownDetailDataFlag = 0 AndAlso ((keihiKbn.Substring(0, 1) = "1" And keihiKbn.Substring(2, 6) = "000000") Or                                     '社会保険・労働保険本社負担
                   (keihiKbn.Substring(0, 1) = "3" And keihiKbn.Substring(7, 1) = "0") Or                                                                 '慰安娯楽及び厚生福利事業主負担
                   (keihiKbn.Substring(0, 1) = "4" And keihiKbn.Substring(7, 1) = "0") Or                                                                 '出張所その他かつ現場(その他)
                   (keihiKbn.Substring(0, 1) = "7" And keihiKbn.Substring(7, 1) = "0")) Then                                                                   '業務委託（その他）
                    ' The class 11 tests match the two-key overload exactly, including the
                    ' requirement that position 7 be "0" for first characters "3", "4" and "7".
                    commonTemporaryConstructionCosts(workArea, himoku, "11") += kingaku                         '作業区分11
                    commonTemporaryConstructionCosts(workArea, "E", "11") += kingaku
                    sumFlag = True
                End If

                '18.給料分類
                If (keihiKbn.Substring(0, 1) = "1" And keihiKbn.Substring(2, 6) = "000000") Or                                                                  '社会保険・労働保険本社負担
                   (keihiKbn.Substring(0, 1) = "7" And keihiKbn.Substring(2, 6) = "000000") Then                                                                    '業務委託本社負担
                    commonTemporaryConstructionCosts(workArea, himoku, "1") += kingaku                         '作業区分1
                    commonTemporaryConstructionCosts(workArea, "E", "1") += kingaku
                    sumFlag = True
                End If
            End If

            ' Here too, class 2 requires positions 2 to 7 to be all "0", so it never coincides
            ' with classes 3 to 6 or 8.
            If (keihiKbn.Substring(0, 1) = "2" And keihiKbn.Substring(2, 6) = "000000") Then                                                  '退職積立及び給付本社負担
                commonTemporaryConstructionCosts(workArea, himoku, "2") += kingaku
                commonTemporaryConstructionCosts(workArea, "E", "2") += kingaku
                sumFlag = True
            End If

            ' Positions 2 to 5 map to classes 3 to 6 within the given work area only.
            If keihiKbn.Substring(2, 1) = "1" Then      '出張所事業主負担
                commonTemporaryConstructionCosts(workArea, himoku, "3") += kingaku
                commonTemporaryConstructionCosts(workArea, "E", "3") += kingaku
                sumFlag = True
            End If

            If keihiKbn.Substring(3, 1) = "1" Then      '出張所（その他）
                commonTemporaryConstructionCosts(workArea, himoku, "4") += kingaku
                commonTemporaryConstructionCosts(workArea, "E", "4") += kingaku
                sumFlag = True
            End If

            If keihiKbn.Substring(4, 1) = "1" Then      '現場事業主負担
                commonTemporaryConstructionCosts(workArea, himoku, "5") += kingaku
                commonTemporaryConstructionCosts(workArea, "E", "5") += kingaku
                sumFlag = True
            End If

            If keihiKbn.Substring(5, 1) = "1" Then      '現場（その他）
                commonTemporaryConstructionCosts(workArea, himoku, "6") += kingaku
                commonTemporaryConstructionCosts(workArea, "E", "6") += kingaku
                sumFlag = True
            End If

            If keihiKbn.Substring(0, 1) = "3" Then      '慰安娯楽及び厚生福利
                commonTemporaryConstructionCosts(workArea, himoku, "7") += kingaku
                commonTemporaryConstructionCosts(workArea, "E", "7") += kingaku
                sumFlag = True
            End If

            ' Position 7 equal to "1" adds to class 8 of this work area and to its "E" row.
            If keihiKbn.Substring(7, 1) = "1" Then      '福利施設
                commonTemporaryConstructionCosts(workArea, himoku, "8") += kingaku
                commonTemporaryConstructionCosts(workArea, "E", "8") += kingaku
                sumFlag = True
            End If

        Catch e As Exception
            ' The error is logged and rethrown, and cells already increased for this work area
            ' keep their new values.
            Logger.WriteError(e)
            Throw
        End Try
    End Sub
#End Region

End Class
