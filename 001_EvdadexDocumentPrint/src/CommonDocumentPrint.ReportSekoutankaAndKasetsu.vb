Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Utilities
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Constant
Imports Tortalix.Standard.Types.Collections
Imports Evdadex.Common
Imports Evdadex.Operation
Imports Evdadex.Common.DocumentPrint
Partial Public Class CommonDocumentPrint

#Region "定数定義"
  ' 基準工事区分

#End Region

#Region "帳票計算処理"

  ''' <summary>
  ''' 業務停止（機器冷却器除染以外)・雑固体・使用済機器・放射性廃棄物・収納管等廃棄作業員派遣
  ''' </summary>
  ''' <param name="commonTemporaryConstructionCosts">共通仮設費内訳書</param>
  ''' <param name="keihiKbn">経費区分</param>
  ''' <param name="kingaku">経費金額</param>
  ''' <param name="himoku">費目</param>
  Public Shared Sub CalcReportBussinessLossKasetsuExpensesCostsSekoutanka(ByRef commonTemporaryConstructionCosts As Dic3(Of String, String, Decimal),
                                                                          ByVal keihiKbn As String,
                                                                          ByVal kingaku As Decimal,
                                                                          ByVal himoku As String)
    Dim SumFlag As Boolean = False
    ' The checks below are not exclusive, so one expense code can add its amount to more than one
    ' pair of columns in a single call.
    Try
      ' 費目詳細データは計上しない
      If himoku = "8" Then
        ' Item "8" returns before any addition, so in this overload it leaves the table unchanged.
        Exit Sub
      End If
      ' 【直接工事費】小計の計算
      If keihiKbn = BaseDivision OrElse keihiKbn = "70000000" Then
        ' These codes only set the flag and add no amount. 70000000 also matches none of the later
        ' checks, so it never reaches the table.
        SumFlag = True
      End If
      ' 【間接工事費】
      If keihiKbn = "20000000" Then
        ' Each match adds to the item's own column and to the totals row "E" at a column 20
        ' higher. For example, 1,000 under 20000000 is added to (himoku, "02") and to ("E",
        ' "22").
        commonTemporaryConstructionCosts(himoku, "02") += kingaku
        commonTemporaryConstructionCosts("E", "22") += kingaku
        SumFlag = True
      End If
      ' 41110000 一般仮設材料（建屋エリア）、70110000 一般仮設材料（建屋エリア以外）、41010000 一般仮設機械（建屋エリア）、70010000 一般仮設機械（建屋エリア以外）
      If keihiKbn = "41110000" OrElse keihiKbn = "70110000" OrElse keihiKbn = "41010000" OrElse keihiKbn = "70010000" Then
        ' The four general temporary material and machine codes share column 03, so their amounts
        ' pool per item. For example, 200 under 41110000 and 300 under 70010000 for the same item
        ' add 500 in total to (himoku, "03") and 500 to ("E", "23").
        commonTemporaryConstructionCosts(himoku, "03") += kingaku
        commonTemporaryConstructionCosts("E", "23") += kingaku
        SumFlag = True
      End If
      ' 42111000  雑消耗品、70111000  雑消耗品
      If keihiKbn = "42111000" OrElse keihiKbn = "70111000" Then
        commonTemporaryConstructionCosts(himoku, "04") += kingaku
        commonTemporaryConstructionCosts("E", "24") += kingaku
        SumFlag = True
      End If
      ' 43111100 機械器具損料、70111100 機械器具損料
      If keihiKbn = "43111100" OrElse keihiKbn = "70111100" Then
        commonTemporaryConstructionCosts(himoku, "05") += kingaku
        commonTemporaryConstructionCosts("E", "25") += kingaku
        SumFlag = True
      End If
      ' 3の先頭(材料費)および70000010
      If keihiKbn.Substring(0, 1) = "3" Or keihiKbn = "70000010" OrElse keihiKbn = "70000010" Then
        commonTemporaryConstructionCosts(himoku, "06") += kingaku
        commonTemporaryConstructionCosts("E", "26") += kingaku
        SumFlag = True
      End If
      ' 70001100 直接人件費
      If keihiKbn = "70001100" Then
        commonTemporaryConstructionCosts(himoku, "07") += kingaku
        commonTemporaryConstructionCosts("E", "27") += kingaku
        SumFlag = True
      End If
      ' 50000101 労務費、70000101 間接労務費(間接作業員給料)
      If keihiKbn = "50000101" OrElse keihiKbn = "70000101" Then
        ' 70000101 matches both this check and the next, so its amount lands in two columns. For
        ' example, 1,000 under 70000101 adds 1,000 to each of (himoku, "08"), ("E", "28"),
        ' (himoku, "09") and ("E", "29").
        commonTemporaryConstructionCosts(himoku, "08") += kingaku
        commonTemporaryConstructionCosts("E", "28") += kingaku
        SumFlag = True
      End If
      ' 6の先頭(諸経費)および70000101 間接労務費(間接作業員給料)
      If keihiKbn.Substring(0, 1) = "6" OrElse keihiKbn = "70000101" Then
        ' Every code starting with "6" goes to column 09, whatever its other characters are.
        commonTemporaryConstructionCosts(himoku, "09") += kingaku
        commonTemporaryConstructionCosts("E", "29") += kingaku
        SumFlag = True
      End If
    Catch ex As Exception
      ' The exception is logged and rethrown with Throw, keeping the original stack trace.
      ' Additions made before the failure stay in the table.
      Logger.WriteError(ex)
      Throw
    End Try


  End Sub
  ''' <summary>
  ''' This has the same mapping as the three-key overload, keyed first by work area. Here the
  ''' totals row "E" uses the same column numbers 02 to 09 as the item, not 22 to 29.
  ''' </summary>
  Public Shared Sub CalcReportBussinessLossKasetsuExpensesCostsSekoutanka(ByRef commonTemporaryConstructionCosts As Dic4(Of String, String, String, Decimal),
                                                                          ByVal keihiKbn As String,
                                                                          ByVal kingaku As Decimal,
                                                                          ByVal himoku As String,
                                                                          ByVal workArea As String)
    Dim SumFlag As Boolean = False
    ' As in the three-key overload, the checks are not exclusive, and each match adds to the item
    ' and to the same area's "E" row.
    Try
      ' 費目詳細データは計上しない
      If himoku = "8" Then
        ' This exit comes before any addition, so item "8" changes no work area's rows.
        Exit Sub
      End If
      ' 【直接工事費】小計の計算
      If keihiKbn = BaseDivision OrElse keihiKbn = "70000000" Then
        SumFlag = True
      End If
      ' 【間接工事費】
      If keihiKbn = "20000000" Then
        ' Keys are (work area, item, column). The "E" totals row is kept separately for each
        ' work area.
        commonTemporaryConstructionCosts(workArea, himoku, "02") += kingaku
        commonTemporaryConstructionCosts(workArea, "E", "02") += kingaku
        SumFlag = True
      End If
      ' 41110000 一般仮設材料（建屋エリア）、70110000 一般仮設材料（建屋エリア以外）、41010000 一般仮設機械（建屋エリア）、70010000 一般仮設機械（建屋エリア以外）
      If keihiKbn = "41110000" OrElse keihiKbn = "70110000" OrElse keihiKbn = "41010000" OrElse keihiKbn = "70010000" Then
        commonTemporaryConstructionCosts(workArea, himoku, "03") += kingaku
        commonTemporaryConstructionCosts(workArea, "E", "03") += kingaku
        SumFlag = True
      End If
      ' 42111000  雑消耗品、70111000  雑消耗品
      If keihiKbn = "42111000" OrElse keihiKbn = "70111000" Then
        commonTemporaryConstructionCosts(workArea, himoku, "04") += kingaku
        commonTemporaryConstructionCosts(workArea, "E", "04") += kingaku
        SumFlag = True
      End If
      ' 43111100 機械器具損料、70111100 機械器具損料
      If keihiKbn = "43111100" OrElse keihiKbn = "70111100" Then
        commonTemporaryConstructionCosts(workArea, himoku, "05") += kingaku
        commonTemporaryConstructionCosts(workArea, "E", "05") += kingaku
        SumFlag = True
      End If
      ' 3の先頭(材料費)および70000010
      If keihiKbn.Substring(0, 1) = "3" Or keihiKbn = "70000010" OrElse keihiKbn = "70000010" Then
        commonTemporaryConstructionCosts(workArea, himoku, "06") += kingaku
        commonTemporaryConstructionCosts(workArea, "E", "06") += kingaku
        SumFlag = True
      End If
      ' 70001100 直接人件費
      If keihiKbn = "70001100" Then
        commonTemporaryConstructionCosts(workArea, himoku, "07") += kingaku
        commonTemporaryConstructionCosts(workArea, "E", "07") += kingaku
        SumFlag = True
      End If
      ' 50000101 労務費、70000101 間接労務費(間接作業員給料)
      If keihiKbn = "50000101" OrElse keihiKbn = "70000101" Then
        ' 70000101 also matches the column 09 check below. For example, 1,000 under it for area A
        ' adds 1,000 to (A, himoku, "08"), (A, "E", "08"), (A, himoku, "09") and (A, "E", "09").
        commonTemporaryConstructionCosts(workArea, himoku, "08") += kingaku
        commonTemporaryConstructionCosts(workArea, "E", "08") += kingaku
        SumFlag = True
      End If
      ' 6の先頭(諸経費)および70000101 間接労務費(間接作業員給料)
      If keihiKbn.Substring(0, 1) = "6" OrElse keihiKbn = "70000101" Then
        commonTemporaryConstructionCosts(workArea, himoku, "09") += kingaku
        commonTemporaryConstructionCosts(workArea, "E", "09") += kingaku
        SumFlag = True
      End If
      ' 44000000 雑給 
      If keihiKbn = "44000000" Then
        ' 44000000 only sets the flag here and adds no amount. CalcReportKasetsuExpensesCosts, by
        ' contrast, puts it in column 12.
        SumFlag = True
      End If
    Catch ex As Exception
      Logger.WriteError(ex)
      Throw
    End Try

  End Sub
  ''' <summary>
  ''' 内訳書計算処理(仮設備費明細書取得)
  ''' </summary>
  ''' <param name="commonTemporaryConstructionCosts">共通仮設費内訳書</param>
  ''' <param name="keihiKbn">経費区分</param>
  ''' <param name="kingaku">経費金額</param>
  ''' <param name="himoku">費目</param>
  ''' <param name="breakdownDetailDataFlag">内訳書明細データフラグ</param>
  Public Shared Sub CalcReportKasetsuExpensesCosts(ByRef commonTemporaryConstructionCosts As Dic3(Of String, String, Decimal),
                                                   ByVal keihiKbn As String,
                                                   ByVal kingaku As Decimal,
                                                   ByVal himoku As String,
                                                   ByVal breakdownDetailDataFlag As Boolean)
    Dim SumFlag As Boolean = False
    ' Column 00 and the "F" totals are filled first, and then the category checks run. The
    ' category checks are not exclusive, so one code can reach several columns.
    Try
      ' 内訳書明細データは計上しない時
      If breakdownDetailDataFlag = False Then
        ' This runs before the item "8" exit, so column 00 gets every amount when the flag is
        ' False, item "8" included. For example, 300 under item "8" raises (himoku "8", "00") by
        ' 300 and changes nothing else.
        commonTemporaryConstructionCosts(himoku, "00") += kingaku
      End If
      ' 費目詳細データは計上しない
      If himoku = "8" Then
        Exit Sub
      End If
      ' 【直接工事費】小計の計算
      If breakdownDetailDataFlag = False Then   ' 内訳書明細データは計上しない時
        ' ("F", "00") is added to only when breakdownDetailDataFlag is False and the item is not
        ' "8".
        commonTemporaryConstructionCosts("F", "00") += kingaku
      End If
      ' 10110000瓦はつり及び積込、70110000瓦積み込み
      If keihiKbn = "10110000" OrElse keihiKbn = "70110000" Then
        ' These codes add no amount in this overload, although the four-key overload puts them in
        ' column 01. 70110000 still reaches column 03 through the check below.
        SumFlag = True
      End If
      ' 20100000瓦仮置き場小運搬
      If keihiKbn = "20100000" Then
        ' Items and the "F" totals row use the same column number here. For example, 500 under
        ' 42111000 goes to (himoku, "04") and ("F", "04").
        commonTemporaryConstructionCosts(himoku, "02") += kingaku
        commonTemporaryConstructionCosts("F", "02") += kingaku
        SumFlag = True
      End If
      ' 41110000一般仮設材料（建屋エリア）、70110000一般仮設材料（建屋エリア以外）
      If keihiKbn = "41110000" OrElse keihiKbn = "70110000" Then
        commonTemporaryConstructionCosts(himoku, "03") += kingaku
        commonTemporaryConstructionCosts("F", "03") += kingaku
        SumFlag = True
      End If
      ' 42111000雑消耗品
      If keihiKbn = "42111000" Then
        ' Only 42111000 and 43111100 fill columns 04 and 05 here. 70111000 and 70111100 match no
        ' category check in this method, so they count only toward column 00 and ("F", "00") when
        ' the flag is False.
        commonTemporaryConstructionCosts(himoku, "04") += kingaku
        commonTemporaryConstructionCosts("F", "04") += kingaku
        SumFlag = True
      End If
      ' 43111100機械器具損料
      If keihiKbn = "43111100" Then
        commonTemporaryConstructionCosts(himoku, "05") += kingaku
        commonTemporaryConstructionCosts("F", "05") += kingaku
        SumFlag = True
      End If
      ' 3の先頭(材料費・消費税作業用半定形梱包材料費・消費税･産廃物代)
      If keihiKbn.Substring(0, 1) = "3" Then
        commonTemporaryConstructionCosts(himoku, "06") += kingaku
        commonTemporaryConstructionCosts("F", "06") += kingaku
        SumFlag = True
      End If
      ' 70001100直接人件費
      If keihiKbn = "70001100" Then
        commonTemporaryConstructionCosts(himoku, "07") += kingaku
        commonTemporaryConstructionCosts("F", "07") += kingaku
        SumFlag = True
      End If
      ' 50110101 労務費、70000101 間接労務費(間接作業員給料)
      If keihiKbn = "50110101" OrElse keihiKbn = "70000101" Then
        ' Labor cost here is 50110101, where the business-loss methods use 50000101. 70000101 also
        ' matches the next check, so its amount is counted in both 08 and 09.
        commonTemporaryConstructionCosts(himoku, "08") += kingaku
        commonTemporaryConstructionCosts("F", "08") += kingaku
        SumFlag = True
      End If
      ' 6の先頭(諸経費)および間接労務費(間接作業員給料)
      If keihiKbn.Substring(0, 1) = "6" OrElse keihiKbn = "70000101" Then
        commonTemporaryConstructionCosts(himoku, "09") += kingaku
        commonTemporaryConstructionCosts("F", "09") += kingaku
        SumFlag = True
      End If
      ' 44000000 雑給
      If keihiKbn = "44000000" Then
        ' Column 12 is filled only by 44000000, and only in the two CalcReportKasetsuExpensesCosts
        ' overloads.
        commonTemporaryConstructionCosts(himoku, "12") += kingaku
        commonTemporaryConstructionCosts("F", "12") += kingaku
        SumFlag = True
      End If
    Catch ex As Exception
      Logger.WriteError(ex)
      Throw
    End Try


  End Sub
  ''' <summary>
  ''' This follows the three-key overload with keys (work area, item, column). Unlike that overload,
  ''' 10110000 and 70110000 add to column 01 here. 70110000 then also matches the column 03 check,
  ''' so 400 under it for area A adds 400 to (A, himoku, "01") and 400 to (A, himoku, "03"), each
  ''' with the matching "F" column.
  ''' </summary>
  Public Shared Sub CalcReportKasetsuExpensesCosts(ByRef commonTemporaryConstructionCosts As Dic4(Of String, String, String, Decimal),
                                                   ByVal keihiKbn As String,
                                                   ByVal kingaku As Decimal,
                                                   ByVal himoku As String,
                                                   ByVal breakdownDetailDataFlag As Boolean,
                                                   ByVal workArea As String)
    Dim SumFlag As Boolean = False
    Try
      ' 内訳書明細データは計上しない時
      If breakdownDetailDataFlag = False Then
        ' Keys are (work area, item, column), so column 00 and the "F" totals row are kept
        ' separately for each work area. This addition runs before the item "8" exit, just as in
        ' the three-key overload.
        commonTemporaryConstructionCosts(workArea, himoku, "00") += kingaku
      End If
      ' 費目詳細データは計上しない
      If himoku = "8" Then
        ' By this point, column 00 for this area and item has already received the amount when the
        ' flag is False. Returning here keeps item "8" out of the area's ("F", "00") and out of
        ' every category column.
        Exit Sub
      End If
      ' 【直接工事費】小計の計算
      If breakdownDetailDataFlag = False Then    ' 内訳書明細データは計上しない時
        commonTemporaryConstructionCosts(workArea, "F", "00") += kingaku
      End If
      ' 10110000瓦はつり及び積込、70110000瓦積み込み
      If keihiKbn = "10110000" OrElse keihiKbn = "70110000" Then
        commonTemporaryConstructionCosts(workArea, himoku, "01") += kingaku
        commonTemporaryConstructionCosts(workArea, "F", "01") += kingaku
        SumFlag = True
      End If
      ' 20100000瓦仮置き場小運搬
      If keihiKbn = "20100000" Then
        commonTemporaryConstructionCosts(workArea, himoku, "02") += kingaku
        commonTemporaryConstructionCosts(workArea, "F", "02") += kingaku
        SumFlag = True
      End If
      ' 41110000一般仮設材料（建屋エリア）、70110000一般仮設材料（建屋エリア以外）
      If keihiKbn = "41110000" OrElse keihiKbn = "70110000" Then
        commonTemporaryConstructionCosts(workArea, himoku, "03") += kingaku
        commonTemporaryConstructionCosts(workArea, "F", "03") += kingaku
        SumFlag = True
      End If
      ' 42111000雑消耗品
      If keihiKbn = "42111000" Then
        commonTemporaryConstructionCosts(workArea, himoku, "04") += kingaku
        commonTemporaryConstructionCosts(workArea, "F", "04") += kingaku
        SumFlag = True
      End If
      ' 43111100機械器具損料
      If keihiKbn = "43111100" Then
        commonTemporaryConstructionCosts(workArea, himoku, "05") += kingaku
        commonTemporaryConstructionCosts(workArea, "F", "05") += kingaku
        SumFlag = True
      End If
      ' 3の先頭(材料費・消費税作業用半定形梱包材料費・消費税･産廃物代)
      If keihiKbn.Substring(0, 1) = "3" Then
        commonTemporaryConstructionCosts(workArea, himoku, "06") += kingaku
        commonTemporaryConstructionCosts(workArea, "F", "06") += kingaku
        SumFlag = True
      End If
      ' 70001100直接人件費
      If keihiKbn = "70001100" Then
        commonTemporaryConstructionCosts(workArea, himoku, "07") += kingaku
        commonTemporaryConstructionCosts(workArea, "F", "07") += kingaku
        SumFlag = True
      End If
      ' 50110101 労務費、70000101 間接労務費(間接作業員給料)
      If keihiKbn = "50110101" OrElse keihiKbn = "70000101" Then
        ' 70000101 matches here and again at the column 09 check, so for one area its amount is
        ' added to columns 08 and 09 of both the item and "F".
        commonTemporaryConstructionCosts(workArea, himoku, "08") += kingaku
        commonTemporaryConstructionCosts(workArea, "F", "08") += kingaku
        SumFlag = True
      End If
      ' 6の先頭(諸経費)および間接労務費(間接作業員給料)
      If keihiKbn.Substring(0, 1) = "6" OrElse keihiKbn = "70000101" Then
        commonTemporaryConstructionCosts(workArea, himoku, "09") += kingaku
        commonTemporaryConstructionCosts(workArea, "F", "09") += kingaku
        SumFlag = True
      End If
      ' 44000000 雑給
      If keihiKbn = "44000000" Then
        ' 44000000 goes to column 12 of the item and of the area's "F" row, and it matches no
        ' other check.
        commonTemporaryConstructionCosts(workArea, himoku, "12") += kingaku
        commonTemporaryConstructionCosts(workArea, "F", "12") += kingaku
        SumFlag = True
      End If
    Catch ex As Exception
      ' Amounts added before the failure are not rolled back. The exception is logged and then
      ' rethrown to the caller.
      Logger.WriteError(ex)
      Throw
    End Try


  End Sub
#End Region

End Class
