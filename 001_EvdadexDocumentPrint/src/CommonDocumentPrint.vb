' Shared cost-calculation helpers for document printing. They combine direct and common temporary
' construction cost tables into derived amounts, settle the construction price and its general
' management share, and load and apply correction factors for weekly holidays and ICT. The two
' loaders write factors into the header entity: GetSyukyuHosei fills its default indexer and
' GetIctRate fills KeihiRitsuIct. GetDayOffCorrection and GetIctCorrection later read those same
' slots, so for a given header the loaders run first. Cost tables arrive either as a Hashtable
' with a two-key Dic3, or as work-area keyed Dic3 and Dic4 whose first key is the area. Exceptions
' raised inside the Try blocks are logged through Logger and then rethrown.
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Masters.Entities
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Definition.DocumentPrintDefinition
Imports Evdadex.Common
Imports Tortalix.Standard
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Operation.OriginalFunctions
Imports System.Text

Partial Public Class CommonDocumentPrint

#Region "減歩按分後の負担金"
   ''' <summary>
   ''' 汎用用(負担金用)
   ''' </summary>
   ''' <param name="workKubun">工事区分</param>
   ''' <param name="disposalCostsTargetAmount">処分費対象額</param>
   ''' <param name="netConstructionCosts">純工事費</param>
   ''' <param name="directConstructionCosts">直接工事費</param>
   ''' <param name="commonTemporaryConstruction">共通仮設工事</param>
   ''' <param name="formula">計算過程</param>
   ''' <returns>減歩按分後の負担金</returns>
   Overloads Shared Function Genbakanritaisyogaku(workKubun As String, disposalCostsTargetAmount As Decimal, netConstructionCosts As Decimal, directConstructionCosts As Hashtable, commonTemporaryConstruction As Dic3(Of String, String, Decimal), Optional ByRef formula As String = Nothing) As Decimal
      ' Starts from net construction costs and takes off the D2 and D5 direct items and the E5, F2
      ' and F5 temporary items. It then adds back D8, E8, F8 and the disposal target amount. For
      ' work kubun 4 it also takes off half of D7, E7 and F7. Example with work kubun not 4, net
      ' 10,000, D2 1,000, D5 500, D8 200, E5 100, E8 50, F2 30, F5 20, F8 10 and disposal 400:
      ' 10,000 - 1,000 - 500 + 200 + (-100 + 50) + (-30 - 20 + 10) + 400 = 9,010.
      Try

         '保留地処分経費(D7*0.5)'[#6300]
         Dim hoturyuken As Decimal
         ' workKubun is a String compared with the number 4, so it is converted to a number for
         ' the test, and a non-numeric value fails that conversion and ends in the Catch. Any
         ' kubun other than 4 leaves all three halved deductions at zero.
         If workKubun = 4 Then
            ' D7 comes out of the Hashtable as Object, so this division is late-bound. The halved
            ' value goes through TC with RoundParam.Param1, while the two temporary items below
            ' pass 1. With D7 of 1,000, TC receives 500.
            hoturyuken = TC(directConstructionCosts("D7") / 2, DocumentPrintDefinition.RoundParam.Param1)
         Else
            hoturyuken = 0
         End If

         '整地仮設(E7/2)
         Dim tempSeichi As Decimal
         If workKubun = 4 Then
            tempSeichi = TC(commonTemporaryConstruction("E", "7") / 2, 1)
         Else
            tempSeichi = 0
         End If

         '撤去仮設(F7/2)
         Dim tempTekkyo As Decimal
         If workKubun = 4 Then
            tempTekkyo = TC(commonTemporaryConstruction("F", "7") / 2, 1)
         Else
            tempTekkyo = 0
         End If

         ' Each bracket nets one temporary cost column: E removes E5 and half of E7 and adds E8,
         ' while F removes F2, F5 and half of F7 and adds F8. The formula text built next lists
         ' the terms from D2 onward in the same order. Negated items keep their minus sign, and
         ' every value is formatted with thousands separators and no decimals.
         Genbakanritaisyogaku = netConstructionCosts _
                                    - directConstructionCosts("D2") _
                                    - directConstructionCosts("D5") _
                                    - hoturyuken _
                                    + directConstructionCosts("D8") _
                                    + (-commonTemporaryConstruction("E", "5") - tempSeichi + commonTemporaryConstruction("E", "8")) _
                                    + (-commonTemporaryConstruction("F", "2") - commonTemporaryConstruction("F", "5") - tempTekkyo + commonTemporaryConstruction("F", "8")) _
                                    + disposalCostsTargetAmount

         '[#4888]計算式編集
         formula = CDec(directConstructionCosts("D2")).ToString("#,0") & " - " _
                     & CDec(directConstructionCosts("D5")).ToString("#,0") & " - " _
                     & hoturyuken.ToString("#,0") & " + " _
                     & CDec(directConstructionCosts("D8")).ToString("#,0") & "" _
                     & " + " & (-commonTemporaryConstruction("E", "5")).ToString("#,0") & " - " _
                     & tempSeichi.ToString("#,0") & " + " _
                     & commonTemporaryConstruction("E", "8").ToString("#,0") & " + " _
                     & "(" & (-commonTemporaryConstruction("F", "2")).ToString("#,0") & " - " _
                     & commonTemporaryConstruction("F", "5").ToString("#,0") & " - " _
                     & tempTekkyo.ToString("#,0") & " + " _
                     & commonTemporaryConstruction("F", "8").ToString("#,0") & ") + " _
                     & disposalCostsTargetAmount.ToString("#,0")

      Catch ex As Exception
         'ログ出力
         Logger.WriteError(ex)
         ' The error is logged and passed on; formula is assigned only after the result is
         ' computed, so it keeps its previous value when anything fails.
         Throw ex
      End Try
   End Function

   ''' <summary>
   ''' 汎用用(負担金用)
   ''' </summary>
   ''' <param name="workKubun">工事区分</param>
   ''' <param name="disposalCostsTargetAmount">処分費対象額</param>
   ''' <param name="netConstructionCosts">純工事費</param>
   ''' <param name="directConstructionCosts">直接工事費</param>
   ''' <param name="commonTemporaryConstruction">共通仮設工事</param>
   ''' <param name="formula">計算過程</param>
   ''' <returns>減歩按分後の負担金</returns>
   Overloads Shared Function Genbakanritaisyogaku(workKubun As String, disposalCostsTargetAmount As Decimal, netConstructionCosts As Decimal, directConstructionCosts As Dic3(Of String, String, Decimal), commonTemporaryConstruction As Dic4(Of String, String, String, Decimal), workArea As String, Optional ByRef formula As String = Nothing) As Decimal
      ' Same calculation as the Hashtable overload, but every direct and temporary lookup takes
      ' workArea as its first key, so one call prices a single work area.
      Try

         '保留地処分経費(D7*0.5)'[#6300]
         Dim hoturyuken As Decimal
         If workKubun = 4 Then
            ' The D7 lookup is converted with CDec before halving; the E7 and F7 lookups below
            ' come from the Decimal-valued Dic4.
            hoturyuken = TC(CDec(directConstructionCosts(workArea, "D7") / 2), 1)
         Else
            hoturyuken = 0
         End If

         '整地仮設(E7/2)
         Dim tempSeichi As Decimal
         If workKubun = 4 Then
            tempSeichi = TC(commonTemporaryConstruction(workArea, "E", "7") / 2, 1)
         Else
            tempSeichi = 0
         End If

         '撤去仮設(F7/2)
         Dim tempTekkyo As Decimal
         If workKubun = 4 Then
            tempTekkyo = TC(commonTemporaryConstruction(workArea, "F", "7") / 2, 1)
         Else
            tempTekkyo = 0
         End If

         ' Term for term this matches the Hashtable overload. For example, with work kubun 4 and
         ' E7 of 300 for this area, 150 goes to TC and the result is subtracted inside the E
         ' bracket.
         Genbakanritaisyogaku = netConstructionCosts _
                                    - directConstructionCosts(workArea, "D2") _
                                    - directConstructionCosts(workArea, "D5") _
                                    - hoturyuken _
                                    + directConstructionCosts(workArea, "D8") _
                                    + (-commonTemporaryConstruction(workArea, "E", "5") - tempSeichi + commonTemporaryConstruction(workArea, "E", "8")) _
                            + (-commonTemporaryConstruction(workArea, "F", "2") - commonTemporaryConstruction(workArea, "F", "5") - tempTekkyo + commonTemporaryConstruction(workArea, "F", "8")) _
                            + disposalCostsTargetAmount

         '[#4888]計算式編集
         formula = CDec(directConstructionCosts(workArea, "D2")).ToString("#,0") & " - " _
                     & CDec(directConstructionCosts(workArea, "D5")).ToString("#,0") & " - " _
                     & hoturyuken.ToString("#,0") & " + " _
                     & CDec(directConstructionCosts(workArea, "D8")).ToString("#,0") & "" _
                     & " + " & (-commonTemporaryConstruction(workArea, "E", "5")).ToString("#,0") & " - " _
                     & tempSeichi.ToString("#,0") & " + " _
                     & commonTemporaryConstruction(workArea, "E", "8").ToString("#,0") & " + " _
                     & "(" & (-commonTemporaryConstruction(workArea, "F", "2")).ToString("#,0") & " - " _
                     & commonTemporaryConstruction(workArea, "F", "5").ToString("#,0") & " - " _
                     & tempTekkyo.ToString("#,0") & " + " _
                     & commonTemporaryConstruction(workArea, "F", "8").ToString("#,0") & ") + " _
                     & disposalCostsTargetAmount.ToString("#,0")

      Catch ex As Exception
         'ログ出力
         Logger.WriteError(ex)
         Throw ex
      End Try
   End Function

#End Region

#Region "共通計算部品"

   ''' <summary>
   ''' 一般管理費額
   ''' </summary>
   ''' <param name="ent">[IN]INヘッダー情報</param>
   ''' <param name="_directConstructionCosts">直接工事費</param>
   ''' <param name="_commonTemporaryConstruction">共通仮設工事</param>
   ''' <param name="disposalTargetAmount">処分費対象額</param>
   ''' <param name="commonTempCost">共通仮設費額</param>
   ''' <param name="imageUpCost">イメージアップ費用</param>
   ''' <param name="siteManagementCost">現場管理費額</param>
   ''' <returns>一般管理費額</returns>
   Public Overloads Shared Function CalcGeneralManagementCostAmount(ent As DocumentPrintEntity, _directConstructionCosts As Hashtable, _commonTemporaryConstruction As Dic3(Of String, String, Decimal), disposalTargetAmount As Decimal, _
                                                                    commonTempCost As Decimal, imageUpCost As Decimal, siteManagementCost As Decimal) As Decimal
      ' Adds the direct Hashtable items under keys 00, 02, 03, 05 and 10, the relocation subtotal
      ' gathered below, and the four amounts passed in.
      Try

         '移転料
         Dim cntRelocationCost As Decimal = 0
         ' Only the n entries of this new Himoku are walked here, and their keys select rows of
         ' the common temporary cost table.
         Dim entHiFlag As DocumentPrintDefinition.Himoku = New DocumentPrintDefinition.Himoku

         '[#6098]内訳 00,02,03,05
         For Each dic As KeyValuePair(Of String, String) In entHiFlag.n
            ' Int converts the string key to a number and floors it, so keys such as "07" are
            ' included and keys of 8 and above are skipped. A non-numeric key throws and ends in
            ' the Catch.
            If Int(dic.Key) < 8 Then
               ' For each included key, columns 00, 02, 03 and 05 are added. Two keys whose four
               ' columns total 100 and 250 give a relocation subtotal of 350.
               cntRelocationCost += _commonTemporaryConstruction(dic.Key, "00") + _commonTemporaryConstruction(dic.Key, "02") + _commonTemporaryConstruction(dic.Key, "03") + _commonTemporaryConstruction(dic.Key, "05")
            End If
         Next

         ' Example: direct items 00, 02, 03, 05 and 10 of 100 each, relocation 350, common
         ' temporary 200, image-up 50, site management 300 and disposal 0 give 500 + 350 + 200 +
         ' 50 + 300 = 1,400.
         CalcGeneralManagementCostAmount = _directConstructionCosts("00") + _directConstructionCosts("02") + _directConstructionCosts("03") + _directConstructionCosts("05") + _directConstructionCosts("10") _
                                         + cntRelocationCost + commonTempCost + imageUpCost + siteManagementCost + disposalTargetAmount

      Catch ex As Exception
         'ログ出力
         Logger.WriteError(ex)
         Throw ex
      End Try
   End Function
   ''' <summary>
   ''' 一般管理費額
   ''' </summary>
   ''' <param name="constructionCosts">純工事費</param>
   ''' <param name="_directConstructionCosts">直接工事費</param>
   ''' <param name="_commonTemporaryConstruction">共通仮設工事</param>
   ''' <param name="disposalTargetAmount">処分費対象額</param>
   ''' <returns>一般管理費額</returns>
   Public Overloads Shared Function CalcGeneralManagementCostAmount(constructionCosts As Decimal, _directConstructionCosts As Hashtable, _commonTemporaryConstruction As Dic3(Of String, String, Decimal), disposalTargetAmount As Decimal) As Decimal
      ' Starts from the net construction costs, removes D2 and D6, adds back D8, nets the E column
      ' (-E6 + E8) and the F column (-F2 - F6 + F8), then adds the disposal target amount. Unlike
      ' Genbakanritaisyogaku it uses the row 6 items in place of row 5 and has no halved row 7
      ' deductions. Example: net 10,000, D2 1,000, D6 400, D8 200, E6 100, E8 50, F2 30, F6 20, F8
      ' 10 and disposal 400 give 10,000 - 1,400 + 200 - 50 - 40 + 400 = 9,110.
      Try

         ' The Hashtable values are Object, so the expression is late-bound and its result is
         ' converted to the Decimal return type.
         Return (constructionCosts - _directConstructionCosts("D2") - _directConstructionCosts("D6") + _directConstructionCosts("D8") _
                                   + (-_commonTemporaryConstruction("E", "6") + _commonTemporaryConstruction("E", "8")) _
                                   + (-_commonTemporaryConstruction("F", "2") - _commonTemporaryConstruction("F", "6") + _commonTemporaryConstruction("F", "8")) _
                                   + disposalTargetAmount)

      Catch ex As Exception
         'ログ出力
         Logger.WriteError(ex)
         Throw ex
      End Try
   End Function
   ''' <summary>
   ''' 一般管理費額
   ''' </summary>
   ''' <param name="constructionCosts">純工事費</param>
   ''' <param name="_directConstructionCosts">直接工事費</param>
   ''' <param name="_commonTemporaryConstruction">共通仮設工事</param>
   ''' <param name="disposalTargetAmount">処分費対象額</param>
   ''' <param name="workArea">工区</param>
   ''' <returns>一般管理費額</returns>
   Public Overloads Shared Function CalcGeneralManagementCostAmount(constructionCosts As Decimal, _directConstructionCosts As Dic3(Of String, String, Decimal), _commonTemporaryConstruction As Dic4(Of String, String, String, Decimal), disposalTargetAmount As Decimal, workArea As String) As Decimal
      ' Work-area form of the calculation above. Each lookup takes workArea as its first key, so
      ' only that area's items adjust the net construction costs passed in.
      Try

         Return (constructionCosts - _directConstructionCosts(workArea, "D2") - _directConstructionCosts(workArea, "D6") + _directConstructionCosts(workArea, "D8") _
                                   + (-_commonTemporaryConstruction(workArea, "E", "6") + _commonTemporaryConstruction(workArea, "E", "8")) _
                                   + (-_commonTemporaryConstruction(workArea, "F", "2") - _commonTemporaryConstruction(workArea, "F", "6") + _commonTemporaryConstruction(workArea, "F", "8")) _
                                   + disposalTargetAmount)

      Catch ex As Exception
         'ログ出力
         Logger.WriteError(ex)
         Throw ex
      End Try
   End Function


   ''' <summary>
   ''' 一般管理費
   ''' </summary>
   ''' <param name="entHeader">INヘッダー情報</param>
   ''' <param name="ConstructionCosts">純工事費</param>
   ''' <param name="generalManagementCost">一般管理費額</param>
   ''' <param name="contractIndemnifyCostTargetAmount">契約保証費対象額</param>
   ''' <param name="generalManagementCostCulcAfter">OUT一般管理費計算後額</param>
   ''' <param name="ConstructionPrice">OUT工事価格(施工価格)</param>
   Public Shared Sub IPankanrihikeisan(ByVal entHeader As DocumentPrintEntity,
                                           ByVal ConstructionCosts As Decimal,
                                           ByVal generalManagementCost As Decimal,
                                           ByVal contractIndemnifyCostTargetAmount As Decimal,
                                       ByRef generalManagementCostCulcAfter As Decimal,
                                           ByRef ConstructionPrice As Decimal,
                                           Optional ByVal koujikakaku As Decimal = 0,
                                           Optional ByVal CostIkkatu As Decimal = 0)

      ' Settles the construction price and a general management amount that fits it, with header
      ' fields chosen by FirstOrChange deciding the path. A stated general management cost above
      ' 99 lets the computed sum stand as the price. A stated construction cost above 10,000
      ' replaces koujikakaku and becomes the price when it exceeds the other three parts.
      ' Otherwise the computed sum is scaled through TC at 1,000 or 10,000. In every path but the
      ' first, the general management amount is recomputed as price minus net costs, contract
      ' guarantee amount and lump sum, so it absorbs the difference.
      Try

         '一般管理計算後工事価格
         Dim generalManagementCostCulcAfterKouji As Decimal = 0

         Dim Hi As Integer = 0
         Dim sg As String = String.Empty
         Dim sk As String = String.Empty
         ' FirstOrChange is turned into text and compared with 1. The value 1 selects the
         ' first-contract header fields, and any other value selects the change fields.
         If entHeader.FirstOrChange.ToString = 1 Then
            sg = entHeader.GeneralManagementCosts.ToString
            sk = entHeader.ConstractionCostsFirst.ToString
         Else
            sg = entHeader.GeneralManagementCostsChange.ToString
            sk = entHeader.ConstractionCostsChange.ToString
         End If

         ' Hi becomes 1 only for a numeric value above 99. A blank or non-numeric value leaves Hi
         ' at 0, which rules out the first branch below.
         If sg IsNot Nothing AndAlso sg IsNot String.Empty AndAlso Microsoft.VisualBasic.IsNumeric(sg) AndAlso CDec(sg) > 99 Then
            Hi = 1
         End If

         ' A numeric value above 10,000 overwrites the koujikakaku argument; otherwise the
         ' caller's value, 0 by default, is kept.
         If sk IsNot Nothing AndAlso sk IsNot String.Empty AndAlso Microsoft.VisualBasic.IsNumeric(sk) AndAlso CDec(sk) > 10000 Then
            koujikakaku = CDec(sk)
         End If

         '工事価格(施工価格)
         '   純工事費 + 一般管理費額 + 契約保証費対象額 + 一括計上額
         generalManagementCostCulcAfterKouji = ConstructionCosts + generalManagementCost + contractIndemnifyCostTargetAmount + CostIkkatu

         ' Branches are tested in order and every one assigns both ByRef outputs. In the first,
         ' the computed sum is the price and generalManagementCost is returned unchanged. Second
         ' branch example: koujikakaku 5,000,000, net 4,000,000, contract 50,000 and lump sum 0
         ' leave 950,000 > 0, so the price is 5,000,000 and the general management amount is
         ' 950,000. The last two branches depend on the first character of OrderOrgan, with "1"
         ' scaling at 1,000 and anything else at 10,000. An empty OrderOrgan makes Substring
         ' throw.
         If koujikakaku = 0 AndAlso Hi = 1 Then

            '工事価格(施工価格)
            ConstructionPrice = generalManagementCostCulcAfterKouji

            '一般管理費計算後額(OUT)
            generalManagementCostCulcAfter = generalManagementCost

         ElseIf (koujikakaku - ConstructionCosts - contractIndemnifyCostTargetAmount - CostIkkatu) > 0 Then

            '工事価格(施工価格)
            ConstructionPrice = koujikakaku

            '一般管理費計算後額(OUT)
            generalManagementCostCulcAfter = ConstructionPrice - contractIndemnifyCostTargetAmount - ConstructionCosts - CostIkkatu

         ElseIf entHeader.OrderOrgan.ToString.Substring(0, 1) = "1" Then
            '工事価格(施工価格)
            ConstructionPrice = TC(generalManagementCostCulcAfterKouji / 1000, 1) * 1000

            '一般管理費計算後額(OUT)
            generalManagementCostCulcAfter = ConstructionPrice - contractIndemnifyCostTargetAmount - ConstructionCosts - CostIkkatu
         Else
            '工事価格(施工価格)
            ConstructionPrice = TC(generalManagementCostCulcAfterKouji / 10000, 1) * 10000

            '一般管理費計算後額(OUT)
            generalManagementCostCulcAfter = ConstructionPrice - contractIndemnifyCostTargetAmount - ConstructionCosts - CostIkkatu
         End If

      Catch ex As Exception
         'ログ出力
         Logger.WriteError(ex)
         Throw ex
      End Try

   End Sub

   ''' <summary>
   ''' 補正率取得
   ''' </summary>
   ''' <param name="entHeader">INヘッダー情報</param>
   ''' <param name="himoku">項目</param>
   ''' <param name="rate">率資料の補正率</param>
   ''' <param name="dayOffRate">休日補正</param>
   ''' <param name="formula">休日計数</param>
   ''' <returns>補正率(休日)</returns>
   Public Shared Function GetDayOffCorrection(entHeader As DocumentPrintEntity, himoku As String, rate As Decimal, dayOffRate As String, ByRef formula As String) As Decimal
      ' The incoming rate is the result whenever dayOffRate is zero or negative, and formula is
      ' then left as the caller passed it. A non-numeric dayOffRate makes CInt throw into the
      ' Catch.
      GetDayOffCorrection = rate
      Try

         '補正率(休日)取得
         If CInt(dayOffRate) > 0 Then
            ' himoku is parsed to an integer and used as the header's default index, the slots
            ' GetSyukyuHosei fills with weekly holiday factors. For the factor to come from the
            ' master, that method must have run for this header first.
            Dim dayOffKeisu As Decimal = entHeader(Parse.ToInteger(himoku, False))
            '日率(休日)
            GetDayOffCorrection = rate * dayOffKeisu
            If entHeader.WorkKubun <> 3 Then
               ' Except for work kubun 3, the product is rounded half up to two decimals. For
               ' example, rate 1.234 × factor 1.05 = 1.2957, and × 100 + 0.5 = 130.07; Int gives
               ' 130, so the result is 1.30. With work kubun 3, 1.2957 is returned as is.
               GetDayOffCorrection = Int(GetDayOffCorrection * 100 + 0.5D) / 100
            End If

            ' The factor itself, not the product, is written to formula as text.
            formula = dayOffKeisu

         End If

      Catch ex As Exception
         'ログ出力
         Logger.WriteError(ex)
         ' A bare Throw rethrows the original exception with its stack trace intact.
         Throw
      End Try
   End Function

#Region "週休補正"
   ''' <summary>
   ''' 補正係数マスタ取得(週休補正)
   ''' </summary>
   ''' <param name="entHeader">INヘッダー情報</param>
   Public Shared Sub GetSyukyuHosei(ByRef entHeader As DocumentPrintEntity)

      ' Loads weekly holiday correction factors into the header's default-indexed slots, one per
      ' work division. It reads them from the master for the date returned by GetApplyDate and the
      ' correction kubun of the current first or change stage.
      Try

         '適用対象時点
         Dim applicationDate As String = Common.Utilities.GetApplyDate(entHeader.TanTekYmd, entHeader.ExpensesAppliedYears)
         ' Slots 1 to 4 are reset to 1 before the lookup. A division with no master row, or an
         ' empty result, then holds a neutral factor of 1 and not a value left by an earlier call.
         entHeader(1) = 1
         entHeader(2) = 1
         entHeader(3) = 1
         entHeader(4) = 1

         '"確定区分"
         '"最後に変更された確定区分"
         Dim syukyuKubun As String = String.Empty
         ' FirstOrChange of 1 picks WeekCorrectionFirst; any other value picks
         ' WeekCorrectionChange as the search key.
         If entHeader.FirstOrChange = 1 Then
            syukyuKubun = entHeader.WeekCorrectionFirst
         Else
            syukyuKubun = entHeader.WeekCorrectionChange
         End If

         '"確定区分"でマスタを検索
         Using expenseRateBO As New ExpenseRateDataOperator("local")
            ' The Using blocks dispose of the data operator and the result table whether the loop
            ' finishes or throws.
            Using dtResult As DataTable = expenseRateBO.GetWeeklyHolidayCorrectionRateData(applicationDate, syukyuKubun)

               ' A null or empty table skips the loop, leaving the defaults of 1.
               If CommonFunctions.IsNull(dtResult) = False AndAlso dtResult.Rows.Count > 0 Then

                  '取得データをテーブルに格納
                  For Each row As DataRow In dtResult.Rows

                     ' When TypeNbr is "5" the factor comes from condition_value1, and a 0 there
                     ' is replaced by 1; for any other TypeNbr correction_factor is used. So
                     ' TypeNbr "5" with condition_value1 0 stores 1, and with 1.04 stores 1.04.
                     Dim correction As Decimal
                     '補正倍率
                     If Not entHeader.TypeNbr.Equals("5") Then
                        correction = Parse.ToDecimal(row("correction_factor"), False)
                     ElseIf Parse.ToDecimal(row("condition_value1"), False) = 0 Then
                        correction = 1
                     Else
                        correction = Parse.ToDecimal(row("condition_value1"), False)
                     End If

                     'マスタの作業区分を変数にセット
                     Dim workDivision As Integer = Parse.ToInteger(row("work_division"), False)

                     ' The row's work_division picks the slot, so a later row with the same
                     ' division overwrites an earlier one.
                     entHeader(workDivision) = correction

                  Next
               End If
            End Using
         End Using

      Catch ex As Exception
         'ログ出力
         Logger.WriteError(ex)
         Throw ex
      End Try

   End Sub
#End Region

   ''' <summary>
   ''' ICT補正率取得
   ''' </summary>
   ''' <param name="entHeader">[IN]INヘッダー情報</param>
   ''' <param name="himoku">[IN]作業区分</param>
   ''' <param name="rate">[IN]率資料の補正率</param>
   ''' <param name="ictRate">[IN]ICT補正 0：無し、1：有り</param>
   ''' <param name="formula">[OUT]計算過程</param>
   ''' <returns>補正率(ICT)</returns>
   Public Shared Function GetIctCorrection(entHeader As DocumentPrintEntity, himoku As String, rate As Decimal, ictRate As String, ByRef formula As String) As Decimal
      ' Returns the rate unchanged when ictRate is zero or negative. Otherwise it multiplies the
      ' rate by the header's KeihiRitsuIct factor for himoku and rounds half up to two decimals.
      ' Unlike GetDayOffCorrection, this rounding applies for every work kubun.
      GetIctCorrection = rate

      '格納名称連結処理
      Dim intKey As Integer = CInt(himoku)
      ' himoku is converted to intKey before this Try, so a non-numeric value raises its error
      ' without passing through the logging below.
      Try
         If CInt(ictRate) > 0 Then
            ' The factor is read from the slots GetIctRate fills, so GetIctRate runs for the
            ' header first for a master value to be used.
            Dim ctKeisu As Decimal = entHeader.KeihiRitsuIct(intKey)
            ' Example: rate 2.345 × factor 1.1 = 2.5795, and × 100 + 0.5 = 258.45. Fix drops the
            ' fraction to give 258, so the result is 2.58.
            GetIctCorrection = Fix(rate * ctKeisu * 100 + 0.5D) / 100

            ' As with the holiday correction, only the factor goes to formula, as text.
            formula = ctKeisu
         End If

      Catch ex As Exception
         'ログ出力
         Logger.WriteError(ex)
         Throw
      End Try
   End Function

#Region "..I管差引ＩＣＴ補正 経費率ICT..."
   ''' <summary>
   ''' ICT補正係数マスタ取得
   ''' </summary>
   ''' <param name="entHeader">INヘッダー情報</param>
   Public Shared Sub GetIctRate(ByRef entHeader As DocumentPrintEntity)

      ' Loads ICT correction factors from the master for the date returned by GetApplyDate and the
      ' ICT flag of the current first or change stage. Each row's correction_factor is stored in
      ' KeihiRitsuIct at the row's work_division.
      Try

         '適用対象時点
         Dim applicationDate As String = Common.Utilities.GetApplyDate(entHeader.TanTekYmd, entHeader.ExpensesAppliedYears)
         ' Slots 1 and 2 default to 1, so a missing or empty master result leaves a factor of 1
         ' there.
         entHeader.KeihiRitsuIct(1) = 1
         entHeader.KeihiRitsuIct(2) = 1

         '"確定区分"
         '"最後に変更された確定区分"
         Dim syukyuKubun As String = String.Empty
         ' FirstOrChange of 1 chooses IctFlagFirst and any other value chooses IctFlagChange; the
         ' chosen flag is the second search key.
         If entHeader.FirstOrChange = 1 Then
            syukyuKubun = entHeader.IctFlagFirst
         Else
            syukyuKubun = entHeader.IctFlagChange
         End If

         '"確定区分"でマスタを検索
         Using expenseRateBO As New ExpenseRateDataOperator("local")
            Using dtResult As DataTable = expenseRateBO.GetIctCorrectionRateData(applicationDate, syukyuKubun)

               If CommonFunctions.IsNull(dtResult) = False AndAlso dtResult.Rows.Count > 0 Then

                  '取得データをテーブルに格納
                  For Each row As DataRow In dtResult.Rows

                     '補正倍率
                     Dim correction As Decimal = Parse.ToDecimal(row("correction_factor"), False)

                     'マスタの作業区分を変数にセット
                     Dim workDivision As Integer = Parse.ToInteger(row("work_division"), False)

                     ' Rows are applied in table order, so duplicate divisions keep the last
                     ' factor read.
                     entHeader.KeihiRitsuIct(workDivision) = correction

                  Next
               End If
            End Using
         End Using

      Catch ex As Exception
         'ログ出力
         Logger.WriteError(ex)
         Throw ex
      End Try

   End Sub

   ''' <summary>
   ''' 2つの数値の積の整数部を取得
   ''' </summary>
   ''' <param name="num1"></param>
   ''' <param name="num2"></param>
   ''' <returns></returns>
   Public Shared Function TrancateNumber(ByVal num1 As String, ByVal num2 As String) As Long

      ' Empty strings count as 0, so if either argument is empty the result is 0. A null argument
      ' fails on Equals, and text that is not a decimal number fails in Convert.ToDecimal. A
      ' product outside the Long range fails in ToInt64, and all three end in the Catch.
      TrancateNumber = 0
      Dim Factor1 As Decimal
      Dim Factor2 As Decimal

      '戻り値
      Dim RetVal As Long

      Factor1 = 0
      Factor2 = 0

      '''' メイン処理
      Try
         If num1.Equals(String.Empty) = False Then
            Factor1 = System.Convert.ToDecimal(num1)
         End If

         If num2.Equals(String.Empty) = False Then
            Factor2 = System.Convert.ToDecimal(num2)
         End If

         ' Int floors, so "2.5" × "3" gives 7 and "-2.5" × "3" gives -8.
         RetVal = System.Convert.ToInt64(Int(Factor1 * Factor2))
      Catch ex As Exception
         'ログ出力
         Logger.WriteError(ex)
         Throw ex
      End Try

      Return RetVal

   End Function

   ''' <summary>
   ''' 経費率補正を計算する
   ''' </summary>
   ''' <param name="Keihi">経費率</param>
   ''' <param name="Hosei">補正値(頭記号付き)</param>
   ''' <param name="hoseisyu">[OUT]頭記号</param>
   ''' <returns>補正後の経費率</returns>
   Public Shared Function GetKeihiRit(ByVal Keihi As Decimal, ByVal Hosei As String, ByRef hoseisyu As String) As String

      ' Applies a sign-prefixed correction to an expense rate and returns the result as text. It
      ' returns an empty string when the correction value is not numeric or is outside its allowed
      ' range. The first character selects the rule and is handed back through hoseisyu, except
      ' that unsigned input clears it.
      Dim cnt As Integer
      Dim buf As String = String.Empty

      Try

         cnt = Len(Trim(Hosei))

         ' cnt is the trimmed length, so an empty or all-space correction returns Keihi itself as
         ' text with an empty sign.
         If cnt = 0 Then
            buf = Keihi
            hoseisyu = ""
            Return buf
         End If

         ' buf takes the text after the sign here, but every case below assigns buf again before
         ' it is returned.
         buf = Trim(Hosei.Substring(1))

         ' The sign comes from the untrimmed text, so a leading space sends the input to the
         ' unsigned case.
         hoseisyu = Hosei.Substring(0, 1)


         Select Case hoseisyu
            Case "*"
               ' The text after the sign is checked with IsNumeric before it is converted to
               ' Decimal, so non-numeric text gives an empty result.
               Dim hoseiText As String = Trim(Hosei.Substring(1, cnt - 1))
               If IsNumeric(hoseiText) Then
                  ' The factor is allowed from 0 to 3 inclusive. Keihi 12.5 with "*1.2" gives
                  ' RO(15, 3), while "*3.5" gives an empty string.
                  Dim hoseiType As Decimal = CDec(hoseiText)
                  '補正値'（単位％小数点第1位まで有効）
                  If hoseiType < 0 Or hoseiType > 3 Then
                     buf = ""
                  Else
                     buf = RO(Keihi * hoseiType, 3)
                  End If
               Else     ' Ｉ管差引・率の頭補正値 ＊ + 数値
                  buf = ""
               End If
            Case "-"
               Dim hoseiText As String = Trim(Hosei.Substring(1, cnt - 1))
               '補正値・２桁数値
               If IsNumeric(hoseiText) Then
                  Dim hoseiType As Decimal = CDec(hoseiText)
                  buf = RO(Keihi - hoseiType, 3)
                  ' buf holds text here, so the comparison with 0 converts it back to a number. A
                  ' result of 0 or less returns Keihi unchanged: Keihi 5 with "-2" gives RO(3, 3),
                  ' but with "-7" gives -2, so 5 is returned.
                  If buf <= 0 Then
                     buf = Keihi
                  End If
               Else 'Ｉ管差引・率の頭補正値＊１桁数値
                  buf = ""
               End If
            Case "+"
               Dim hoseiText As String = Trim(Hosei.Substring(1, cnt - 1))
               If IsNumeric(hoseiText) Then
                  ' An added value from 0 up to but not including 100 is added to the rate. A
                  ' value above 999 replaces the rate outright, and 100 to 999 or a negative value
                  ' gives an empty string. Keihi 10 with "+5" gives RO(15, 3), "+1500" gives
                  ' "1500" and "+200" gives "".
                  Dim hoseiType As Decimal = CDec(hoseiText)
                  '0<=補正値<100
                  If hoseiType >= 0 And hoseiType < 100 Then
                     buf = RO(Keihi + hoseiType, 3)
                  Else
                     '補正値>999:補正値を直接表示する
                     If hoseiType > 999 Then
                        buf = hoseiType
                     Else
                        buf = ""
                     End If
                  End If
               Else
                  buf = ""
               End If
            Case Else    '頭補正値 = なし
               ' With no recognised sign, the whole trimmed text becomes the new rate itself. It
               ' is kept only when it is above 999 or from 0 up to but not including 100, so
               ' "12.5" gives "12.5" and "250" gives an empty string.
               hoseisyu = ""
               If IsNumeric(Trim(Hosei)) Then
                  If CDec(Trim(Hosei)) > 999 Then
                     buf = CDec(Trim(Hosei))
                  Else
                     If CDec(Trim(Hosei)) >= 0 And CDec(Trim(Hosei)) < 100 Then
                        buf = CDec(Trim(Hosei))
                     Else
                        buf = ""
                     End If
                  End If
               Else
                  buf = ""
               End If
         End Select

      Catch ex As Exception
         ''ログ出力
         Logger.WriteError(ex)
         Throw ex
      End Try

      Return buf
   End Function
#End Region

#End Region

End Class
