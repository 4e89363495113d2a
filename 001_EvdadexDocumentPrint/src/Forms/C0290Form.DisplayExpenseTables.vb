' Fills per-area and all-area work tables for a construction cost breakdown report, using cost
' data already gathered for one construction area. Each method turns the area number into a
' two-digit key and copies that area's values into its row of a form-level table. It then adds the
' same values into row "00", which holds the running total across areas. Three methods copy direct
' costs from a Hashtable keyed by cost code. Two copy common temporary costs from a three-key
' Dic3, remapping or summing source codes into report codes. No method here resets the shared
' tables, so the totals grow with every call: each area must be passed once per table, and row
' "00" must start at zero.
Imports Tortalix.Standard
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common.DocumentPrint
Imports Evdadex.Operation

Namespace Forms
Partial Public Class C0290Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "フィールド定数"

#End Region

#Region "フィールド変数"



#End Region


#Region "工事原価科目別換算内訳書ワーク設定処理"

    ''' '''
    ''' '''<summary>工事原価科目別換算内訳書ワーク設定処理</summary>
    ''' '''<param name="areaCnt">工区数</param>
    ''' '''<param name="directConstructionCosts">直工事費ワーク</param>
    ''' '''<remarks></remarks>
    Private Sub SetDispExpensesTableDirectT1(areaCnt As Integer, directConstructionCosts As Hashtable)

        ' 工区データ（キー項目の編集）
        Dim areaPadLeft = areaCnt.ToString().PadLeft(2, "0"c)
        ' PadLeft only adds zeros: 3 becomes "03", and 12 stays "12". A number of 100 or more
        ' keeps three digits and gets a key of its own. An areaCnt of 0 gives "00", which is the
        ' total row itself. The copies below would overwrite the running totals with this area's
        ' values, and the additions would then double them, so area numbers must start at 1 for
        ' the totals to hold.
        Try
            ' 工事原価科目別換算内訳書ワーク（工事原価科目が直接の科目）
            '   キー：工区間の連番
            _workAllChokuT1(areaPadLeft) = directConstructionCosts("00")


            '   キー：工区間の連番、直直区間の連番

            ' 共通 00
            _dispExpensesDirectT1(areaPadLeft, "00") = CDec(directConstructionCosts("00"))
            ' 土工事費 02
            _dispExpensesDirectT1(areaPadLeft, "02") = CDec(directConstructionCosts("02"))
            ' コンクリ工事 03
            _dispExpensesDirectT1(areaPadLeft, "03") = CDec(directConstructionCosts("03"))
            ' 火薬 04
            _dispExpensesDirectT1(areaPadLeft, "04") = CDec(directConstructionCosts("04"))
            ' 足場 07
            _dispExpensesDirectT1(areaPadLeft, "07") = CDec(directConstructionCosts("07"))
            ' 鉄筋 05
            _dispExpensesDirectT1(areaPadLeft, "05") = CDec(directConstructionCosts("05"))
            ' 構製費 06
            _dispExpensesDirectT1(areaPadLeft, "06") = CDec(directConstructionCosts("06"))
            ' 架設工事費 08
            _dispExpensesDirectT1(areaPadLeft, "08") = CDec(directConstructionCosts("08"))
            ' 仮設工事費 09
            _dispExpensesDirectT1(areaPadLeft, "09") = CDec(directConstructionCosts("09"))
            ' その他（１） 10
            _dispExpensesDirectT1(areaPadLeft, "10") = CDec(directConstructionCosts("10"))
            ' その他（２） 11
            _dispExpensesDirectT1(areaPadLeft, "11") = CDec(directConstructionCosts("11"))

            ' 工事原価科目合計値
            _workAllChokuT1("00") += _workAllChokuT1(areaPadLeft)
            ' Each code is added into row "00" only after this area's row has been filled, by
            ' reading back the value just stored. For example, if row "00" code "02" holds 4000
            ' and this area's "02" is 1500, it becomes 5500. Calling twice for the same area
            ' counts it twice.
            _dispExpensesDirectT1("00", "00") += _dispExpensesDirectT1(areaPadLeft, "00")
            _dispExpensesDirectT1("00", "02") += _dispExpensesDirectT1(areaPadLeft, "02")
            _dispExpensesDirectT1("00", "03") += _dispExpensesDirectT1(areaPadLeft, "03")
            _dispExpensesDirectT1("00", "04") += _dispExpensesDirectT1(areaPadLeft, "04")
            ' Code "07" comes before "05" here, as in the copy block above. The order of these
            ' additions does not change the result, because each one touches a different code.
            _dispExpensesDirectT1("00", "07") += _dispExpensesDirectT1(areaPadLeft, "07")
            _dispExpensesDirectT1("00", "05") += _dispExpensesDirectT1(areaPadLeft, "05")
            _dispExpensesDirectT1("00", "06") += _dispExpensesDirectT1(areaPadLeft, "06")
            _dispExpensesDirectT1("00", "08") += _dispExpensesDirectT1(areaPadLeft, "08")
            _dispExpensesDirectT1("00", "09") += _dispExpensesDirectT1(areaPadLeft, "09")
            _dispExpensesDirectT1("00", "10") += _dispExpensesDirectT1(areaPadLeft, "10")
            ' Code "01" and codes above "11" are neither copied nor totalled by this method, so
            ' those cells keep whatever the table already holds.
            _dispExpensesDirectT1("00", "11") += _dispExpensesDirectT1(areaPadLeft, "11")
        Catch e As Exception
            ' If a conversion fails partway, the rows and totals written before it stay changed.
            ' The error is logged before it leaves this method.
            Logger.WriteError(e)
            ' The same exception object goes on to the caller, so the caller still receives the
            ' failure after it has been logged here.
            Throw e
        End Try

    End Sub

#End Region

#Region "工事原価科目別換算内訳書ワーク設定処理"

    '''
    '''<summary>工事原価科目別換算内訳書ワーク設定処理</summary>
    '''<param name="areaCnt">工区数</param>
    '''<param name="directConstructionCosts">直工事費ワーク</param>
    '''<remarks></remarks>
    Private Sub SetDispExpensesTableDirectT2(areaCnt As Integer, directConstructionCosts As Hashtable)

        ' 工区データ（キー項目の編集）
        Dim areaPadLeft = areaCnt.ToString().PadLeft(2, "0"c)
        ' Same flow as SetDispExpensesTableDirectT1 but on the T2 tables, with code "15" added. A
        ' code missing from the Hashtable reads as Nothing, and CDec turns that into 0, so an
        ' absent code records zero. A value that cannot convert to Decimal throws into the Catch
        ' below.
        Try
            ' 工事原価科目別換算内訳書ワーク（工事原価科目が直接の科目）
            '   キー：工区間の連番
            _workAllChokuT2(areaPadLeft) = directConstructionCosts("00")

            '   キー：工区間の連番、直直区間の連番

            ' 共通 00
            _dispExpensesDirectT2(areaPadLeft, "00") = CDec(directConstructionCosts("00"))
            ' 土工事費 02
            _dispExpensesDirectT2(areaPadLeft, "02") = CDec(directConstructionCosts("02"))
            ' コンクリ工事 03
            _dispExpensesDirectT2(areaPadLeft, "03") = CDec(directConstructionCosts("03"))
            ' 火薬 04
            _dispExpensesDirectT2(areaPadLeft, "04") = CDec(directConstructionCosts("04"))
            ' 足場 07
            _dispExpensesDirectT2(areaPadLeft, "07") = CDec(directConstructionCosts("07"))
            ' 鉄筋 05
            _dispExpensesDirectT2(areaPadLeft, "05") = CDec(directConstructionCosts("05"))
            ' 構製費 06
            _dispExpensesDirectT2(areaPadLeft, "06") = CDec(directConstructionCosts("06"))
            ' 架設工事費 08
            _dispExpensesDirectT2(areaPadLeft, "08") = CDec(directConstructionCosts("08"))
            ' 仮設工事費 09
            _dispExpensesDirectT2(areaPadLeft, "09") = CDec(directConstructionCosts("09"))
            ' その他（１） 10
            _dispExpensesDirectT2(areaPadLeft, "10") = CDec(directConstructionCosts("10"))
            ' その他（２） 11
            _dispExpensesDirectT2(areaPadLeft, "11") = CDec(directConstructionCosts("11"))
            ' 小計 15
            _dispExpensesDirectT2(areaPadLeft, "15") = CDec(directConstructionCosts("15"))

            ' 工事原価科目合計値
            _workAllChokuT2("00") += _workAllChokuT2(areaPadLeft)
            ' Row "00" accumulates each code independently. After areas "01" and "02", its "00"
            ' cell equals the sum of those two areas' "00" cells.
            _dispExpensesDirectT2("00", "00") += _dispExpensesDirectT2(areaPadLeft, "00")
            _dispExpensesDirectT2("00", "02") += _dispExpensesDirectT2(areaPadLeft, "02")
            _dispExpensesDirectT2("00", "03") += _dispExpensesDirectT2(areaPadLeft, "03")
            _dispExpensesDirectT2("00", "04") += _dispExpensesDirectT2(areaPadLeft, "04")
            _dispExpensesDirectT2("00", "07") += _dispExpensesDirectT2(areaPadLeft, "07")
            _dispExpensesDirectT2("00", "05") += _dispExpensesDirectT2(areaPadLeft, "05")
            _dispExpensesDirectT2("00", "06") += _dispExpensesDirectT2(areaPadLeft, "06")
            _dispExpensesDirectT2("00", "08") += _dispExpensesDirectT2(areaPadLeft, "08")
            _dispExpensesDirectT2("00", "09") += _dispExpensesDirectT2(areaPadLeft, "09")
            _dispExpensesDirectT2("00", "10") += _dispExpensesDirectT2(areaPadLeft, "10")
            _dispExpensesDirectT2("00", "11") += _dispExpensesDirectT2(areaPadLeft, "11")
            ' The "15" subtotal is taken as given from the source and is not recomputed from the
            ' other codes. It is summed into row "00" like any other code, so the total row's "15"
            ' is the sum of the areas' "15" values.
            _dispExpensesDirectT2("00", "15") += _dispExpensesDirectT2(areaPadLeft, "15")
        Catch e As Exception
            ' A failure here leaves any T2 cells already written for this area in place, including
            ' partial additions to row "00".
            Logger.WriteError(e)
            ' Passes the logged exception on to the caller unchanged.
            Throw e
        End Try

    End Sub

#End Region

#Region "工事原価科目別換算内訳書ワーク設定処理"

    '''
    '''<summary>工事原価科目別換算内訳書ワーク設定処理</summary>
    '''<param name="areaCnt">工区数</param>
    '''<param name="directConstructionCosts">直工事費ワーク</param>
    '''<remarks></remarks>
    Private Sub SetDispExpensesTableDirectS1(areaCnt As Integer, directConstructionCosts As Hashtable)

        ' 工区データ（キー項目の編集）
        Dim areaPadLeft = areaCnt.ToString().PadLeft(2, "0"c)
        ' Same steps again for the S1 tables, covering codes "00" and "02" to "11" but not "15".
        ' _workAllChokuS1 gets the raw code "00" value without CDec, while the per-code table gets
        ' its Decimal conversion.
        Try
            ' 工事原価科目別換算内訳書ワーク（工事原価科目が直接の科目）
            '   キー：工区間の連番
            _workAllChokuS1(areaPadLeft) = directConstructionCosts("00")


            '   キー：工区間の連番、直直区間の連番

            ' 共通 00
            _dispExpensesDirectS1(areaPadLeft, "00") = CDec(directConstructionCosts("00"))
            ' 土工事費 02
            _dispExpensesDirectS1(areaPadLeft, "02") = CDec(directConstructionCosts("02"))
            ' コンクリ工事 03
            _dispExpensesDirectS1(areaPadLeft, "03") = CDec(directConstructionCosts("03"))
            ' 火薬 04
            _dispExpensesDirectS1(areaPadLeft, "04") = CDec(directConstructionCosts("04"))
            ' 足場 07
            _dispExpensesDirectS1(areaPadLeft, "07") = CDec(directConstructionCosts("07"))
            ' 鉄筋 05
            _dispExpensesDirectS1(areaPadLeft, "05") = CDec(directConstructionCosts("05"))
            ' 構製費 06
            _dispExpensesDirectS1(areaPadLeft, "06") = CDec(directConstructionCosts("06"))
            ' 架設工事費 08
            _dispExpensesDirectS1(areaPadLeft, "08") = CDec(directConstructionCosts("08"))
            ' 仮設工事費 09
            _dispExpensesDirectS1(areaPadLeft, "09") = CDec(directConstructionCosts("09"))
            ' その他（１） 10
            _dispExpensesDirectS1(areaPadLeft, "10") = CDec(directConstructionCosts("10"))
            ' その他（２） 11
            _dispExpensesDirectS1(areaPadLeft, "11") = CDec(directConstructionCosts("11"))

            ' 工事原価科目合計値
            _workAllChokuS1("00") += _workAllChokuS1(areaPadLeft)
            ' Totals for S1 are kept apart from T1 and T2. Calling this method touches only the S1
            ' tables, so each table's row "00" sums only the areas passed to its own method.
            _dispExpensesDirectS1("00", "00") += _dispExpensesDirectS1(areaPadLeft, "00")
            _dispExpensesDirectS1("00", "02") += _dispExpensesDirectS1(areaPadLeft, "02")
            _dispExpensesDirectS1("00", "03") += _dispExpensesDirectS1(areaPadLeft, "03")
            _dispExpensesDirectS1("00", "04") += _dispExpensesDirectS1(areaPadLeft, "04")
            _dispExpensesDirectS1("00", "07") += _dispExpensesDirectS1(areaPadLeft, "07")
            ' As in the T1 and T2 methods, "05" follows "07" in this list, matching the copy order
            ' above. Each line adds to a separate code.
            _dispExpensesDirectS1("00", "05") += _dispExpensesDirectS1(areaPadLeft, "05")
            _dispExpensesDirectS1("00", "06") += _dispExpensesDirectS1(areaPadLeft, "06")
            _dispExpensesDirectS1("00", "08") += _dispExpensesDirectS1(areaPadLeft, "08")
            _dispExpensesDirectS1("00", "09") += _dispExpensesDirectS1(areaPadLeft, "09")
            _dispExpensesDirectS1("00", "10") += _dispExpensesDirectS1(areaPadLeft, "10")
            ' Here too, code "11" is the last one totalled. Codes such as "15" are not touched for
            ' S1.
            _dispExpensesDirectS1("00", "11") += _dispExpensesDirectS1(areaPadLeft, "11")
        Catch e As Exception
            ' Rows already written for this area stay in the S1 tables when an error is caught.
            Logger.WriteError(e)
            ' Rethrows after logging so the caller sees the failure.
            Throw e
        End Try

    End Sub

#End Region

#Region "工事原価科目別換算内訳書ワーク設定処理"

    '''
    '''<summary>工事原価科目別換算内訳書ワーク設定処理</summary>
    '''<param name="areaCnt">工区数</param>
    '''<param name="ReportCommonTemporaryConstruction">共通仮設工事費</param>
    '''<remarks></remarks>
    Private Sub SetReportDispExpensesTableCommonT1(areaCnt As Integer, ReportCommonTemporaryConstruction As Dic3(Of String, String, Decimal))

        ' 工区データ（キー項目の編集）
        Dim areaPadLeft = areaCnt.ToString().PadLeft(2, "0"c)
        ' Source keys are remapped to report keys. Under "E", "07", "05" and "09" become "27",
        ' "25" and "29". Under "F", "02", "13", "05" and "09" become "42", "53", "45" and "49".
        ' Keys "20" and "40" keep the same value in both source and report.
        Try

            ' 事業間接 20
            _dispExpensesCommonT1(areaPadLeft, "20") = ReportCommonTemporaryConstruction("E", "20")
            ' 工事事務所建設費 27
            _dispExpensesCommonT1(areaPadLeft, "27") = ReportCommonTemporaryConstruction("E", "07")
            ' 労災保険料 25
            _dispExpensesCommonT1(areaPadLeft, "25") = ReportCommonTemporaryConstruction("E", "05")
            ' 厚生費 29
            _dispExpensesCommonT1(areaPadLeft, "29") = ReportCommonTemporaryConstruction("E", "09")

            ' 営繕費 40
            _dispExpensesCommonT1(areaPadLeft, AllFTotalCode) = ReportCommonTemporaryConstruction("F", AllFTotalCode)
            ' 役務費 42
            _dispExpensesCommonT1(areaPadLeft, "42") = ReportCommonTemporaryConstruction("F", "02")
            ' その他 53
            _dispExpensesCommonT1(areaPadLeft, "53") = ReportCommonTemporaryConstruction("F", "13")
            ' 労務管理費 45
            _dispExpensesCommonT1(areaPadLeft, "45") = ReportCommonTemporaryConstruction("F", "05")
            ' 租税公課 49
            _dispExpensesCommonT1(areaPadLeft, "49") = ReportCommonTemporaryConstruction("F", "09")


            ' 工事原価科目合計値
            _dispExpensesCommonT1("00", "20") += _dispExpensesCommonT1(areaPadLeft, CommonDocumentPrint.ChangeStrings(15, 2))
            ' The totals read this area's row through keys built by
            ' CommonDocumentPrint.ChangeStrings, not the literal codes used in the assignments
            ' above. Row "00" gets the right sums only if ChangeStrings(15, 2) through (23, 2)
            ' yield the same keys that the assignments wrote.
            _dispExpensesCommonT1("00", "27") += _dispExpensesCommonT1(areaPadLeft, CommonDocumentPrint.ChangeStrings(16, 2))
            _dispExpensesCommonT1("00", "25") += _dispExpensesCommonT1(areaPadLeft, CommonDocumentPrint.ChangeStrings(17, 2))
            _dispExpensesCommonT1("00", "29") += _dispExpensesCommonT1(areaPadLeft, CommonDocumentPrint.ChangeStrings(18, 2))
            ' AllFTotalCode serves as the key on both sides here. It is the source key under "F",
            ' the report key for the area row, and the key of the total row.
            _dispExpensesCommonT1("00", AllFTotalCode) += _dispExpensesCommonT1(areaPadLeft, CommonDocumentPrint.ChangeStrings(19, 2))
            _dispExpensesCommonT1("00", "42") += _dispExpensesCommonT1(areaPadLeft, CommonDocumentPrint.ChangeStrings(20, 2))
            _dispExpensesCommonT1("00", "53") += _dispExpensesCommonT1(areaPadLeft, CommonDocumentPrint.ChangeStrings(21, 2))
            _dispExpensesCommonT1("00", "45") += _dispExpensesCommonT1(areaPadLeft, CommonDocumentPrint.ChangeStrings(22, 2))
            ' Only these nine report codes are totalled. Any other key in the area row is left out
            ' of row "00" by this method.
            _dispExpensesCommonT1("00", "49") += _dispExpensesCommonT1(areaPadLeft, CommonDocumentPrint.ChangeStrings(23, 2))




        Catch e As Exception
            ' Cells written for this area before a failure stay in _dispExpensesCommonT1.
            Logger.WriteError(e)
            ' The exception is logged here and then handed to the caller.
            Throw e
        End Try

    End Sub

#End Region

#Region "工事原価科目別換算内訳書ワーク設定処理"

    '''
    '''<summary>工事原価科目別換算内訳書ワーク設定処理</summary>
    '''<param name="areaCnt">工区数</param>
    '''<param name="CommonTemporaryConstruction">共通仮設工事費ワーク</param>
    '''<remarks></remarks>
    Private Sub SetReportDispExpensesTableCommonT2(areaCnt As Integer, CommonTemporaryConstruction As Dic3(Of String, String, Decimal))

        ' 工区データ（キー項目の編集）
        Dim areaPadLeft = areaCnt.ToString().PadLeft(2, "0"c)
        ' Unlike the T1 variant, this method reads first keys "0" to "8" of the source. The four
        ' 20-series report codes come from first key "6". The 40-series codes are sums of one
        ' second key over several first keys between "0" and "7". The subtotal comes from ("8",
        ' "14"). Each report key is built by the same ChangeStrings call when written and when
        ' totalled.
        Try

            ' 事業間接 20
            _dispExpensesCommonT2(areaPadLeft, CommonDocumentPrint.ChangeStrings(15, 2)) = CommonTemporaryConstruction("6", "20")
            ' 工事事務所建設費 27
            _dispExpensesCommonT2(areaPadLeft, CommonDocumentPrint.ChangeStrings(16, 2)) = CommonTemporaryConstruction("6", "07")
            ' 労災保険料 25
            _dispExpensesCommonT2(areaPadLeft, CommonDocumentPrint.ChangeStrings(17, 2)) = CommonTemporaryConstruction("6", "05")
            ' 厚生費 29
            _dispExpensesCommonT2(areaPadLeft, CommonDocumentPrint.ChangeStrings(18, 2)) = CommonTemporaryConstruction("6", "09")

            ' 営繕費 40
            _dispExpensesCommonT2(areaPadLeft, CommonDocumentPrint.ChangeStrings(19, 2)) = CommonTemporaryConstruction("0", "01") + CommonTemporaryConstruction("1", "01") + CommonTemporaryConstruction("2", "01") + CommonTemporaryConstruction("3", "01") + CommonTemporaryConstruction("4", "01") + CommonTemporaryConstruction("5", "01") + CommonTemporaryConstruction("6", "01") + CommonTemporaryConstruction("7", "01")
            ' 役務費 42
            _dispExpensesCommonT2(areaPadLeft, CommonDocumentPrint.ChangeStrings(20, 2)) = CommonTemporaryConstruction("0", "02") + CommonTemporaryConstruction("1", "02") + CommonTemporaryConstruction("2", "02") + CommonTemporaryConstruction("3", "02") + CommonTemporaryConstruction("4", "02") + CommonTemporaryConstruction("5", "02") + CommonTemporaryConstruction("6", "02") + CommonTemporaryConstruction("7", "02")
            ' その他 53
            _dispExpensesCommonT2(areaPadLeft, CommonDocumentPrint.ChangeStrings(21, 2)) = CommonTemporaryConstruction("0", "04") + CommonTemporaryConstruction("1", "04") + CommonTemporaryConstruction("2", "04") + CommonTemporaryConstruction("3", "04") + CommonTemporaryConstruction("4", "04") + CommonTemporaryConstruction("5", "04") + CommonTemporaryConstruction("6", "04") + CommonTemporaryConstruction("7", "04")
            ' 労務管理費 45
            _dispExpensesCommonT2(areaPadLeft, CommonDocumentPrint.ChangeStrings(22, 2)) = CommonTemporaryConstruction("0", "05") + CommonTemporaryConstruction("1", "05") + CommonTemporaryConstruction("2", "05") + CommonTemporaryConstruction("3", "05") + CommonTemporaryConstruction("4", "05") + CommonTemporaryConstruction("5", "05") + CommonTemporaryConstruction("7", "05")
            ' 租税公課 49
            _dispExpensesCommonT2(areaPadLeft, CommonDocumentPrint.ChangeStrings(23, 2)) = CommonTemporaryConstruction("0", "09") + CommonTemporaryConstruction("1", "09") + CommonTemporaryConstruction("2", "09") + CommonTemporaryConstruction("3", "09") + CommonTemporaryConstruction("4", "09") + CommonTemporaryConstruction("5", "09") + CommonTemporaryConstruction("6", "09") + CommonTemporaryConstruction("7", "09")
            ' 小計 60
            _dispExpensesCommonT2(areaPadLeft, CommonDocumentPrint.ChangeStrings(24, 2)) = CommonTemporaryConstruction("8", "14")

            ' 工事原価科目合計値
            _dispExpensesCommonT2("00", CommonDocumentPrint.ChangeStrings(15, 2)) += _dispExpensesCommonT2(areaPadLeft, CommonDocumentPrint.ChangeStrings(15, 2))
            ' Worked example: if row "00" already holds 200 under ChangeStrings(16, 2) and this
            ' area holds 50 there, the total becomes 250.
            _dispExpensesCommonT2("00", CommonDocumentPrint.ChangeStrings(16, 2)) += _dispExpensesCommonT2(areaPadLeft, CommonDocumentPrint.ChangeStrings(16, 2))
            _dispExpensesCommonT2("00", CommonDocumentPrint.ChangeStrings(17, 2)) += _dispExpensesCommonT2(areaPadLeft, CommonDocumentPrint.ChangeStrings(17, 2))
            _dispExpensesCommonT2("00", CommonDocumentPrint.ChangeStrings(18, 2)) += _dispExpensesCommonT2(areaPadLeft, CommonDocumentPrint.ChangeStrings(18, 2))
            _dispExpensesCommonT2("00", CommonDocumentPrint.ChangeStrings(19, 2)) += _dispExpensesCommonT2(areaPadLeft, CommonDocumentPrint.ChangeStrings(19, 2))
            ' Each of these lines adds an amount that was itself a sum of several source
            ' categories above, so row "00" ends up summing over both areas and categories.
            _dispExpensesCommonT2("00", CommonDocumentPrint.ChangeStrings(20, 2)) += _dispExpensesCommonT2(areaPadLeft, CommonDocumentPrint.ChangeStrings(20, 2))
            _dispExpensesCommonT2("00", CommonDocumentPrint.ChangeStrings(21, 2)) += _dispExpensesCommonT2(areaPadLeft, CommonDocumentPrint.ChangeStrings(21, 2))
            _dispExpensesCommonT2("00", CommonDocumentPrint.ChangeStrings(22, 2)) += _dispExpensesCommonT2(areaPadLeft, CommonDocumentPrint.ChangeStrings(22, 2))
            _dispExpensesCommonT2("00", CommonDocumentPrint.ChangeStrings(23, 2)) += _dispExpensesCommonT2(areaPadLeft, CommonDocumentPrint.ChangeStrings(23, 2))
            ' The subtotal key ChangeStrings(24, 2) is totalled like the others. It is copied from
            ' source ("8", "14") and not rebuilt from the nine codes above.
            _dispExpensesCommonT2("00", CommonDocumentPrint.ChangeStrings(24, 2)) += _dispExpensesCommonT2(areaPadLeft, CommonDocumentPrint.ChangeStrings(24, 2))


            ' Writes this area's row to standard output, one line per two-digit key from "00" to
            ' "24". Only keys of that form are listed, and the output does not feed back into the
            ' tables.
            For w_cnt As Integer = 0 To 24
                ' Each line shows the area key, the item key and the stored amount. The & operator
                ' turns the Decimal into text for the concatenation.
                Console.WriteLine("工区 = " + areaPadLeft + " : " + w_cnt.ToString().PadLeft(2, "0"c) + " " & _dispExpensesCommonT2(areaPadLeft, w_cnt.ToString().PadLeft(2, "0"c)))
            Next
            ' Next comes the total row "00" as it stands after this area was added, so successive
            ' calls show the totals growing area by area.
            For w_cnt As Integer = 0 To 24
                ' Uses the same two-digit key range as the loop above, so both listings line up
                ' key by key.
                Console.WriteLine("工区 = 00 : " + w_cnt.ToString().PadLeft(2, "0"c) + " " & _dispExpensesCommonT2("00", w_cnt.ToString().PadLeft(2, "0"c)))
            Next

        Catch e As Exception
            ' Console output already written stays printed, and any T2 cells set before the
            ' failure stay changed.
            Logger.WriteError(e)
            ' Rethrows after logging so the failure reaches the caller.
            Throw e
        End Try

    End Sub

#End Region

End Class
End Namespace
