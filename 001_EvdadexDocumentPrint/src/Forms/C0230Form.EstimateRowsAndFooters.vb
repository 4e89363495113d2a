' Builds the estimate summary rows and the footer and detail tables for the construction estimate
' report. MakeMitumoriDataNormalIndustrialSpecies works down a fixed cost ladder: direct
' construction cost, common temporary costs, net construction cost, site management cost,
' construction cost, general management costs, an optional parent-contract cost, construction
' price and survey reference price. Each total feeds the next step, and each step appends one row
' through SetMitumoriDetailData, whose rowMode decides how the Hosei text is formatted. The form
' fields _workExpensesBasic, _initData, _directConstructionCosts and _commonTemporaryConstruction
' are shared state; the ladder method reassigns the last two from PrintConstructionEstimate before
' it reads them, and MakeUchiwakeDataDetail clears them after its detail loop. Database reads go
' through DocumentPrintDataOperator inside Using blocks, and errors are logged and rethrown except
' in MakeReportDataFooterRight, which returns False instead.
Imports System.Data.Common
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Utility
Imports Evdadex.Operation

Namespace Forms
Partial Public Class C0230Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm


#Region " プライベート変数 "

#End Region


#Region "明細部の作成 "
    ''' <summary>明細部の作成(特別)</summary>
    ''' <param name="data">作成データセット</param>
    ''' <remarks></remarks>
    Private Sub MakeMitumoriDataNormalIndustrialSpecies(ByVal data As DataTable)
        Try

            ' One entity is reused for every summary row. Each block sets all of its fields before
            ' SetMitumoriDetailData copies them into a new DataRow, so a block that skipped a
            ' field would carry over the previous row's value. SetMitumoriDetailData also
            ' overwrites Hosei with formatted text.
            Dim cEntity As New ConstructionEstimatesEntity
            ' Both work collections are filled by ReplaceToWork and then passed to every
            ' target-amount calculation below. commonTempExpenses2 is indexed by two string keys,
            ' as in the ("E", "11") lookups further down.
            Dim commonTempExpenses1 As New Hashtable                                                'ヘッダーIDをキーにした共通研修費
            Dim commonTempExpenses2 As New Dic3(Of String, String, Decimal)

            Dim directTotalAmount As Decimal = 0                                                    '直接工事費計
            Dim directConstructionCosts As Decimal = 0                                              '直接工事費
            Dim totalAmountForMoney As Decimal = 0                                                  '共通仮設費等計
            Dim totalAmountForRate As Decimal = 0                                                   '共通仮設費率計
            Dim totalAmount As Decimal = 0                                                          '間接工事費計
            Dim totalFullAmountForRate As Decimal = 0
            Dim totalFullAmount As Decimal = 0
            Dim constructionCost As Decimal = 0
            Dim constructionOutSourcingAmount As Decimal = 0
            Dim totalConstructionAmount As Decimal = 0
            Dim totalFullAmountForMoney As Decimal = 0                                              '合計金額
            Dim generalTotalAmount As Decimal = 0
            ' These fractional defaults are not read. Both bounds are set to whole percentages
            ' before the price clamp, and each use divides them by 100.
            Dim checkLine As Decimal = 0.7500000                                                        '調査基準価格の下限値(75%)
            Dim checkPrice As Decimal = 0.9200000                                                       '調査基準価格の上限値(92%)

            Dim toTalAmountForMoney99 As Decimal = 0
            Dim constructionPrice As Decimal = 0
            Dim totalAmountForMoney_Full As Decimal = 0

            ' FirstOrChange = 1 selects the first pair of report collections from
            ' PrintConstructionEstimate; any other value selects the second pair. Everything below
            ' reads these shared fields, so the selection has to come first.
            If _workExpensesBasic.FirstOrChange = 1 Then

                _directConstructionCosts = PrintConstructionEstimate._reportDirectConstructionCosts1
                _commonTemporaryConstruction = PrintConstructionEstimate._reportCommonTemporaryConstruction1

            Else

                _directConstructionCosts = PrintConstructionEstimate._reportDirectConstructionCosts2
                _commonTemporaryConstruction = PrintConstructionEstimate._reportCommonTemporaryConstruction2

            End If

            '直接工事費
            directConstructionCosts = _directConstructionCosts("00")

            '----- 共通仮設費 -------------
            '共通仮設費を作業用のコレクションに移す.
            '修正(改)工事区分付与 20201112
            ReplaceToWork(commonTempExpenses1, commonTempExpenses2, directConstructionCosts, _directConstructionCosts, _commonTemporaryConstruction)

            '仮設費率削除
            '仮設費率(土木一式)の計 
            CulcBaseKingaku(0, directConstructionCosts, totalAmount, directTotalAmount)

            '直接工事費(内訳)
            cEntity.Indent = 0
            ' Row 0 (direct cost). Hosei takes totalAmount and BaseKingaku takes
            ' directTotalAmount, the two values that CulcBaseKingaku mode 0 was given. With
            ' rowMode 0, a Hosei of 0.035 is printed as "3.50 %".
            cEntity.Himoku1 = "直接工事費"
            cEntity.Himoku2 = ""
            cEntity.Volume = 1
            cEntity.Tani = "式"
            cEntity.Kingaku = directConstructionCosts
            cEntity.Hosei = totalAmount.ToString
            cEntity.BaseKingaku = directTotalAmount.ToString
            SetMitumoriDetailData(cEntity, data, 0)


            '----- 共通仮設費 -------------
            '工事区分201007対応 start
            Dim kyo_condditionEntity As New DocumentPrintEntity
            kyo_condditionEntity.WorkKubun = _workExpensesBasic.WorkKubun.ToString
            kyo_condditionEntity.TypeNbr = _workExpensesBasic.TypeNbr.ToString
            ' The common-temporary target amount depends on WorkKubun and the work collections. It
            ' is then passed into the disposal-cost calculation and added to its result.
            kyo_condditionEntity.TargetAmountForMoney = CommonDocumentPrint.CulcCommonTempExDisposal(_workExpensesBasic.WorkKubun, commonTempExpenses1, commonTempExpenses2)
            '工事区分201007対応 end

            '工事区分201007対応 start
            Dim gentai_condditionEntity As New DocumentPrintEntity
            gentai_condditionEntity.OrderOrgan = _workExpensesBasic.OrderOrgan.ToString
            gentai_condditionEntity.TargetAmountForMoney = CommonDocumentPrint.CalcDisposalCosts(gentai_condditionEntity, commonTempExpenses1, commonTempExpenses2, kyo_condditionEntity.TargetAmountForMoney)

            Dim disposalCost As New DocumentPrintEntity
            disposalCost.FirstOrChange = 1
            disposalCost.DatabaseConnectionName = Me.DatabaseConnectionName
            ' The disposal cost's money and rate targets are both the sum of the two targets. For
            ' example, 1,000,000 + 200,000 = 1,200,000. The disposalCost.Costs value read in the
            ' common-temporary sum comes from the CalcExpenseRatio call with kind "1".
            disposalCost.TargetAmountForMoney = kyo_condditionEntity.TargetAmountForMoney + gentai_condditionEntity.TargetAmountForMoney
            '工事区分201007対応 end
            disposalCost.TargetAmountForRate = kyo_condditionEntity.TargetAmountForMoney + gentai_condditionEntity.TargetAmountForMoney
            '工事区分201010対応 start
            CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic, disposalCost, "1", disposalCost.TargetAmountForRate, 0)
            '工事区分201010対応 end

            '共通仮設費(内訳)で指定された場合のみイメージアップ経費が適用可
            Dim imageUpCosts As New DocumentPrintEntity
            ' The image-up cost is calculated only when ImageUp parses to a positive integer.
            ' Otherwise its rate and Costs are set to 0, so it adds nothing to the
            ' common-temporary sum. When it applies, the radio button sets
            ' ImageUpForWaterAndSewage (0 if checked, 1 if not) before the target and the kind "4"
            ' ratio are computed.
            If Parse.ToInteger(_workExpensesBasic.ImageUp, False) > 0 Then

                '工事区分201007対応 start
                imageUpCosts.WorkKubun = _workExpensesBasic.WorkKubun.ToString
                imageUpCosts.TypeNbr = _workExpensesBasic.TypeNbr.ToString
                imageUpCosts.OrderOrgan = _workExpensesBasic.OrderOrgan.ToString
                imageUpCosts.FirstOrChange = 1
                If ImageUpRadioButtonEx.Checked Then
                    imageUpCosts.ImageUpForWaterAndSewage = 0
                Else
                    imageUpCosts.ImageUpForWaterAndSewage = 1
                End If
                imageUpCosts.TargetAmountForMoney = CommonDocumentPrint.CalcImageUpCostsTargetAmount(imageUpCosts, commonTempExpenses1, commonTempExpenses2)
                imageUpCosts.TargetAmountForRate = imageUpCosts.TargetAmountForMoney
                '工事区分201010対応 start
                CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic, imageUpCosts, "4", imageUpCosts.TargetAmountForRate, 0)
                '工事区分201010対応 end

            Else
                imageUpCosts.TargetAmountForRate = 0
                imageUpCosts.Costs = 0
            End If

            ' The common-temporary total is the work-collection entries at ("E", "11") and ("F",
            ' "11") plus the disposal and image-up costs. This total becomes the Kingaku of row 1
            ' and is added into the net construction cost.
            Dim kyotsuKasetuSumCost As Decimal =
                Parse.ToDecimal(commonTempExpenses2("E", "11"), False) +
                Parse.ToDecimal(commonTempExpenses2("F", "11"), False) +
                Parse.ToDecimal(disposalCost.Costs, False) +
                Parse.ToDecimal(imageUpCosts.Costs, False)

            ' Writes the total and its parts to the console only. Nothing here changes the table.
            Console.WriteLine("共通仮設費計 " & kyotsuKasetuSumCost & " = " & _commonTemporaryConstruction("E", "11") & " + " & _commonTemporaryConstruction("F", "11") & " + " & disposalCost.Costs & " + " & imageUpCosts.Costs)

            '共通仮設費計(内訳)
            '仮設費率削除
            '仮設費率(土木一式)の計 
            CulcBaseKingaku(1, kyotsuKasetuSumCost, totalAmountForMoney, totalAmountForRate)

            ' Row 1 (common temporary costs). Hosei and BaseKingaku are the two values that
            ' CulcBaseKingaku mode 1 was given for the common-temporary total.
            cEntity.Indent = 0
            cEntity.Himoku1 = ""
            cEntity.Himoku2 = "共通仮設費等"
            cEntity.Volume = 1
            cEntity.Tani = "式"
            cEntity.Kingaku = kyotsuKasetuSumCost
            cEntity.Hosei = totalAmountForMoney
            cEntity.BaseKingaku = totalAmountForRate
            SetMitumoriDetailData(cEntity, data, 1)


            '----- 純工事費 ---------------
            '純工事費計
            Dim tyousagijyungaku As Decimal = directConstructionCosts + kyotsuKasetuSumCost    '調査基準額
            Dim kentikijyungaku As Decimal = directTotalAmount + totalAmountForRate            '見積設計

            cEntity.Indent = 0
            cEntity.Himoku1 = "純工事費"
            cEntity.Himoku2 = ""
            cEntity.Volume = 1
            cEntity.Tani = "式"
            cEntity.Kingaku = tyousagijyungaku
            ' Hosei is left empty, so SetMitumoriDetailData writes an empty Hosei for row 2.
            cEntity.Hosei = ""
            cEntity.BaseKingaku = kentikijyungaku
            SetMitumoriDetailData(cEntity, data, 2)


            '----- 現場管理費 -------------
            Dim generalManagementCost As New DocumentPrintEntity                                    '現場管理費率
            ' The site management target is computed from WorkKubun, the disposal target, the net
            ' construction cost and both work collections. The same value is used as the rate
            ' target for the kind "2" ratio, which yields generalManagementCost.Costs.
            generalManagementCost.FirstOrChange = 1

            '工事区分201007対応
            generalManagementCost.TargetAmountForMoney = CommonDocumentPrint.Genbakanritaisyogaku(_workExpensesBasic.WorkKubun,
                                                                              gentai_condditionEntity.TargetAmountForMoney,
                                                                              tyousagijyungaku,
                                                                              commonTempExpenses1,
                                                                              commonTempExpenses2,
                                                                              Nothing)

            generalManagementCost.TargetAmountForRate = generalManagementCost.TargetAmountForMoney
            CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic, generalManagementCost, "2", generalManagementCost.TargetAmountForRate, 0)

            '仮設費率削除
            '仮設費率(土木一式)の計 
            CulcBaseKingaku(3, generalManagementCost.Costs, totalFullAmount, totalFullAmountForRate)

            cEntity.Indent = 0
            cEntity.Himoku1 = ""
            cEntity.Himoku2 = "現場管理費"
            cEntity.Volume = 1
            cEntity.Tani = "式"
            cEntity.Kingaku = generalManagementCost.Costs
            cEntity.Hosei = totalFullAmount
            cEntity.BaseKingaku = totalFullAmountForRate
            SetMitumoriDetailData(cEntity, data, 3)


            '----- 工事原価 ---------------
            '工事原価計
            constructionCost = tyousagijyungaku + generalManagementCost.Costs
            totalConstructionAmount = kentikijyungaku + totalFullAmountForRate

            cEntity.Indent = 0
            cEntity.Himoku1 = "工事原価"
            cEntity.Himoku2 = ""
            cEntity.Volume = 1
            cEntity.Tani = "式"
            cEntity.Kingaku = constructionCost
            cEntity.Hosei = ""
            cEntity.BaseKingaku = totalConstructionAmount
            SetMitumoriDetailData(cEntity, data, 4)


            '----- 一般管理費等 -----------
            Dim ippanKanrihikeisan As New DocumentPrintEntity                                       '一般管理費等
            ' The general management target is derived from the construction cost, both work
            ' collections and the disposal target. The kind "3" ratio on it produces
            ' ippanKanrihikeisan.Costs.
            ippanKanrihikeisan.FirstOrChange = 1
            ippanKanrihikeisan.TargetAmountForMoney = CommonDocumentPrint.CalcGeneralManagementCostAmount(constructionCost, commonTempExpenses1, commonTempExpenses2, gentai_condditionEntity.TargetAmountForMoney)
            ippanKanrihikeisan.TargetAmountForRate = ippanKanrihikeisan.TargetAmountForMoney
            CommonDocumentPrint.CalcExpenseRatio(_workExpensesBasic, ippanKanrihikeisan, "3", ippanKanrihikeisan.TargetAmountForRate, 0)

            Dim HosyouHi As Decimal
            Dim kanName As String = ""
            Dim baseKingaku As Decimal

            ' HosyouHi is obtained from the general-management target amount and is added to the
            ' general-management total below.
            HosyouHi = CommonDocumentPrint.GetHosyohi(_workExpensesBasic, ippanKanrihikeisan.TargetAmountForMoney, baseKingaku, kanName, Me.DatabaseConnectionName)

            Dim sum As Decimal
            ' IPankanrihikeisan receives the construction cost, the general-management cost,
            ' HosyouHi and the shared ("8", "00") value. Afterwards, generalTotalAmount and
            ' totalFullAmountForMoney are read. The latter becomes the construction price Kingaku
            ' of row 6 and the denominator of every ratio after it.
            CommonDocumentPrint.IPankanrihikeisan(_workExpensesBasic,
                              constructionCost,
                              ippanKanrihikeisan.Costs,
                              HosyouHi,
                              generalTotalAmount,
                              totalFullAmountForMoney,
                              0,
                              _commonTemporaryConstruction("8", "00"))

            ' The general-management row amount is generalTotalAmount plus HosyouHi. Its base
            ' value from mode 5 is later added into the construction price base.
            sum = generalTotalAmount + HosyouHi

            '仮設費率削除
            '仮設費率(土木一式)の計 
            CulcBaseKingaku(5, sum, toTalAmountForMoney99, totalAmountForMoney_Full)

            '一般管理費計
            cEntity.Indent = 0
            cEntity.Himoku1 = ""
            cEntity.Himoku2 = "一般管理費等"
            cEntity.Volume = 1
            cEntity.Tani = "式"
            cEntity.Kingaku = sum
            cEntity.Hosei = toTalAmountForMoney99
            cEntity.BaseKingaku = totalAmountForMoney_Full
            SetMitumoriDetailData(cEntity, data, 5)

            '共通仮設費に親請け費用(委託)を含んでいれば表示
            '罫線を表示する必要があるため,親請け費用(委託)のデータがあれば
            'totalAmountForMoney,totalAmountForRate,totalFullAmount,totalFullAmountForRateは0でOK
            Dim oyaukeCost As Decimal = 0
            ' These four totals are cleared before the optional parent-contract row.
            ' totalFullAmountForRate is reused in the construction price base, so when the shared
            ' ("8", "00") value is 0 the addition below contributes nothing from the earlier
            ' site-management step.
            oyaukeCost = _commonTemporaryConstruction("8", "00")
            totalAmountForMoney = 0
            totalAmountForRate = 0
            totalFullAmount = 0
            totalFullAmountForRate = 0
            If Not oyaukeCost = 0 Then

                '親請け費用(委託)の時は内訳に「仮設費率」の表記なし
                CulcBaseKingaku(10, oyaukeCost, totalFullAmount, totalFullAmountForRate)

                'モードを10とする
                '親請け費用(委託)の内訳出力
                cEntity.Indent = 0
                cEntity.Himoku1 = ""
                ' The first character of OrderOrgan chooses the row label: 0 gives 業務委託料 and any
                ' other value gives 一括計上価格. The row is written with rowMode 10, which formats
                ' Hosei as a percentage like rows 0 to 5.
                If _workExpensesBasic.OrderOrgan.ToString.Substring(0, 1) = 0 Then
                    cEntity.Himoku2 = "業務委託料"
                Else
                    cEntity.Himoku2 = "一括計上価格"
                End If
                cEntity.Volume = 1
                cEntity.Tani = "式"
                cEntity.Kingaku = oyaukeCost
                cEntity.Hosei = totalFullAmount
                cEntity.BaseKingaku = totalFullAmountForRate
                SetMitumoriDetailData(cEntity, data, 10)

            End If

            '工事価格
            '基礎額及び補正額の計算では以下を加える処理が必要!! 20111004start
            constructionOutSourcingAmount = totalConstructionAmount _
                                            + totalAmountForMoney_Full _
                                            + totalFullAmountForRate
            '基礎額及び補正額の計算では以上を加える処理が必要!! 20111004end

            cEntity.Indent = 0
            ' Row 6 (construction price). BaseKingaku is the base construction cost plus the
            ' general-management base plus any parent-contract base. Hosei is that base divided by
            ' the price, as a percentage floored to four decimals. For example, 9,000,000 /
            ' 10,000,000 = 0.9; Int(900,000) / 10,000 = 90, printed as "90.0000 %".
            cEntity.Himoku1 = "工事価格"
            cEntity.Himoku2 = ""
            cEntity.Volume = 1
            cEntity.Tani = "式"
            cEntity.Kingaku = totalFullAmountForMoney
            cEntity.Hosei = INT((constructionOutSourcingAmount / totalFullAmountForMoney) * 1000000) / 10000            '補正係数
            cEntity.BaseKingaku = constructionOutSourcingAmount
            SetMitumoriDetailData(cEntity, data, 6)


            '調査基準価格
            '追加チェック201212
            checkLine = 75
            ' From here the bounds are whole percentages. They are divided by 100 in each
            ' comparison and printed with format "00" in the row label.
            checkPrice = 92

            ' A positive scheduled price typed on the form replaces the computed construction
            ' price. The replacement is used for the clamp and for every later row.
            If CDec(YoteiPriceTextBoxEx.Text) > 0 Then
                totalFullAmountForMoney = CDec(YoteiPriceTextBoxEx.Text)  '予定価格が入力されている場合は工事価格を変更する。
            End If

            ' The base is clamped into the range of 75 % to 92 % of the price. For example, a
            ' price of 10,000,000 and a base of 9,500,000 give 0.95 > 0.92, so the base becomes 92
            ' % of the price (9,200,000) before TC or Function_RoundUp is applied. The check box
            ' chooses between the two, and a ratio inside the range leaves the base unchanged.
            If constructionOutSourcingAmount / totalFullAmountForMoney > checkPrice / 100 Then
                If PriceRoundUpCheckBoxEx1.Checked = False Then
                    '量積表に記載しているTC
                    constructionOutSourcingAmount = TC(totalFullAmountForMoney * checkPrice / 100, 1)
                Else
                    '標準単価に記載しているTC
                    constructionOutSourcingAmount = Function_RoundUp(totalFullAmountForMoney * checkPrice / 100, 0)
                End If
            Else
                ' The lower bound is checked only when the upper bound did not apply, so at most
                ' one adjustment is made.
                If constructionOutSourcingAmount / totalFullAmountForMoney < checkLine / 100 Then
                    If PriceRoundUpCheckBoxEx1.Checked = False Then
                        constructionOutSourcingAmount = TC(totalFullAmountForMoney * checkLine / 100, 1)
                    Else
                        constructionOutSourcingAmount = Function_RoundUp(totalFullAmountForMoney * checkLine / 100, 0)
                    End If
                End If
            End If

            cEntity.Indent = 0
            cEntity.Himoku1 = "調査基準価格"
            cEntity.Himoku2 = checkLine.ToString("00") & " %" & "　～　" & checkPrice.ToString("00") & " %"
            cEntity.Volume = 1
            cEntity.Tani = "式"
            cEntity.Kingaku = totalFullAmountForMoney
            cEntity.Hosei = INT((constructionOutSourcingAmount / totalFullAmountForMoney) * 1000000) / 10000            '補正係数
            cEntity.BaseKingaku = constructionOutSourcingAmount
            SetMitumoriDetailData(cEntity, data, 7)

            ''追加 20130318
            Dim keizaiTai As Decimal
            Dim keizaiKomi As Decimal
            Dim sonotaCost As Decimal

            '追加20130710
            sonotaCost = constructionOutSourcingAmount       '調査基準価格
            constructionPrice = totalFullAmountForMoney            '工事価格
            CulcBaseKingaku(11, sonotaCost, keizaiTai, keizaiKomi)
            If keizaiTai > 0 Then
                '追加チェック201212

                If keizaiKomi / constructionPrice > checkPrice / 100 Then
                    If PriceRoundUpCheckBoxEx1.Checked = False Then
                        keizaiKomi = TC(constructionPrice * checkPrice / 100, 1)
                    Else
                        keizaiKomi = Function_RoundUp(constructionPrice * checkPrice / 100, 0)
                    End If
                Else
                    If keizaiKomi / constructionPrice < checkLine / 100 Then
                        If PriceRoundUpCheckBoxEx1.Checked = False Then
                            keizaiKomi = TC(constructionPrice * checkLine / 100, 1)
                        Else
                            keizaiKomi = Function_RoundUp(constructionPrice * checkLine / 100, 0)
                        End If
                    End If
                End If

                cEntity.Indent = 0
                cEntity.Himoku1 = "調査基準価格(県のみ)"
                ' The label adds 1 to keizaiTai and formats the result with three decimals, so a
                ' keizaiTai of 0.05 shows "1.050". Hosei uses rowMode 13, the same four-decimal
                ' percentage as rows 6 and 7.
                cEntity.Himoku2 = "経済対策込" & (1 + keizaiTai).ToString("#.000")
                cEntity.Volume = 1
                cEntity.Tani = "式"
                cEntity.Kingaku = constructionPrice
                cEntity.Hosei = INT((keizaiKomi / constructionPrice) * 1000000) / 10000            '補正係数
                cEntity.BaseKingaku = keizaiKomi
                SetMitumoriDetailData(cEntity, data, 13)
            End If

        Catch ex As DbException
            ' Only DbException is caught, logged and rethrown. Any other exception leaves the
            ' method without being logged here.
            Logger.WriteError(ex)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' 明細部の明細データを設定する
    ''' </summary>
    ''' <param name="ent">対象のエンティティ</param>
    ''' <param name="data">作成データセット</param>
    ''' <param name="rowMode">内訳総括表の行</param>
    ''' <remarks></remarks>
    Private Sub SetMitumoriDetailData(ByVal ent As ConstructionEstimatesEntity, ByRef data As DataTable, rowMode As Integer)

        ' The row follows the schema of data, so the columns Indent through BaseKingaku must
        ' already exist.
        Dim row As DataRow = data.NewRow
        Try
            row("Indent") = ent.Indent
            row("Himoku1") = ent.Himoku1
            row("Himoku2") = ent.Himoku2
            row("Volume") = ent.Volume
            row("Tani") = ent.Tani
            row("Kingaku") = ent.Kingaku

            ' An empty Hosei is written unchanged. The net construction cost and construction cost
            ' rows depend on this to print a blank.
            If ent.Hosei = String.Empty Or ent.Hosei.ToString.Length = 0 Then

            Else
                ' Modes 0, 1, 2, 3, 5 and 10 treat Hosei as a fraction and print it times 100 with
                ' two decimals (0.035 gives "3.50 %"). Modes 6, 7 and 13 already hold a percentage
                ' and print four decimals (90 gives "90.0000 %"). Mode 12 prints two decimals
                ' without scaling. Every other mode writes the raw text. The result is stored back
                ' into the caller's entity.
                Select Case rowMode
                    Case 0
                        ent.Hosei = (CDec(ent.Hosei) * 100).ToString("#0.00") & " " & "%"
                    Case 1
                        ent.Hosei = (CDec(ent.Hosei) * 100).ToString("#0.00") & " " & "%"
                    Case 2
                        ent.Hosei = (CDec(ent.Hosei) * 100).ToString("#0.00") & " " & "%"
                    Case 3
                        ent.Hosei = (CDec(ent.Hosei) * 100).ToString("#0.00") & " " & "%"
                    Case 4

                    Case 5
                        ent.Hosei = (CDec(ent.Hosei) * 100).ToString("#0.00") & " " & "%"
                    Case 6
                        ent.Hosei = CDec(ent.Hosei).ToString("#0.0000") & " " & "%"
                    Case 7
                        ent.Hosei = CDec(ent.Hosei).ToString("#0.0000") & " " & "%"
                    Case 8

                    Case 9

                    Case 10
                        ent.Hosei = (CDec(ent.Hosei) * 100).ToString("#0.00") & " " & "%"
                    Case 11

                    Case 12
                        ent.Hosei = CDec(ent.Hosei).ToString("#0.00") & " " & "%"
                    Case 13
                        ent.Hosei = CDec(ent.Hosei).ToString("#0.0000") & " " & "%"
                End Select
            End If
            row("Hosei") = ent.Hosei
            row("BaseKingaku") = ent.BaseKingaku
            ' The row is added only after every column is set. On an exception the row is never
            ' added, and the error is logged and rethrown.
            data.Rows.Add(row)
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' 帳票データの内訳テーブルのフッター部分のデータを設定する
    ''' </summary>
    ''' <param name="data">内訳テーブルのフッター部分のデータテーブル</param>
    ''' <remarks></remarks>
    Private Sub SetUchiwakeDataFooter(ByRef data As DataSet)

        ' The left table is added under SetTableName(5) and the right table under SetTableName(4),
        ' each only when its builder returns True. The left builder either returns True or throws,
        ' while the right builder returns False on error, so only the right table can be silently
        ' missing.
        Try

            'テーブルへのデータ格納（帳票データの内訳テーブルのフッター部分のデータテーブル左）
            Dim footerData As DataTable = New DataTable(SetTableName(5))
            If MakeReportDataFooterLeft(footerData) = True Then
                data.Tables.Add(footerData)
            End If

            'ユーザマスタデータ取得
            Dim userData As DataTable = GetUserMasterData()

            '帳票データの内訳テーブルのフッター部分のデータテーブル右
            Dim footerRightData As DataTable = New DataTable(SetTableName(4))
            If MakeReportDataFooterRight(footerRightData, userData) = True Then
                data.Tables.Add(footerRightData)
            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' 帳票データの内訳テーブルのフッター部分のデータを作成する(左テーブル)
    ''' </summary>
    ''' <param name="data">内訳テーブルのフッター部分のデータテーブル左</param>
    ''' <returns>True:正常終了  False:エラー終了</returns>
    ''' <remarks></remarks>
    Private Function MakeReportDataFooterLeft(ByRef data As DataTable) As Boolean

        Try

            ' Each column is a string, and a single row holds the font settings, the two converted
            ' dates and an empty rate.
            data.Columns.Add("font", GetType(String))                                                       'フォント
            data.Columns.Add("fontSize", GetType(String))                                                   'フォントサイズ
            data.Columns.Add("tankaYmd", GetType(String))                                                   '単価適用年月日（西暦変換）
            data.Columns.Add("kakakuYmd", GetType(String))                                                  '価格公表年月日（西暦変換）
            data.Columns.Add("hiRitu", GetType(String))                                                     '費率

            Dim row As DataRow = data.NewRow()

            Dim DanYmd As String = String.Empty                                                             '単価適用年月日(単価地域)(元号)
            Dim HokoYmd As String = String.Empty                                                            '価格公表年月日(元号)

            ' The unit-price date is parsed with CDate and converted to an era date by
            ' ChangeWareki. When the date is empty, tankaYmd stays empty.
            If _workExpensesBasic.TanTekYmd.ToString IsNot Nothing AndAlso _workExpensesBasic.TanTekYmd.ToString <> String.Empty Then
                DanYmd = CommonDocumentPrint.ChangeWareki(CStr(CDate(_workExpensesBasic.TanTekYmd.ToString)))             '単価適用年月日(単価地域)(元号)に変換
            End If

            ' The price publication date is filled only when _initData.ChangeTableOfCommon is 0.
            ' Only the first 8 characters of the era-date string are kept. In every other case
            ' kakakuYmd is empty.
            If _initData.ChangeTableOfCommon = 0 Then
                If _workExpensesBasic.PricePublications.ToString IsNot Nothing AndAlso _workExpensesBasic.PricePublications.ToString <> String.Empty Then
                    HokoYmd = CommonDocumentPrint.ChangeWareki(CStr(CDate(_workExpensesBasic.PricePublications.ToString))).ToString.Substring(0, 8)                           '価格公表年月日(元号)に変換
                End If
            End If

            row("font") = fontname                                                                                              'フォント
            row("fontSize") = fontsize                                                                                          'フォントサイズ
            row("tankaYmd") = DanYmd                                                                                            '単価適用年月日(単価地域)
            row("kakakuYmd") = HokoYmd                                                                                          '価格公表年月日
            row("hiRitu") = ""

            data.Rows.Add(row)
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try

        ' Reached only when no exception was thrown, so this function never returns False.
        Return True

    End Function

    ''' <summary>
    ''' 帳票データの内訳テーブルのフッター部分のデータを作成する(右テーブル)
    ''' </summary>
    ''' <param name="data">内訳テーブルのフッター部分のデータテーブル右</param>
    ''' <param name="userdata">宛先機関(町)レコード</param>
    ''' <returns>True:正常終了, False:エラー終了</returns>
    ''' <remarks></remarks>
    Private Function MakeReportDataFooterRight(ByRef data As DataTable,
                                               userdata As DataTable) As Boolean

        Try

            data.Columns.Add("font", GetType(String))                               'フォント
            data.Columns.Add("fontSize", GetType(String))                           'フォントサイズ
            ' page is the only Boolean column and is always False. Tekiyo is always empty.
            data.Columns.Add("page", GetType(Boolean))                              '改ページ
            data.Columns.Add("Tekiyo", GetType(String))                             '適用

            Dim row As DataRow = data.NewRow()

            row("font") = fontname                                                  'フォント
            row("fontSize") = fontsize                                              'フォントサイズ
            row("page") = False                                                     '集計事項が存在するかのチェック
            row("Tekiyo") = ""                                                      '適用

            data.Rows.Add(row)

        Catch ex As Exception

            Logger.WriteError(ex)
            ' The error is logged and False is returned instead of rethrowing, so the caller skips
            ' adding this table and carries on.
            Return False

        End Try

        Return True

    End Function
#End Region

#Region "詳細データ取得 "
    ''' <summary>設計内訳書の工事原価部の内訳データを取得</summary>
    Private Function GetconstructionData() As DataTable

        Dim dt As DataTable = Nothing

        ' The operator is disposed by the Using block once the query returns. A failed query is
        ' logged and rethrown, so a Nothing result can only come from GetConstructionData itself.
        Using ope = New DocumentPrintDataOperator(Me.DatabaseConnectionName)
            Try
                dt = ope.GetConstructionData(_initData)
            Catch ex As Exception
                Logger.WriteError(ex)
                Throw
            End Try
        End Using
        Return dt
    End Function

    ''' <summary>
    ''' ユーザマスタデータを取得する.
    ''' </summary>
    ''' <returns>ユーザマスタデータ</returns>
    ''' <remarks>
    ''' </remarks>
    Private Function GetUserMasterData() As DataTable
        Dim data As DataTable = Nothing
        Try
            ' The inner handler only rethrows. The outer handler logs and rethrows, so each
            ' failure is logged once, including failures from creating the operator.
            Using dac As New DocumentPrintDataOperator(Me.DatabaseConnectionName)
                Try
                    data = dac.GetUserMasterData(_initData)
                Catch ex As Exception
                    Throw
                End Try
            End Using
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try

        Return data
    End Function

    ''' <summary>
    ''' 帳票データの内訳テーブルの明細部分のデータを作成する
    ''' </summary>
    ''' <returns>内訳テーブルの明細部分のデータテーブル</returns>
    ''' <remarks></remarks>
    Private Function MakeUchiwakeDataDetail() As DataTable

        ' The detail table is named by SetTableName(2) and gets its columns from
        ' SetUchiwakeDataColumn before any row is added.
        Dim detailData As DataTable = New DataTable(SetTableName(2))
        Dim constructionData As DataTable = Nothing
        Dim breakdownTitleData As DataTable = Nothing
        Dim breakdownDetailData As DataTable = Nothing

        Try
            '帳票データの内訳テーブルの明細部分のデータテーブルの列を設定する
            SetUchiwakeDataColumn(detailData)

            '施工内訳書工事原価部の内訳部データを取得する
            Dim uchiwakeData As DataTable = GetDetailData()

            '内訳表示用単価等を実行時テーブルから取得
            Using UnitPriceOperator As New DocumentPrintDataOperator("local")
                ' Both breakdown tables are read once through the "local" connection name rather
                ' than the form's connection. They are reused for every detail row below.
                breakdownTitleData = GetBreakdownTitleData(UnitPriceOperator)
                breakdownDetailData = GetBreakdownDetailData(UnitPriceOperator)
            End Using

            '明細データが存在する場合
            If uchiwakeData IsNot Nothing AndAlso uchiwakeData.Rows.Count > 0 Then
                ' Each detail row is edited into a new entity and appended. After the loop, the
                ' shared direct-cost and common-temporary collections are cleared, so a summary
                ' built afterwards would read cleared data.
                For Each row As DataRow In uchiwakeData.Rows
                    '明細部の作成時に内訳データを編集
                    Dim dEntity As New ConstructionDetailEntity
                    EditUchiwakeDetailData(row, dEntity)
                    ' 内訳テーブルに行を挿入する
                    SetUchiwakeDetailData(dEntity, detailData)

                    Dim syubetsu_nbr As String = Parse.ToString(row("syubetsu_nbr"), False).Trim()              '種別No
                    Dim taiwa_kumiawase As String = Parse.ToString(row("taiwa_kumiawase"), False).Trim()        '対話組合せ
                    Dim volume As Double = 0
                    ' An empty FirstOrChange or a value of 1 takes the quantity from suryo1. Any
                    ' other value takes it from suryo2.
                    If _initData.FirstOrChange = String.Empty OrElse _initData.FirstOrChange = 1 Then  '当初選択時は.数量1
                        volume = Parse.ToDouble(row("suryo1"), False)                                         '数量1
                    Else                                                                                        '単価単独選択時
                        volume = Parse.ToDouble(row("suryo2"), False)                                         '数量2
                    End If

                    ' Extra breakdown rows are appended only for rows whose trimmed
                    ' taiwa_kumiawase is not empty. They are built from the type number, the
                    ' chosen quantity and both breakdown tables.
                    If Not taiwa_kumiawase.Equals(String.Empty) Then
                        '仮設費率を指定されている場合はへらす
                        AdditionSekoUchiawakeData(detailData, syubetsu_nbr, taiwa_kumiawase, volume,
                                                  breakdownTitleData, breakdownDetailData)

                    End If
                Next

                '設計数量取得のための内訳データも現場管理費,一般管理費算出用に使われるため,判定用データはここで初期化
                ClearCommonTemporaryConstruction(_directConstructionCosts, _commonTemporaryConstruction)

            Else
                '委託と県移入ではCommonTemporaryConstructionの中身が異なるため判定
                If _workExpensesBasic.ChangeTableOfCommon = 2 Then
                    ' When there are no detail rows, the shared collections are not cleared.
                    ' Instead, _commonTemporaryConstructionEx is set when
                    ' _workExpensesBasic.ChangeTableOfCommon is 2.
                    _commonTemporaryConstructionEx = True
                End If
            End If

            ' The table is returned even when it has no rows, so callers always receive a table
            ' rather than Nothing.
            Return detailData

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw
        End Try

    End Function

#End Region


End Class
End Namespace
