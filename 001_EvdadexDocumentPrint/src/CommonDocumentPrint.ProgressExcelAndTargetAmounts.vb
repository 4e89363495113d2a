Imports System.Runtime.InteropServices
Imports System.Text
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Logging
Imports Evdadex.Operation.OriginalFunctions
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Definition

''' <summary>
''' 帳票出力で共通に使う経費対象額の計算、Excelウィンドウの確認、進捗バー
''' </summary>
Partial Public Class CommonDocumentPrint

#Region "進捗バー"
    ''' <summary>見積書の進捗バー</summary>
    Friend Shared MitumoriProgressBar As ProgressBarEx
    ''' <summary>内訳書（直接工事費）の進捗バー</summary>
    Friend Shared UchiwakeDProgressBar As ProgressBarEx
    ''' <summary>内訳書（共通仮設費）の進捗バー</summary>
    Friend Shared UchiwakeCProgressBar As ProgressBarEx
    ''' <summary>単価表（直接工事費）の進捗バー</summary>
    Friend Shared TankahyoDProgressBar As ProgressBarEx
    ''' <summary>単価表（共通仮設費）の進捗バー</summary>
    Friend Shared TankahyoCProgressBar As ProgressBarEx
    ''' <summary>機労材（直接工事費）の進捗バー</summary>
    Friend Shared KirouzaiDProgressBar As ProgressBarEx
    ''' <summary>機労材（共通仮設費）の進捗バー</summary>
    Friend Shared KirouzaiCProgressBar As ProgressBarEx
    ''' <summary>機労材（集計）の進捗バー</summary>
    Friend Shared KirouzaiXProgressBar As ProgressBarEx
    ''' <summary>Excel出力の進捗バー</summary>
    Friend Shared ExceloutProgressBar As ProgressBarEx
#End Region

#Region "Excelウィンドウ確認"
    ''' <summary>
    ''' 開いているExcelのウィンドウ（ハンドル, タイトル）
    ''' </summary>
    Friend Shared _hasExcelWindowList As New Dictionary(Of IntPtr, String)

    ''' <summary>
    ''' EnumWindows calls the given delegate once per top-level window and stops early only when the
    ''' delegate returns False. It is reached only through the public EnumWindows wrapper below,
    ''' which turns a missing user32 into a False result.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="EnumWindows")>
    Private Shared Function NativeEnumWindows(ByVal lpEnumFunc As EnumExcelWindowsListDelegate, ByVal lParam As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' nMaxCount counts the terminating null, so the buffer passed in must hold one character more
    ''' than the title length or the last character is cut off.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="GetWindowTextW", CharSet:=CharSet.Unicode)>
    Private Shared Function GetWindowText(ByVal hWnd As IntPtr, ByVal lpString As StringBuilder, ByVal nMaxCount As Integer) As Integer
    End Function

    ''' <summary>
    ''' Returns the title length in characters without the terminating null; a window with no title
    ''' gives 0.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="GetWindowTextLengthW", CharSet:=CharSet.Unicode)>
    Private Shared Function GetWindowTextLength(ByVal hWnd As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' トップレベルウィンドウを列挙する（user32 EnumWindows）
    ''' user32 が無い環境（Mono/Linux）では列挙できなかったものとして False を返す。
    ''' 呼び出し元は False のとき開いているファイルの確認を行わない。
    ''' </summary>
    Public Shared Function EnumWindows(ByVal lpEnumFunc As EnumExcelWindowsListDelegate, ByVal lParam As IntPtr) As Boolean
        ' Only the two load-time failures below are caught; any other exception from the native
        ' call or from the callback still reaches the caller.
        Try
            Return NativeEnumWindows(lpEnumFunc, lParam)
        Catch ex As DllNotFoundException
            ' user32 could not be loaded, so nothing was enumerated and _hasExcelWindowList is
            ' left as it was.
            Return False
        Catch ex As EntryPointNotFoundException
            ' The library loaded but has no such export; this is treated the same as a missing
            ' library.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' EnumWindowsのコールバック：タイトルにExcelを含むウィンドウを一覧に加える
    ''' </summary>
    Public Shared Function GetEnumExcelWindowsList(ByVal hWnd As IntPtr, ByVal lParam As IntPtr) As Boolean
        ' Untitled windows return 0 and are skipped without reading their text.
        Dim length As Integer = GetWindowTextLength(hWnd)
        If length > 0 Then
            ' Capacity is length + 1 to leave room for the null that GetWindowText counts. Passing
            ' title.Capacity as nMaxCount lets the full title fit.
            Dim title As New StringBuilder(length + 1)
            GetWindowText(hWnd, title, title.Capacity)
            ' String.Contains is an ordinal, case-sensitive match, so "Book1 - Excel" is added but
            ' a title containing only "excel" is not.
            If title.ToString.Contains("Excel") OrElse title.ToString.Contains("保存しました") Then
                ' Assigning through the indexer overwrites the title of a handle seen before
                ' instead of throwing. The dictionary is never cleared here, so entries from
                ' earlier enumerations stay until the caller clears it.
                _hasExcelWindowList(hWnd) = title.ToString
            End If
        End If
        ' Returning True makes EnumWindows go on to the next window, so every top-level window is
        ' visited.
        Return True
    End Function
#End Region

#Region "経費対象額"
    ''' <summary>
    ''' 共通仮設費対象額（処分費除く）
    ''' 直接工事費計(D11)から処分費(D2)・共通仮設費対象外(D3)を除き、支給品等(D8)を加え、
    ''' 事業損失防止施設費(E)も同様に加える。水道工事(4)は管材費(7)の半分を除く。
    ''' </summary>
    ''' <param name="workKubun">工事区分</param>
    ''' <param name="directConstructionCosts">直接工事費</param>
    ''' <param name="commonTemporaryConstruction">共通仮設工事</param>
    Public Shared Function CulcCommonTempExDisposal(ByVal workKubun As String, ByVal directConstructionCosts As Hashtable, ByVal commonTemporaryConstruction As Dic3(Of String, String, Decimal)) As Decimal
        Try
            Dim kanzai As Decimal = 0
            ' VB compares the String with the number 4 numerically, so "4" and "04" both match,
            ' and a value that cannot be read as a number throws.
            If workKubun = 4 Then
                ' The direct half (D7) and the E-row half (code "7") each pass through TC on their
                ' own before being added.
                kanzai = TC(CDec(directConstructionCosts("D7")) / 2, 1) + TC(commonTemporaryConstruction("E", "7") / 2, 1)
            End If
            ' A key missing from the Hashtable yields Nothing, and CDec(Nothing) is 0. Example:
            ' D11 1000, D2 100, D3 50, D8 20, E11 200, E3 10, E8 5, kanzai 0 gives 1000 - 100 - 50
            ' + 20 + 200 - 10 + 5 = 1065.
            Return CDec(directConstructionCosts("D11")) - CDec(directConstructionCosts("D2")) - CDec(directConstructionCosts("D3")) + CDec(directConstructionCosts("D8")) _
                   + commonTemporaryConstruction("E", "11") - commonTemporaryConstruction("E", "3") + commonTemporaryConstruction("E", "8") _
                   - kanzai
        Catch ex As Exception
            Logger.WriteError(ex)
            ' Throw ex rethrows the same exception, but its stack trace restarts at this line.
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 処分費対象額
    ''' 処分費等(D2 + F2)が（共通仮設費対象額 + 処分費等）の3%以下ならその額、超えれば3%（上限3千万円）。
    ''' 発注機関11・12は 3 × 対象額 / 97 を上限とする。計算式を ent.CalcFomula1 に残す。
    ''' </summary>
    ''' <param name="ent">IN:発注機関 OUT:CalcFomula1</param>
    ''' <param name="directConstructionCosts">直接工事費</param>
    ''' <param name="commonTemporaryConstruction">共通仮設工事</param>
    ''' <param name="baseAmount">共通仮設費対象額（処分費除く）</param>
    Public Shared Function CalcDisposalCosts(ByVal ent As DocumentPrintEntity, ByVal directConstructionCosts As Hashtable, ByVal commonTemporaryConstruction As Dic3(Of String, String, Decimal), ByVal baseAmount As Decimal) As Decimal
        ' Every branch inside the Try sets result before the cap check runs, and the value is
        ' returned after the Try.
        Dim result As Decimal = 0
        Try
            ' The disposal total combines the direct D2 amount with the "F" row under code "2".
            Dim disposal As Decimal = CDec(directConstructionCosts("D2")) + commonTemporaryConstruction("F", "2")
            ' The cap 3 × base / 97 is the disposal that makes up exactly 3% of base plus
            ' disposal. Example: base 970,000 gives 30,000, and 30,000 / 1,000,000 = 3%.
            If ent.OrderOrgan = "11" Or ent.OrderOrgan = "12" Then
                '契約保証分を見越した額
                Dim keiyakuHosyoMikoshi As Decimal = TC(3 * baseAmount / 97, 1)
                ' A disposal equal to the cap counts as within it, so the disposal itself is used
                ' and shown with thousands separators, e.g. "30,000".
                If disposal <= keiyakuHosyoMikoshi Then
                    result = disposal
                    ent.CalcFomula1 = disposal.ToString("#,0")
                Else
                    result = keiyakuHosyoMikoshi
                    ' The formula text shows the base amount, not the computed cap.
                    ent.CalcFomula1 = "3 × " & baseAmount.ToString("#,0") & " / 97"
                End If
            Else
                Dim whole As Decimal = baseAmount + disposal
                ' Decimal division by zero throws, so a zero total returns 0 before the ratio is
                ' taken.
                If whole = 0 Then
                    result = 0
                    ent.CalcFomula1 = "0"
                ElseIf disposal / whole <= 0.03D Then
                    result = disposal
                    ent.CalcFomula1 = disposal.ToString("#,0")
                Else
                    result = TC(whole * 0.03D, 1)
                    ent.CalcFomula1 = whole.ToString("#,0") & " × 3%"
                End If
            End If
            '処分費の上限は３０００万
            If result > 30000000 Then
                result = 30000000
                ent.CalcFomula1 = "30,000,000"
            End If
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
        Return result
    End Function

    ''' <summary>
    ''' 現場環境改善費（イメージアップ）対象額
    ''' 直接工事費計(D11)から処分費(D2)・現場環境改善費対象外(D4)を除き、支給品等(D8)を加え、
    ''' 事業損失防止施設費(E)も同様に加える。水道工事(4)で管材費半分(0)のとき管材費(7)の半分を除く。
    ''' </summary>
    ''' <param name="ent">IN:工事区分・ImageUpForWaterAndSewage</param>
    ''' <param name="directConstructionCosts">直接工事費</param>
    ''' <param name="commonTemporaryConstruction">共通仮設工事</param>
    Public Shared Function CalcImageUpCostsTargetAmount(ByVal ent As DocumentPrintEntity, ByVal directConstructionCosts As Hashtable, ByVal commonTemporaryConstruction As Dic3(Of String, String, Decimal)) As Decimal
        Try
            Dim kanzai As Decimal = 0
            ' AndAlso reads the ImageUp setting only for work kubun 4, so other kinds of work
            ' never deduct pipe material.
            If ent.WorkKubun = 4 AndAlso ent.ImageUpForWaterAndSewage = DocumentPrintDefinition.ImageUpForWaterAndSewage.HarfOfKanzai Then
                kanzai = TC(CDec(directConstructionCosts("D7")) / 2, 1) + TC(commonTemporaryConstruction("E", "7") / 2, 1)
            End If
            ' Same shape as CulcCommonTempExDisposal, but D4 and E row "4" are deducted instead of
            ' D3 and "3". Example: D11 1000, D2 100, D4 30, D8 20, E11 200, E4 0, E8 5, kanzai 0
            ' gives 1095.
            Return CDec(directConstructionCosts("D11")) - CDec(directConstructionCosts("D2")) - CDec(directConstructionCosts("D4")) + CDec(directConstructionCosts("D8")) _
                   + commonTemporaryConstruction("E", "11") - commonTemporaryConstruction("E", "4") + commonTemporaryConstruction("E", "8") _
                   - kanzai
        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 積算法項目コード(8桁)を経費コード(2桁、KeihiCode)に変換する。該当なしは空文字。
    ''' </summary>
    ''' <param name="keihiKbn">積算法項目コード</param>
    Public Shared Function JudgeExpensesCode(ByVal keihiKbn As String) As String
        ' Cases are tried in order and the first match returns, so a code listed in two Cases maps
        ' only to the first.
        Select Case keihiKbn
            ' Most direct codes have a paired Direct2 code that maps to the same keihi code.
            Case DocumentPrintDefinition.ExpensesCode.DirectStandard, DocumentPrintDefinition.ExpensesCode.Direct2Standard
                Return DocumentPrintDefinition.KeihiCode.Standard
            Case DocumentPrintDefinition.ExpensesCode.DirectDisposalCosts
                Return DocumentPrintDefinition.KeihiCode.DisposalEtc
            Case DocumentPrintDefinition.ExpensesCode.DirectCommonTemporaryCostEx, DocumentPrintDefinition.ExpensesCode.Direct2CommonTemporaryCostEx
                Return DocumentPrintDefinition.KeihiCode.CommonTemporaryEx
            Case DocumentPrintDefinition.ExpensesCode.DirectLossCommonTemporaryConstructionFieldManagementFeeEx, DocumentPrintDefinition.ExpensesCode.Direct2LossCommonTemporaryConstructionFieldManagementFeeEx
                Return DocumentPrintDefinition.KeihiCode.CommonTemporaryFieldManagementEx
            Case DocumentPrintDefinition.ExpensesCode.DirectExcludedFromExpenses, DocumentPrintDefinition.ExpensesCode.Direct2ExcludedFromExpenses
                Return DocumentPrintDefinition.KeihiCode.ExpensesEx
            Case DocumentPrintDefinition.ExpensesCode.DirectPipeMaterialsCosts, DocumentPrintDefinition.ExpensesCode.Direct2PipeMaterialsCosts
                Return DocumentPrintDefinition.KeihiCode.PipeMaterial
            Case DocumentPrintDefinition.ExpensesCode.DirectFieldManagementGenenalManagementCostsNotCoveredEx, DocumentPrintDefinition.ExpensesCode.Direct2FieldManagementGenenalManagementCostsNotCoveredEx
                Return DocumentPrintDefinition.KeihiCode.FieldManagementGeneralManagementEx
            Case DocumentPrintDefinition.ExpensesCode.DirectFreeLoanMachineValuation, DocumentPrintDefinition.ExpensesCode.Direct2FreeLoanMachineValuation
                Return DocumentPrintDefinition.KeihiCode.FreeLoanMachineValuation
            ' The supplies variants stay apart: DirectSuppliesCosts goes to Supply, the purchase
            ' variant to Supply2, the pipe-material pair to Supply3 and
            ' Direct2SuppliesCosts_Special to Supply4.
            Case DocumentPrintDefinition.ExpensesCode.DirectSuppliesCosts
                Return DocumentPrintDefinition.KeihiCode.Supply
            Case DocumentPrintDefinition.ExpensesCode.DirectSuppliesCosts_PurchaseCostsSuchAsFigures
                Return DocumentPrintDefinition.KeihiCode.Supply2
            Case DocumentPrintDefinition.ExpensesCode.DirectSuppliesCosts_PipeMaterialsCosts, DocumentPrintDefinition.ExpensesCode.Direct2SuppliesCosts_PipeMaterialsCosts
                Return DocumentPrintDefinition.KeihiCode.Supply3
            Case DocumentPrintDefinition.ExpensesCode.DirectFieldGeneratedProduct
                Return DocumentPrintDefinition.KeihiCode.FieldGeneratedProduct
            Case DocumentPrintDefinition.ExpensesCode.Direct2SuppliesCosts_Special
                Return DocumentPrintDefinition.KeihiCode.Supply4
            ' The Other codes map to their own Other keihi codes rather than sharing the direct
            ' ones.
            Case DocumentPrintDefinition.ExpensesCode.OtherStandardRef
                Return DocumentPrintDefinition.KeihiCode.OtherStandard
            Case DocumentPrintDefinition.ExpensesCode.OtherDisposalCosts
                Return DocumentPrintDefinition.KeihiCode.OtherDisposalEtc
            Case DocumentPrintDefinition.ExpensesCode.OtherFreeLoanMachineValuation
                Return DocumentPrintDefinition.KeihiCode.OtherFreeLoanMachineValuation
            Case DocumentPrintDefinition.ExpensesCode.OtherSuppliesCosts
                Return DocumentPrintDefinition.KeihiCode.OtherSupply
        End Select
        ' Reached for any code not listed above, so callers get String.Empty rather than an
        ' exception.
        Return String.Empty
    End Function
#End Region

End Class
