' Builds the C0260 form's estimate summary rows into a DataTable, one cost layer after another:
' direct cost, common temporary cost and similar, net construction cost, site management cost,
' construction cost, general management cost, an optional outsourcing or lump-sum fee,
' construction price, and two survey base price rows. Each layer is worked out per area, keyed
' "01" up to _workAreaCnt, and summed under key "00". Those per-area results feed the next layer's
' target amounts. Before each per-area calculation, ReplaceToWork is called with that area index
' and the shared cost arrays the calculation then reads, so that order must be kept.
' CulcBaseKingaku turns each layer total into its corrected and standard amounts, and
' SetMitumoriDetailData writes the row at a fixed position.
Option Explicit On

Imports Evdadex.DocumentPrint.Entities
Imports System.Data.Common
Imports Evdadex.Common
Imports Evdadex.DocumentPrint.Definition
Imports Tortalix.Standard.Logging
Imports Evdadex

Namespace Forms

	Partial Public Class C0260Form
		Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "メソッド"

#Region "見積用データ作成"
		''' <summary>
		''' 見積用データ作成
		''' </summary>
		''' <param name="data">見積用データ</param>
		''' <remarks></remarks>
		Private Sub MakeMitumoriDataNormalIndustrialSpecies(ByVal data As DataTable)

			' Every loop below reuses strKey as the two-digit area key: "00" holds totals and "01"
			' to "10" hold individual areas.
			Dim strKey As String = String.Empty

			Try

				' One entity is reused for every row. Each row block assigns all eight fields
				' before SetMitumoriDetailData, so no value carries over from the previous row,
				' and any new row block has to do the same.
				Dim constructionEstimatesEntity As New ConstructionEstimatesEntity

				'直接工事費計
				Dim moneyHoseiKanou As Decimal = 0
				Dim baseMoneyHoseiKanou As Decimal = 0
				' CulcBaseKingaku is given the expense code and the "00" direct cost, and fills
				' the two zero-initialized locals. Those become the Hosei and BaseKingaku columns
				' of row 0, while Kingaku keeps the raw total.
				CulcBaseKingaku(Definition.Expenses.co.ExpensesCode00, _workAllChoku("00"), moneyHoseiKanou, baseMoneyHoseiKanou)
				constructionEstimatesEntity.Indent = 0               'インデント
				constructionEstimatesEntity.Himoku1 = "直接工事費"    '項目1
				constructionEstimatesEntity.Himoku2 = ""             '項目2
				constructionEstimatesEntity.Volume = 1D              '数量
				constructionEstimatesEntity.Tani = "式"            '単位
				constructionEstimatesEntity.Kingaku = _workAllChoku("00").ToString                'ベース金額
				constructionEstimatesEntity.Hosei = moneyHoseiKanou.ToString                    '補正後金額
				constructionEstimatesEntity.BaseKingaku = baseMoneyHoseiKanou.ToString                                                                       '標準歩掛金額
				'見積用データにセット
				Call SetMitumoriDetailData(constructionEstimatesEntity, data, 0)

				' *** 処分費対象額計算処理 ***

				Console.WriteLine("*** 処分費対象額　start ***")

				'------------------------------------------------------------------------------------------
				'共通仮設費

				Dim workTekiyoukingakuCommonTempCosts As Dictionary(Of String, Decimal) = New Dictionary(Of String, Decimal)
				Dim workKaisyuukingakuCommonTempCosts As Dictionary(Of String, Decimal) = New Dictionary(Of String, Decimal)
				Dim entCommonTempCosts As Dictionary(Of String, DocumentPrintEntity) = New Dictionary(Of String, DocumentPrintEntity)


				'ゼロクリア
				For declWork = 0 To 10 Step 1

					' Keys "00" to "10" are created up front so later loops can assign and
					' accumulate without checking. An _workAreaCnt above 10 would look up a
					' missing key and throw KeyNotFoundException. Later lookups build keys with
					' PadLeft, so ChangeStrings must produce the same form.
					strKey = CommonDocumentPrint.ChangeStrings(declWork, 2)

					workTekiyoukingakuCommonTempCosts.Add(strKey, Decimal.Zero)
					workKaisyuukingakuCommonTempCosts.Add(strKey, Decimal.Zero)

					Dim tmpEntCommonTempCosts As DocumentPrintEntity = New DocumentPrintEntity
					entCommonTempCosts.Add(strKey, tmpEntCommonTempCosts)

				Next declWork

				' Areas whose direct cost is zero are skipped and keep their zero entries.
				For index = 1 To _workAreaCnt Step 1

					strKey = index.ToString.PadLeft(2, "0")

					Dim tDocumentPrintEntity As New DocumentPrintEntity

					If _workAllChoku(strKey) <> 0 Then


						' ReplaceToWork receives this area index and the shared arrays that the
						' two calculations below read, so it has to run first for each area.
						Call ReplaceToWork(index,
																				  _directConstructionCosts,
																				  _commonTemporaryConstruction,
																				  _workAllChoku,
																				  _dispExpensesDirect,
																				  _dispExpensesCommon)

						workTekiyoukingakuCommonTempCosts(strKey) = CommonDocumentPrint.CulcCommonTempExDisposal(_initData.WorkKubun,
																  _directConstructionCosts,
																  _commonTemporaryConstruction)

						' The disposal amount takes the applicable amount just stored as its last
						' argument, so these two calls cannot be swapped.
						workKaisyuukingakuCommonTempCosts(strKey) = CommonDocumentPrint.CalcDisposalCosts(_workExpensesBasic(strKey),
																					  _directConstructionCosts,
																					  _commonTemporaryConstruction,
																					  workTekiyoukingakuCommonTempCosts(strKey))


					End If

				Next
				'--------------------------------------------------------------------------------------------
				' 共通仮設費額・率・補正金額計算
				'--------------------------------------------------------------------------------------------
				For index = 1 To _workAreaCnt Step 1

					strKey = index.ToString.PadLeft(2, "0")

					If _workAllChoku(strKey) <> 0 Then


						' The target is the applicable amount plus the disposal amount, e.g.
						' 2,000,000 + 150,000 gives 2,150,000. The same figure is then used as the
						' base for the rate.
						entCommonTempCosts(strKey).TargetAmountForMoney = workTekiyoukingakuCommonTempCosts(strKey) +
										workKaisyuukingakuCommonTempCosts(strKey)

						entCommonTempCosts(strKey).TargetAmountForRate = entCommonTempCosts(strKey).TargetAmountForMoney


						Console.WriteLine(" entCommonTempCosts( " & strKey & " ).TargetAmountForMoney = " & entCommonTempCosts(strKey).TargetAmountForMoney)

					End If

				Next index

				Console.WriteLine(" entCommonTempCosts( 00 ).TargetAmountForMoney = " & entCommonTempCosts("00").TargetAmountForMoney)


				Console.WriteLine("*** 共通仮設費　end ***")

				' *** 共通仮設費率・金額計算 ***
				Console.WriteLine("*** 共通仮設費率・金額計算　start ***")
				For index = 1 To _workAreaCnt Step 1
					strKey = index.ToString.PadLeft(2, "0")

					If _workAllChoku(strKey) <> 0 Then
						' Category "1" is used for the common temporary cost. The entity's Costs
						' is read right after as the area amount and added into the "00" entity.
						CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(strKey), entCommonTempCosts(strKey), "1", entCommonTempCosts(strKey).TargetAmountForRate, 0)
						'集計計
						entCommonTempCosts("00").Costs += entCommonTempCosts(strKey).Costs

					End If
				Next


				'-------------------------------------------------------------------------------
				'雑材料費
				Dim entZatuzairyouhi As Dictionary(Of String, DocumentPrintEntity) = New Dictionary(Of String, DocumentPrintEntity)
				Dim WorkDisposalCosts As Dictionary(Of String, Decimal) = New Dictionary(Of String, Decimal)

				'ゼロクリア
				For declWork = 0 To 10 Step 1

					strKey = declWork.ToString.PadLeft(2, "0")

					Dim tDocumentPrintEntity As New DocumentPrintEntity

					entZatuzairyouhi.Add(strKey, tDocumentPrintEntity)
					WorkDisposalCosts.Add(strKey, Decimal.Zero)
				Next

				' Miscellaneous material targets are computed only for areas with direct cost and
				' an ImageUp above zero. Other areas keep a fresh entity whose Costs this code
				' never sets.
				For declWork = 1 To _workAreaCnt Step 1

					strKey = declWork.ToString.PadLeft(2, "0")

					If _workAllChoku(strKey) <> 0 Then

						If _workExpensesBasic(strKey).ImageUp > 0 Then

							Call ReplaceToWork(declWork, _directConstructionCosts, _commonTemporaryConstruction, _workAllChoku, _dispExpensesDirect, _dispExpensesCommon)

							' These five values are copied onto the entity before the call because
							' CalcImageUpCostsTargetAmount receives the entity itself along with
							' the cost arrays.
							entZatuzairyouhi(strKey).WorkKubun = _workExpensesBasic(strKey).WorkKubun
							entZatuzairyouhi(strKey).TypeNbr = _workExpensesBasic(strKey).TypeNbr
							entZatuzairyouhi(strKey).OrderOrgan = _workExpensesBasic(strKey).OrderOrgan
							entZatuzairyouhi(strKey).ImageUpForWaterAndSewage = _workExpensesBasic(strKey).ImageUpForWaterAndSewage
							entZatuzairyouhi(strKey).FirstOrChange = _workExpensesBasic(strKey).FirstOrChange

							entZatuzairyouhi(strKey).TargetAmountForMoney = CommonDocumentPrint.CalcImageUpCostsTargetAmount(entZatuzairyouhi(strKey), _directConstructionCosts, _commonTemporaryConstruction)
							entZatuzairyouhi(strKey).TargetAmountForRate = entZatuzairyouhi(strKey).TargetAmountForMoney

						End If

					End If

				Next

				'雑材料費率・金額計算
				For declWork = 1 To _workAreaCnt Step 1

					strKey = declWork.ToString.PadLeft(2, "0")

					If _workAllChoku(strKey) <> 0 Then

						If _workExpensesBasic(strKey).ImageUp > 0 Then
							' Category "4" is used here, and the same areas are skipped as in the
							' loop above.
							CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(strKey), entZatuzairyouhi(strKey), "4", entZatuzairyouhi(strKey).TargetAmountForRate, 0)
						End If

					End If

				Next

				'--------------------------------------------------------------------------------------------

				For declWork = 1 To _workAreaCnt Step 1
					strKey = declWork.ToString.PadLeft(2, "0")

					' Unlike the loops above, this one runs for every area, including those with
					' zero direct cost. ReplaceToWork is called each time because the sum below
					' reads entries "E"/"11" and "F"/"11" of the shared array.
					Call ReplaceToWork(declWork,
								_directConstructionCosts,
								_commonTemporaryConstruction,
								_workAllChoku,
								_dispExpensesDirect,
								_dispExpensesCommon)

					' An area's amount is the two array entries plus its common temporary cost and
					' its miscellaneous material cost. For example, 100,000 + 50,000 + 300,000 +
					' 20,000 gives 470,000, which is also added to "00".
					WorkDisposalCosts(strKey) = _commonTemporaryConstruction("E", "11") +
												_commonTemporaryConstruction("F", "11") +
												entCommonTempCosts(strKey).Costs +
												entZatuzairyouhi(strKey).Costs

					WorkDisposalCosts("00") += WorkDisposalCosts(strKey)


				Next declWork

				'1-3.共通仮設費等
				Dim moneyHosei As Decimal = 0
				Dim baseMoneyHosei As Decimal = 0
				' Row 1 is fed the "00" total of the loop above, so that loop must finish before
				' this call.
				CulcBaseKingaku(Definition.Expenses.co.ExpensesCode01, WorkDisposalCosts("00"), moneyHosei, baseMoneyHosei)
				constructionEstimatesEntity.Indent = 0                           'インデント
				constructionEstimatesEntity.Himoku1 = ""                         '項目1
				constructionEstimatesEntity.Himoku2 = "共通仮設費等"             '項目2
				constructionEstimatesEntity.Volume = 1D                              '数量
				constructionEstimatesEntity.Tani = "式"                            '単位
				constructionEstimatesEntity.Kingaku = WorkDisposalCosts("00")               'ベース金額
				constructionEstimatesEntity.Hosei = moneyHosei                   '補正後金額
				constructionEstimatesEntity.BaseKingaku = baseMoneyHosei                                                                       '標準歩掛金額
				'見積用データにセット
				Call SetMitumoriDetailData(constructionEstimatesEntity, data, 1)
				'------------------------------------------------------------------------------------------
				'純工事費 = 直接工事費 + 共通仮設費

				Dim ZyunnKousujyukingakuBase As Dictionary(Of String, Decimal) = New Dictionary(Of String, Decimal)
				' These three dictionaries carry net construction cost, site management entities
				' and construction cost through the next steps, with keys "00" to "10" created
				' below.
				Dim entNetConstructionManagementCosts As Dictionary(Of String, DocumentPrintEntity) = New Dictionary(Of String, DocumentPrintEntity)
				Dim KoujiGenkakyukingakuBase As Dictionary(Of String, Decimal) = New Dictionary(Of String, Decimal)

				'ゼロクリア
				For declWork = 0 To 10 Step 1

					strKey = declWork.ToString.PadLeft(2, "0")

					ZyunnKousujyukingakuBase.Add(strKey, Decimal.Zero)

					Dim tDocumentPrintEntity As New DocumentPrintEntity

					entNetConstructionManagementCosts.Add(strKey, tDocumentPrintEntity)
					KoujiGenkakyukingakuBase.Add(strKey, Decimal.Zero)

				Next
				For declWork = 1 To _workAreaCnt Step 1

					' 純工事費 = (直接工事費 + 共通仮設費)
					strKey = declWork.ToString.PadLeft(2, "0")

					' Net construction cost per area is the direct cost plus the area's amount
					' from the disposal loop. It is computed for every area and summed into "00"
					' for row 2.
					ZyunnKousujyukingakuBase(strKey) = CDec(_workAllChoku(strKey).ToString) + WorkDisposalCosts(strKey)

					ZyunnKousujyukingakuBase("00") += ZyunnKousujyukingakuBase(strKey)

				Next declWork

				'集計
				Dim moneyHoseiZyunnKIkigaku As Decimal = baseMoneyHoseiKanou + baseMoneyHosei
				'1-4.純工事費
				constructionEstimatesEntity.Indent = 0                                                        'インデント
				constructionEstimatesEntity.Himoku1 = "純工事費"                           '項目1
				constructionEstimatesEntity.Himoku2 = ""                         '項目2
				constructionEstimatesEntity.Volume = 1D                                              '数量
				constructionEstimatesEntity.Tani = "式"                                               '単位
				constructionEstimatesEntity.Kingaku = ZyunnKousujyukingakuBase("00")                  'ベース金額
				constructionEstimatesEntity.Hosei = ""                   '補正後金額
				constructionEstimatesEntity.BaseKingaku = moneyHoseiZyunnKIkigaku
				'見積用データにセット
				Call SetMitumoriDetailData(constructionEstimatesEntity, data, 2)
				'------------------------------------------------------------------------------------------


				For declWork = 1 To _workAreaCnt Step 1

					strKey = declWork.ToString.PadLeft(2, "0")

					If _workAllChoku(strKey) <> 0 Then


						' The target calculation below reads the arrays given to ReplaceToWork for
						' this area, so the same ordering rule applies here.
						Call ReplaceToWork(declWork,
											  _directConstructionCosts,
											  _commonTemporaryConstruction,
											  _workAllChoku,
											  _dispExpensesDirect,
											  _dispExpensesCommon)


						'-----------------------------------------------------------------------

						'現場管理費対象額計算処理
						entNetConstructionManagementCosts(strKey).TargetAmountForMoney = CommonDocumentPrint.Genbakanritaisyogaku(_initData.WorkKubun,
													workKaisyuukingakuCommonTempCosts(strKey),
													ZyunnKousujyukingakuBase(strKey),
													_directConstructionCosts,
													_commonTemporaryConstruction,
													Nothing)

						' The site management target comes from Genbakanritaisyogaku, which
						' receives the area's disposal amount from the common temporary step and
						' its net construction cost. The same figure also serves as the rate base.
						entNetConstructionManagementCosts(strKey).TargetAmountForRate = entNetConstructionManagementCosts(strKey).TargetAmountForMoney

					End If


				Next

				'現場管理費率・金額計算
				'-------------------------------------------------------------------------------
				For declWork = 1 To _workAreaCnt Step 1

					strKey = declWork.ToString.PadLeft(2, "0")

					If _workAllChoku(strKey) <> 0 Then

						' Category "2" is used for site management. The Costs read afterwards is
						' summed into "00" and sent through CulcBaseKingaku for row 3.
						CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic(strKey), entNetConstructionManagementCosts(strKey), "2", entNetConstructionManagementCosts(strKey).TargetAmountForRate, 0)
						entNetConstructionManagementCosts("00").Costs += entNetConstructionManagementCosts(strKey).Costs
					End If

				Next


				Dim moneyHosei2 As Decimal = 0
				Dim baseMoneyHosei2 As Decimal = 0
				CulcBaseKingaku(Definition.Expenses.co.ExpensesCode03, entNetConstructionManagementCosts("00").Costs, moneyHosei2, baseMoneyHosei2)
				'1-5.現場管理費
				constructionEstimatesEntity.Indent = 0                                                        'インデント
				constructionEstimatesEntity.Himoku1 = ""                          '項目1
				constructionEstimatesEntity.Himoku2 = "現場管理費"               '項目2
				constructionEstimatesEntity.Volume = 1                  '数量
				constructionEstimatesEntity.Tani = "式"                                               '単位
				constructionEstimatesEntity.Kingaku = entNetConstructionManagementCosts("00").Costs                  'ベース金額
				constructionEstimatesEntity.Hosei = moneyHosei2                   '補正後金額
				constructionEstimatesEntity.BaseKingaku = baseMoneyHosei2
				'見積用データにセット
				Call SetMitumoriDetailData(constructionEstimatesEntity, data, 3)
				'------------------------------------------------------------------------------------------
				'工事原価 = 純工事費 + 現場管理費
				For declWork = 1 To _workAreaCnt Step 1

					strKey = declWork.ToString.PadLeft(2, "0")


					' Construction cost per area is net construction cost plus site management
					' cost. The "00" sum becomes row 4's Kingaku and is the base for general
					' management.
					KoujiGenkakyukingakuBase(strKey) = ZyunnKousujyukingakuBase(strKey) + entNetConstructionManagementCosts(strKey).Costs

					KoujiGenkakyukingakuBase("00") += KoujiGenkakyukingakuBase(strKey)

				Next declWork

				'1-6.工事原価
				Dim moneyHoseiKouji As Decimal = moneyHoseiZyunnKIkigaku + baseMoneyHosei2
				constructionEstimatesEntity.Indent = 0                                     'インデント
				constructionEstimatesEntity.Himoku1 = "工事原価"                           '項目1
				constructionEstimatesEntity.Himoku2 = ""                         '項目2
				constructionEstimatesEntity.Volume = 1D                                        '数量
				constructionEstimatesEntity.Tani = "式"                                         '単位
				constructionEstimatesEntity.Kingaku = KoujiGenkakyukingakuBase("00")                  'ベース金額
				constructionEstimatesEntity.Hosei = ""                   '補正後金額
				constructionEstimatesEntity.BaseKingaku = moneyHoseiKouji
				'見積用データにセット
				Call SetMitumoriDetailData(constructionEstimatesEntity, data, 4)

				'------------------------------------------------------------------------------------------
				'一般管理費率･額

				Console.WriteLine("*** 一般管理費　start ***")

				Dim entGeneralManagementCosts As Dictionary(Of String, DocumentPrintEntity) =
												New Dictionary(Of String, DocumentPrintEntity)
				Dim workKaisyuukingakuIPankanrihi As Dictionary(Of String, Decimal) = New Dictionary(Of String, Decimal)

				'ゼロクリア
				For declWork = 0 To 10 Step 1

					strKey = CommonDocumentPrint.ChangeStrings(declWork, 2)

					workKaisyuukingakuIPankanrihi.Add(strKey, Decimal.Zero)

					Dim tDocumentPrintEntity As New DocumentPrintEntity
					entGeneralManagementCosts.Add(strKey, tDocumentPrintEntity)
				Next

				For declWork = 0 To _workAreaCnt Step 1
					strKey = declWork.ToString.PadLeft(2, "0")
					Dim dr As New DocumentPrintEntity

					' 工事区分を設定
					If FirstOrChangeComboBoxEx.SelectedValue = Definition.DocumentPrintDefinition.KoujiKbn.first Then
						dr.FirstOrChange = 1
					Else
						dr.FirstOrChange = 2
					End If

				Next


				' This sum of per-area targets is built only when the first character of
				' OrderOrgan under "00" is 1. It is the divisor for the pro-rating below, so if it
				' stays zero, that Decimal division throws DivideByZeroException.
				Dim generalManagementCostsTargetAmountTotal As Decimal = 0

				' OrderOrgan's first character is compared with the number 1, which Visual Basic
				' allows by converting between string and number. An empty OrderOrgan makes
				' Substring throw.
				If _workExpensesBasic("00").OrderOrgan.Substring(0, 1) = 1 Then

					For declWork = 1 To _workAreaCnt Step 1


						strKey = declWork.ToString.PadLeft(2, "0")

						If _workAllChoku(strKey) <> 0 Then

							Call ReplaceToWork(declWork,
															  _directConstructionCosts,
															  _commonTemporaryConstruction,
															  _workAllChoku,
															  _dispExpensesDirect,
															  _dispExpensesCommon)

							entGeneralManagementCosts(strKey).TargetAmountForMoney = CommonDocumentPrint.
									CalcGeneralManagementCostAmount(KoujiGenkakyukingakuBase(strKey),
																	_directConstructionCosts,
																	_commonTemporaryConstruction,
																	workKaisyuukingakuCommonTempCosts(strKey))

							generalManagementCostsTargetAmountTotal += entGeneralManagementCosts(strKey).TargetAmountForMoney

						End If

					Next
				End If

				Console.WriteLine("entGeneralManagementCosts( 00 ).TargetAmountForMoney = " & entGeneralManagementCosts("00").TargetAmountForMoney)


				'一般管理費等計算
				Dim WorkIpankanrihi_1 As Dictionary(Of String, Decimal) = New Dictionary(Of String, Decimal)  '契約補償費
				Dim WorkIpankanrihi_2 As Dictionary(Of String, Decimal) = New Dictionary(Of String, Decimal)  '一般管理費補正後金額
				Dim WorkIpankanrihi_0 As Dictionary(Of String, Decimal) = New Dictionary(Of String, Decimal)  '契約補償費率
				Dim WorkKouzixkakaku As Dictionary(Of String, Decimal) = New Dictionary(Of String, Decimal)  '工事価格

				Dim workEtctext As Dictionary(Of String, String) = New Dictionary(Of String, String)          '補償名

				'補償補填及び割増金
				'合計
				Dim hosyouTotal As Decimal = 0

				'ゼロクリア

				For declWork = 0 To _workAreaCnt Step 1

					' Unlike the fixed eleven keys above, these dictionaries only get keys "00" up
					' to _workAreaCnt.
					strKey = declWork.ToString.PadLeft(2, "0")

					workEtctext.Add(strKey, "")
					WorkIpankanrihi_1.Add(strKey, Decimal.Zero)
					WorkIpankanrihi_0.Add(strKey, Decimal.Zero)
					WorkIpankanrihi_2.Add(strKey, Decimal.Zero)
					WorkKouzixkakaku.Add(strKey, Decimal.Zero)
				Next
				Dim kaisyuukingakuIpankanritu2Total As Decimal = 0
				Dim kaisyuukingakuIpankanritu3Total As Decimal = 0


				If _workExpensesBasic("00").OrderOrgan.Substring(0, 1) = 1 Then

					' Inside the outer If, the repeated OrderOrgan test always holds, so this
					' branch is chosen by WorkKubun = 1 alone.
					If _workExpensesBasic("00").OrderOrgan.Substring(0, 1) = 1 And _workExpensesBasic("00").WorkKubun = 1 Then


						'(1)一括発注、特殊作業区分=する
						Call ReplaceToWork(0, _directConstructionCosts1,
															  _commonTemporaryConstruction1,
															  _workAllChoku,
															  _dispExpensesDirect,
															  _dispExpensesCommon)

						' This branch loads area 0 into the arrays ending in 1 rather than the
						' usual ones. The loop below reads each area's general management Costs
						' and WorkIpankanrihi_1 without setting them first, so those values come
						' from GetTotalIpankanrihi1.
						Call GetTotalIpankanrihi1(entGeneralManagementCosts,
												  WorkIpankanrihi_1,
												  WorkIpankanrihi_0,
												  workEtctext)

						If _workAllChoku("00") <> 0 Then

							For declWork = 1 To _workAreaCnt Step 1

								strKey = CommonDocumentPrint.ChangeStrings(declWork, 2)

								'工事情報データビューからのデータ

								If _workAllChoku(strKey) <> 0 Then


									' WorkIpankanrihi_2 and WorkKouzixkakaku for the area are
									' summed into "00" right after without being set here. When a
									' dictionary item is passed to a ByRef parameter, Visual Basic
									' copies the value back after the call, which is how such
									' results reach the dictionary.
									CommonDocumentPrint.IPankanrihikeisan(_workExpensesBasic(strKey),
									  KoujiGenkakyukingakuBase(strKey),
									  entGeneralManagementCosts(strKey).Costs,
									  WorkIpankanrihi_1(strKey),
									  WorkIpankanrihi_2(strKey),
									  WorkKouzixkakaku(strKey),
									  0,
									  _dispExpensesCommon(strKey, "54"))

									WorkIpankanrihi_1("00") += WorkIpankanrihi_1(strKey)

									WorkIpankanrihi_2("00") += WorkIpankanrihi_2(strKey)

									WorkKouzixkakaku("00") += WorkKouzixkakaku(strKey)

								End If
							Next

						End If

					Else

						'(3)一括発注、特殊作業区分=しないと(4)一括発注以外
						If _workAllChoku("00") <> 0 Then

							'工事情報データビューからのデータ
							Call ReplaceToWork(0, _directConstructionCosts,
															  _commonTemporaryConstruction,
															  _workAllChoku,
															  _dispExpensesDirect,
															  _dispExpensesCommon)

							' Here the totals are computed once, for "00" only. The compensation
							' total goes to hosyouTotal rather than to WorkIpankanrihi_1 because
							' the loop below splits it across areas.
							Call GetTotalIpankanrihi(entGeneralManagementCosts("00"),
												   hosyouTotal,
												   WorkIpankanrihi_0("00"),
												   workEtctext("00"), KoujiGenkakyukingakuBase("00"))

							For declWork = 1 To _workAreaCnt Step 1

								strKey = CommonDocumentPrint.ChangeStrings(declWork, 2)

								If _workAllChoku(strKey) <> 0 Then

									'一般管理費用 = 一般管理費 
									entGeneralManagementCosts(strKey).Costs = Int(entGeneralManagementCosts("00").Costs *
																entGeneralManagementCosts(strKey).TargetAmountForMoney /
																generalManagementCostsTargetAmountTotal)

									' The compensation total is split by the same ratio, with the
									' same truncation.
									WorkIpankanrihi_1(strKey) = Int(hosyouTotal *
																	entGeneralManagementCosts(strKey).TargetAmountForMoney /
																	generalManagementCostsTargetAmountTotal)

									CommonDocumentPrint.IPankanrihikeisan(_workExpensesBasic(strKey),
																  KoujiGenkakyukingakuBase(strKey),
																  entGeneralManagementCosts(strKey).Costs,
																  WorkIpankanrihi_1(strKey),
																  WorkIpankanrihi_2(strKey),
																  WorkKouzixkakaku(strKey),
																  0,
																  _dispExpensesCommon(strKey, "54"))

									' The "00" entries are rebuilt here as sums of the areas, and
									' those sums are the totals used for rows 5 and 6.
									WorkIpankanrihi_1("00") += WorkIpankanrihi_1(strKey)
									WorkIpankanrihi_2("00") += WorkIpankanrihi_2(strKey)
									WorkKouzixkakaku("00") += WorkKouzixkakaku(strKey)

								End If

							Next

						End If

					End If
				Else

					' When the first character of OrderOrgan is not 1, only the "00" totals are
					' computed, with no per-area split, and only if the total direct cost is above
					' zero. Otherwise WorkKouzixkakaku("00") stays zero and the later divisions by
					' it throw.
					If _workAllChoku("00") > 0 Then

						Call ReplaceToWork(0, _directConstructionCosts,
															  _commonTemporaryConstruction,
															  _workAllChoku,
															  _dispExpensesDirect,
															  _dispExpensesCommon)


						Call GetTotalIpankanrihi(entGeneralManagementCosts("00"),
											   WorkIpankanrihi_1("00"),
											   WorkIpankanrihi_0("00"),
											   workEtctext("00"), KoujiGenkakyukingakuBase("00"))


						CommonDocumentPrint.IPankanrihikeisan(_workExpensesBasic("00"),
									KoujiGenkakyukingakuBase("00"),
									entGeneralManagementCosts("00").Costs,
									WorkIpankanrihi_1("00"),
									WorkIpankanrihi_2("00"),
									WorkKouzixkakaku("00"),
									0,
									_dispExpensesCommon("00", "54"))
					End If
				End If

				'ログ
				Console.WriteLine("補償名 contractIndemnifyName( 00 ) = " & workEtctext("00"))
				Console.WriteLine("契約補償費率 contractIndemnifyRate( 00 ) = " & WorkIpankanrihi_0("00"))
				Console.WriteLine("契約補償費 contractIndemnifyCostTargetAmount( 00 ) " & WorkIpankanrihi_1("00"))
				Console.WriteLine("一般管理費補正後金額 generalManagementCostCulcAfter( 00 ) " & WorkIpankanrihi_2("00"))
				Console.WriteLine("工事価格 ConstructionPrice( 00 ) = " & WorkKouzixkakaku("00"))


				' 一般管理費と契約補償費を足して一般管理費等にする

				Dim generalManagementCostEtc As Decimal = WorkIpankanrihi_2("00") + WorkIpankanrihi_1("00")

				Console.WriteLine("一般管理費 generalManagementCostEtc = " & generalManagementCostEtc)


				Console.WriteLine("*** 一般管理費　end ***")

				Dim moneyHosei4 As Decimal = 0
				Dim baseMoneyHosei4 As Decimal = 0
				' Row 5 takes the corrected general management cost plus the contract
				' compensation, both "00" totals from whichever branch ran above.
				CulcBaseKingaku(Definition.Expenses.co.ExpensesCode05, generalManagementCostEtc, moneyHosei4, baseMoneyHosei4)
				constructionEstimatesEntity.Indent = 0                 'インデント
				constructionEstimatesEntity.Himoku1 = ""             '項目1
				constructionEstimatesEntity.Himoku2 = "一般管理費等"    '項目2
				constructionEstimatesEntity.Volume = 1D              '数量
				constructionEstimatesEntity.Tani = "式"            '単位
				constructionEstimatesEntity.Kingaku = generalManagementCostEtc                '合計金額
				constructionEstimatesEntity.Hosei = moneyHosei4                    '補正後金額
				constructionEstimatesEntity.BaseKingaku = baseMoneyHosei4                                                                        '標準歩掛金額
				Call SetMitumoriDetailData(constructionEstimatesEntity, data, 5)
				'------------------------------------------------------------------------------------------
				Dim wjimukuwzigk As Decimal = Decimal.Zero
				Dim moneyHosei5 As Decimal = 0
				Dim baseMoneyHosei5 As Decimal = 0

				' This is the "00" cell of the "54" column whose per-area cells went into each
				' IPankanrihikeisan call. When it is zero, row 10 is left out and baseMoneyHosei5
				' stays 0 in the price sum below.
				wjimukuwzigk = _dispExpensesCommon("00", "54")

				If (wjimukuwzigk <> 0) Then
					CulcBaseKingaku(Definition.Expenses.co.ExpensesCode10, wjimukuwzigk, moneyHosei5, baseMoneyHosei5)

					constructionEstimatesEntity.Indent = 0
					constructionEstimatesEntity.Himoku1 = ""


					' The label depends on OrderOrgan's first character: 0 gives the outsourcing
					' fee label, and any other value gives the lump-sum label.
					If _workExpensesBasic("00").OrderOrgan.Substring(0, 1) = 0 Then
						constructionEstimatesEntity.Himoku2 = "業務委託料"
					Else
						constructionEstimatesEntity.Himoku2 = "一括計上価格"
					End If

					constructionEstimatesEntity.Volume = 1D
					constructionEstimatesEntity.Tani = "式"
					constructionEstimatesEntity.Kingaku = wjimukuwzigk
					constructionEstimatesEntity.Hosei = moneyHosei5
					constructionEstimatesEntity.BaseKingaku = baseMoneyHosei5

					Call SetMitumoriDetailData(constructionEstimatesEntity, data, 10)
				End If


				'工事価格
				Dim ConstructionPrice As Decimal = moneyHoseiKouji + baseMoneyHosei4 + baseMoneyHosei5
				' ConstructionPrice adds up the standard amounts of rows 0, 1, 3, 5 and 10. Both
				' totals are saved before the clamp below changes ConstructionPrice, so row 13
				' starts from the unclamped price.
				kaisyuukingakuIpankanritu2Total = WorkKouzixkakaku("00") : kaisyuukingakuIpankanritu3Total = ConstructionPrice ' 調査基準価格(県のみ)の工事価格と基礎額（未設定のままでは経済対策率の入力で0除算）
				constructionEstimatesEntity.Indent = 0             'インデント
				constructionEstimatesEntity.Himoku1 = "工事価格"     '項目1
				constructionEstimatesEntity.Himoku2 = ""           '項目2
				constructionEstimatesEntity.Volume = 1D              '数量
				constructionEstimatesEntity.Tani = "式"            '単位
				constructionEstimatesEntity.Kingaku = WorkKouzixkakaku("00")                '合計金額
				' Hosei shows the price as a percentage of WorkKouzixkakaku("00"), truncated to
				' four decimals. For example, 8,765,432 over 10,000,000 is 0.8765432; times
				' 1,000,000 that is 876,543.2; Int gives 876,543; and dividing by 10,000 gives
				' 87.6543.
				constructionEstimatesEntity.Hosei = Int((ConstructionPrice / WorkKouzixkakaku("00")) * 1000000) / 10000   '補正後金額
				constructionEstimatesEntity.BaseKingaku = ConstructionPrice                                                                       '標準歩掛金額
				Call SetMitumoriDetailData(constructionEstimatesEntity, data, 6)
				'------------------------------------------------------------------------------------------

				Dim ShudouKijyunKakaku_1 As Decimal = 75                          '調査基準価格下限
				Dim ShudouKijyunKakaku_2 As Decimal = 92                          '調査基準価格上限

				' Only a ratio strictly above 0.92 or strictly below 0.75 is replaced, so exactly
				' 0.92 is kept. With a total of 10,000,000, a ratio of 0.95 becomes 9,200,000 and
				' a ratio of 0.70 becomes 7,500,000, both before the helper's rounding.
				If (Decimal.Compare((ConstructionPrice / WorkKouzixkakaku("00")), (ShudouKijyunKakaku_2 / 100)) > 0) Then

					' The checkbox picks which OriginalFunctions helper handles the bound amount:
					' TC with 1 when it is unchecked, Function_RoundUp with 0 when it is checked.
					If Not PriceRoundUpCheckBoxEx1.Checked Then
						ConstructionPrice = Evdadex.Operation.OriginalFunctions.TC(WorkKouzixkakaku("00") * ShudouKijyunKakaku_2 / 100, 1)
					Else
						ConstructionPrice = Evdadex.Operation.OriginalFunctions.Function_RoundUp(WorkKouzixkakaku("00") * ShudouKijyunKakaku_2 / 100, 0)
					End If

				ElseIf (Decimal.Compare((ConstructionPrice / WorkKouzixkakaku("00")), (ShudouKijyunKakaku_1 / 100)) < 0) Then

					If Not PriceRoundUpCheckBoxEx1.Checked Then
						ConstructionPrice = Evdadex.Operation.OriginalFunctions.TC(WorkKouzixkakaku("00") * ShudouKijyunKakaku_1 / 100, 1)
					Else
						ConstructionPrice = Evdadex.Operation.OriginalFunctions.Function_RoundUp(WorkKouzixkakaku("00") * ShudouKijyunKakaku_1 / 100, 0)
					End If

				End If

				constructionEstimatesEntity.Indent = 0                                       'インデント
				constructionEstimatesEntity.Himoku1 = "調査基準価格"                          '項目1
				constructionEstimatesEntity.Himoku2 = ShudouKijyunKakaku_1.ToString("00") + " %　～　" + ShudouKijyunKakaku_2.ToString("00") + " %" '項目2
				constructionEstimatesEntity.Volume = 1D              '数量
				constructionEstimatesEntity.Tani = "式"                                               '単位
				constructionEstimatesEntity.Kingaku = WorkKouzixkakaku("00")                  '合計金額
				' Row 7 uses the same percentage formula as row 6 but with the price after the
				' clamp.
				constructionEstimatesEntity.Hosei = Int((ConstructionPrice / WorkKouzixkakaku("00")) * 1000000) / 10000   '補正後金額
				constructionEstimatesEntity.BaseKingaku = ConstructionPrice                                  '標準歩掛金額
				'見積用データにセット
				Call SetMitumoriDetailData(constructionEstimatesEntity, data, 7)
				'------------------------------------------------------------------------------------------
				Dim moneyHosei7 As Decimal = 0
				Dim baseMoneyHosei7 As Decimal = 0

				' Row 13 starts from the unclamped price saved earlier. CulcBaseKingaku with
				' ExpensesCode11 fills moneyHosei7 and baseMoneyHosei7, and the row is written
				' only when moneyHosei7 is above zero.
				CulcBaseKingaku(Definition.Expenses.co.ExpensesCode11, kaisyuukingakuIpankanritu3Total, moneyHosei7, baseMoneyHosei7)

				If (moneyHosei7 > 0) Then

					' baseMoneyHosei7 is clamped against the saved WorkKouzixkakaku total, using
					' the same bounds, strict comparisons and checkbox-chosen helper as the
					' construction price.
					If (Decimal.Compare((baseMoneyHosei7 / kaisyuukingakuIpankanritu2Total), ShudouKijyunKakaku_2 / 100) > 0) Then

						If Not PriceRoundUpCheckBoxEx1.Checked Then
							baseMoneyHosei7 = Evdadex.Operation.OriginalFunctions.TC(kaisyuukingakuIpankanritu2Total * ShudouKijyunKakaku_2 / 100, 1)
						Else
							baseMoneyHosei7 = Evdadex.Operation.OriginalFunctions.Function_RoundUp(kaisyuukingakuIpankanritu2Total * ShudouKijyunKakaku_2 / 100, 0)
						End If

					ElseIf (Decimal.Compare((baseMoneyHosei7 / kaisyuukingakuIpankanritu2Total), (ShudouKijyunKakaku_1 / 100)) < 0) Then

						If Not PriceRoundUpCheckBoxEx1.Checked Then
							baseMoneyHosei7 = Evdadex.Operation.OriginalFunctions.TC(kaisyuukingakuIpankanritu2Total * ShudouKijyunKakaku_1 / 100, 1)
						Else
							baseMoneyHosei7 = Evdadex.Operation.OriginalFunctions.Function_RoundUp(kaisyuukingakuIpankanritu2Total * ShudouKijyunKakaku_1 / 100, 0)
						End If

					End If

					constructionEstimatesEntity.Indent = 0                                 'インデント
					constructionEstimatesEntity.Himoku1 = "調査基準価格(県のみ)"           '項目1
					' moneyHosei7 is shown as one plus its value with three decimals, e.g. 0.05
					' gives "1.050". Because that value is always above one here, the "#" in the
					' format never drops a digit.
					constructionEstimatesEntity.Himoku2 = "経済対策込" + (1 + moneyHosei7).ToString("#.000")           '項目2
					constructionEstimatesEntity.Volume = 1D                               '数量
					constructionEstimatesEntity.Tani = "式"                              '単位
					constructionEstimatesEntity.Kingaku = kaisyuukingakuIpankanritu2Total
					' This is the same truncated percentage as rows 6 and 7, taken against the
					' saved WorkKouzixkakaku total.
					constructionEstimatesEntity.Hosei = Int((baseMoneyHosei7 / kaisyuukingakuIpankanritu2Total) * 1000000) / 10000     '補正後金額
					constructionEstimatesEntity.BaseKingaku = baseMoneyHosei7                      '標準歩掛金額
					Call SetMitumoriDetailData(constructionEstimatesEntity, data, 13)

				End If

			Catch ex As DbException
				' Only DbException is caught here. It is logged and rethrown with Throw, which
				' keeps the original stack trace, and any other exception passes up unlogged.
				Logger.WriteError(ex)
				Throw
			End Try



		End Sub

#End Region

#End Region

#Region "変数"


#End Region

	End Class

End Namespace
