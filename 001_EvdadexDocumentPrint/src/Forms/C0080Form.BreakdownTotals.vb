' Two recursive passes add cost amounts from breakdown rows into the form's shared _Expense array,
' sorting each amount into a field by the characters of the row's eight-position keihi_kbn code.
' Both walk the rows of ConstView, add each row's amount to the matching field, then pick that
' row's child rows out of Constdata by meisai_common_code and recurse into them, so a whole tree
' of sub-items lands in the same slot. The first pass scales each row's kingaku by Suryo over
' tan_suryo and writes to an offset slot. The second pass builds an amount from the row's
' quantity, unit and unit price, passes it through Function_MuP with a code chosen from
' _initData.WorkKubun, and writes to KoshuNo unchanged. The second pass also grows the quantity at
' each level, while the first hands the same Suryo down.
Imports System.Data.SqlClient
Imports Tortalix.Standard
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.CommonFunctions
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.DocumentPrint.Dao
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.DocumentPrint.Entities

Imports Evdadex.Operation

Namespace Forms

   Partial Public Class C0080Form
      Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm


      ''' <summary>
      ''' 内訳数量集計１
      ''' </summary>
      ''' <param name="KoshuNo"> 行（０スタート自動加算）</param>
      ''' <param name="Constdata">相手コード</param>
      ''' <param name="Suryo"></param>
      ''' <param name="ConstView"></param>
      ''' <remarks></remarks>
      Private Sub SumConstructionBreakdown(ByVal KoshuNo As Integer, ByVal Constdata As DataTable, ByVal Suryo As Decimal, ByVal ConstView As DataTable)
         Try
            ' The unshifted slot is kept for the recursive call because each call adds the offset
            ' to its own parameter; passing the shifted value would move children one offset
            ' further per level.
            Dim WKoshuNo As Integer = KoshuNo '行（０スタート自動加算）
            ' The slot written is KoshuNo plus CombinedSlot (10). A first call with KoshuNo 0 writes
            ' to _Expense(10), so _Expense must have room for that offset or an
            ' IndexOutOfRangeException is thrown.
            KoshuNo = KoshuNo + CombinedSlot
            For Each drConst As DataRow In ConstView.Rows
               Dim code As String = CType(drConst("keihi_kbn"), String)
               Dim tan_suryo As Decimal = CDec(drConst("tan_suryo"))
               ' Decimal division, so a tan_suryo of zero throws DivideByZeroException, which is
               ' logged and rethrown. Example: Suryo 6 and tan_suryo 2 give 3, so a kingaku of 100
               ' adds 300.
               Dim hoseisuryo As Decimal = Suryo / tan_suryo
               ' Each character of keihi_kbn is read as a separate flag, by position.
               Dim Kmateri As String = Substring(code, 0, 1)              '1：資材費、非資材区分
               Dim Rentaru As String = Substring(code, 1, 1)              '2：レンタル費
               Dim Keisann As String = Substring(code, 2, 1)              '3：計算方法区分
               Dim TehaiYou As String = Substring(code, 3, 1)             '4：手配有無
               Dim Rosujun As String = Substring(code, 4, 1)              '5：路線順区分
               Dim Tehaikyouku As String = Substring(code, 5, 1)          '6：手配業区区分
               Dim Hyousyo As String = Substring(code, 6, 1)              '7：標章区分
               Dim Sekisan As String = Substring(code, 7, 1)              '8：積算出力区分

               Dim meisai_common_code As String

               ' The first character chooses the field; any other value, or an unlisted Rentaru
               ' under 4 or 6, adds nothing for this row but its children are still visited.
               Select Case Kmateri
                  Case "1"
                     ' The check is made on the already shifted slot index, so it tests KoshuNo
                     ' plus the offset.
                     If KoshuNo > 0 Then
                        _Expense(KoshuNo).Standard += drConst("kingaku") * hoseisuryo
                     End If
                  Case "2"
                     _Expense(KoshuNo).DisposalCost += drConst("kingaku") * hoseisuryo
                  Case "3"
                     _Expense(KoshuNo).PipeMaterialCost += drConst("kingaku") * hoseisuryo
                  Case "4"
                     Select Case Rentaru
                        Case "1"
                           _Expense(KoshuNo).CommonTemporaryEx += drConst("kingaku") * hoseisuryo
                        Case "2"
                           _Expense(KoshuNo).SiteManagementCostsEx += drConst("kingaku") * hoseisuryo
                        Case "3"
                           _Expense(KoshuNo).ExpensesEx += drConst("kingaku") * hoseisuryo
                        Case "4"
                           _Expense(KoshuNo).OnSiteCosts += drConst("kingaku") * hoseisuryo
                     End Select
                  Case "5"
                     _Expense(KoshuNo).FreeLoanMachine += drConst("kingaku") * hoseisuryo
                  Case "6"
                     Select Case Rentaru
                        Case "5"
                           _Expense(KoshuNo).SupplyCosts_General += drConst("kingaku") * hoseisuryo
                        Case "6"
                           _Expense(KoshuNo).SupplyCosts_PipeMateria += drConst("kingaku") * hoseisuryo
                     End Select
                  ' In category 7 only the eighth flag and the combined second, fifth and sixth
                  ' flags add anything; the two tests are independent, so one row can add to both
                  ' SupplyCosts_Digits and EneralAdministrativeEx.
                  Case "7"
                     If Keisann = "1" Then
                     End If
                     If TehaiYou = "1" Then
                     End If
                     If Rosujun = "1" Then       '位置単位で反映
                     End If
                     If Tehaikyouku = "1" Then   '位置単位で反映
                     End If
                     If Hyousyo = "1" Then
                     End If
                     If Sekisan = "1" Then       '内訳数量集計結果に反映(位置単位)
                        _Expense(KoshuNo).SupplyCosts_Digits += drConst("kingaku") * hoseisuryo
                     End If
                     If Rentaru = "0" And Rosujun = "1" And Tehaikyouku = "1" Then  '一般管理は無条件で位置単位で反映
                        _Expense(KoshuNo).EneralAdministrativeEx += drConst("kingaku") * hoseisuryo
                     End If
               End Select
               'debug サブ、サブサブがある場合
               meisai_common_code = CType(drConst("meisai_common_code"), String)
               ' An empty code marks a leaf row, so the walk stops for that row.
               If Not meisai_common_code.Equals(String.Empty) Then
                  ' Codes starting with PD are not expanded; a code shorter than two characters
                  ' makes String.Substring throw ArgumentOutOfRangeException.
                  If Not meisai_common_code.Substring(0, 2).Equals("PD") Then
                     ' Child rows are those in the full Constdata whose common_code equals this
                     ' row's meisai_common_code and whose hed_taiwa_kumiawase equals this row's
                     ' taiwa_kumiawase; when none match, recursion ends.
                     Dim ConstView2 As DataView = New DataView(Constdata) With {.RowFilter = "common_code = '" & drConst("meisai_common_code") & "' AND hed_taiwa_kumiawase = '" & drConst("taiwa_kumiawase") & "'"}
                     Dim ConstData2 As DataTable = ConstView2.ToTable
                     If ConstData2.Rows.Count > 0 Then
                        ' The original KoshuNo is passed, so nested rows add into the same slot as
                        ' their parent. The running Suryo becomes the child's Suryo.
                        SumConstructionBreakdown(WKoshuNo, Constdata, Suryo, ConstData2)
                     End If
                  End If
               End If
            Next
         Catch ex As Exception
            ' Because every recursion level has this handler, one failure deep in the tree is
            ' logged once per level it passes through before reaching the caller.
            Logger.WriteError(ex)
            Throw ex
         End Try
      End Sub

      ''' <summary>
      ''' 内訳数量集計２
      ''' manme.kensuu = tan_suryo 内訳書数量 = 単位数量 
      ''' meisai.hok  = Suryo  内訳書数量 = 見積 数量　｛market_seikyuu.vb｝
      ''' 単位数量　捨象項目（歩掛しか無いので下記処理に仮定義）
      ''' </summary>
      ''' <param name="KoshuNo"> 行（０スタート自動加算）</param>
      ''' <param name="Constdata">相手コード</param>
      ''' <param name="Suryo"></param>
      ''' <param name="ConstView"></param>
      ''' <remarks></remarks>
      Private Sub SumConstructionBreakdown2(ByVal KoshuNo As Integer, ByVal Constdata As DataTable, ByVal Suryo As Decimal, ByVal ConstView As DataTable)
         Try
            ' Unlike the first pass, this pass does not add CombinedSlot, so it writes straight to
            ' _Expense(KoshuNo).
            Dim WKoshuNo As Integer = KoshuNo
            ' Ssyokei stays "11" unless WorkKubun matches the numeric text of Tokubetsu ("13") or
            ' Ichiban ("12"); it is only passed to Function_MuP.
            Dim Ssyokei As String = "11"
            ' ToString("D") gives the enum's number as text, so WorkKubun must hold that number as
            ' a string to match.
            If _initData.WorkKubun = EstimateDivisions.Tokubetsu.ToString("D") Then
               Ssyokei = "13"
            ElseIf _initData.WorkKubun = EstimateDivisions.Ichiban.ToString("D") Then
               Ssyokei = "12"
            End If

            ' 見積の単位数量当たりの数量
            '   歩掛 = 内訳数量//単位数量 
            '           数量　（meisai.suryo)//(歩掛　（meisai.manme))
            ' 不足数量
            '   不足数量 = 歩掛 * 単位数量 (manme.kensuu)
            ' 納品数量
            '   納品数量 = 不足数量 * 正味数量(meisai.honsuu)
            For Each drConst As DataRow In ConstView.Rows
               '----------------------------------------
               Dim code As String = CType(drConst("keihi_kbn"), String)
               '----------------------------------------
               '単位
               Dim tan_suryo As Double = drConst("tan_suryo")

               '不足数量
               Dim Suryo1 As Double = CDbl(drConst("Suryo")) / tan_suryo
               '単価
               Dim Tanka As Double = drConst("tanka")
               '金額
               Dim Kingaku As Double = Suryo1 * Tanka * Suryo
               '納品数量 × 仮押さえ数量 = 単位仮押さえ数量 

               Dim Kmateri As String = Substring(code, 0, 1)              '1：資材費、非資材区分
               Dim Rentaru As String = Substring(code, 1, 1)              '2：レンタル費
               Dim Keisann As String = Substring(code, 2, 1)              '3：計算方法区分
               Dim TehaiYou As String = Substring(code, 3, 1)             '4：手配有無
               Dim Rosujun As String = Substring(code, 4, 1)              '5：路線順区分
               Dim Tehaikyouku As String = Substring(code, 5, 1)          '6：手配業区区分
               Dim Hyousyo As String = Substring(code, 6, 1)              '7：標章区分
               Dim Sekisan As String = Substring(code, 7, 1)              '8：積算出力区分

               ' In this pass category 1 adds nothing, and under category 4 only Rentaru 1 to 3
               ' add; each added value is whatever Function_MuP returns for Ssyokei and Kingaku.
               Select Case Kmateri
                  Case "1"
                  Case "2"
                     _Expense(KoshuNo).DisposalCost += Function_MuP(Ssyokei, Kingaku)
                  Case "3"
                     _Expense(KoshuNo).PipeMaterialCost += Function_MuP(Ssyokei, Kingaku)
                  Case "4"
                     Select Case Rentaru
                        Case "1"
                           _Expense(KoshuNo).CommonTemporaryEx += Function_MuP(Ssyokei, Kingaku)
                        Case "2"
                           _Expense(KoshuNo).SiteManagementCostsEx += Function_MuP(Ssyokei, Kingaku)
                        Case "3"
                           _Expense(KoshuNo).ExpensesEx += Function_MuP(Ssyokei, Kingaku)
                        Case "4"
                     End Select
                  Case "5"
                     _Expense(KoshuNo).FreeLoanMachine += Function_MuP(Ssyokei, Kingaku)
                  Case "6"
                     Select Case Rentaru
                        Case "5"
                           _Expense(KoshuNo).SupplyCosts_General += Function_MuP(Ssyokei, Kingaku)
                        Case "6"
                           _Expense(KoshuNo).SupplyCosts_PipeMateria += Function_MuP(Ssyokei, Kingaku)
                     End Select
                  Case "7"
                     If Keisann = "1" Then
                     End If
                     If TehaiYou = "1" Then
                     End If
                     If Rosujun = "1" Then       '位置単位で反映
                     End If
                     If Tehaikyouku = "1" Then   '位置単位で反映
                     End If
                     If Hyousyo = "1" Then
                     End If
                     If Sekisan = "1" Then       '内訳数量集計結果に反映(位置単位)
                        _Expense(KoshuNo).SupplyCosts_Digits += Function_MuP(Ssyokei, Kingaku)
                     End If
                     If Rentaru = "0" And Rosujun = "1" And Tehaikyouku = "1" Then  '一般管理は無条件で位置単位で反映
                        _Expense(KoshuNo).EneralAdministrativeEx += Function_MuP(Ssyokei, Kingaku)
                     End If
               End Select
               'debug サブ、サブサブがある場合
               Dim meisai_common_code As String = CType(drConst("meisai_common_code"), String)
               If Not meisai_common_code.Equals(String.Empty) Then
                  ' The code is trimmed before its first character is taken, so a code of only
                  ' spaces becomes empty and Substring(0, 1) throws; children are expanded only
                  ' when MatchingValues accepts that character against "U" and "T".
                  If MatchingValues(meisai_common_code.Trim.Substring(0, 1), "U", "T") Then
                     Dim ConstView2 As DataView = New DataView(Constdata) With {.RowFilter = "common_code = '" & drConst("meisai_common_code") & "' AND hed_taiwa_kumiawase = '" & drConst("taiwa_kumiawase") & "'"}
                     Dim ConstData2 As DataTable = ConstView2.ToTable
                     ' The child level multiplies its own amounts by this value, so quantities
                     ' compound down the tree: with Suryo1 2 and Suryo 3 the children receive 6.
                     Dim n_Suryo As Decimal = Suryo1 * Suryo
                     If ConstData2.Rows.Count > 0 Then
                        SumConstructionBreakdown2(WKoshuNo, Constdata, n_Suryo, ConstData2)
                     End If
                  End If
               End If
            Next

         Catch ex As Exception
            ' Each nested level logs the same exception again before rethrowing it to its caller.
            Logger.WriteError(ex)
            Throw ex
         End Try
      End Sub

   End Class

End Namespace
