Namespace Global.Evdadex.Common

    ''' <summary>
    ''' ユーザー単価の単価種別。値はユーザー単価マスタの単価種別（英字）ごと：
    ''' 1:T（対話工種・経費）、2:N、3:S、4:P（施工単価）、5:Z（材料）、6:R（労務）、7:M（機械）。
    ''' 同じ種別に業務ごとの名前を付けている。
    ''' </summary>
    Public Enum UserCommonCodeDataTypes
        ''' <summary>0:未設定</summary>
        None = 0
        ''' <summary>
        ''' Several names share each value in this enum. Enum.ToString or Enum.GetName on such a
        ''' value does not reliably return one particular name, so compare these members by value,
        ''' not by name.
        ''' </summary>
        Undefined = 0
        UserCommonCodeNotSet = 0
        ''' <summary>1:T 対話工種・経費</summary>
        T = 1
        ''' <summary>
        ''' These are further names for value 1, the same as T.
        ''' </summary>
        Taiwa = 1
        UsercommonCodeKoujiting = 1
        UserCommonCodeI = 1
        CommonCodeOfTNS = 1
        Expenses = 1
        ''' <summary>2:N</summary>
        N = 2
        ''' <summary>
        ''' These are further names for value 2, the same as N.
        ''' </summary>
        MarketUnitPrice = 2
        Koutei = 2
        FixedUnitPriceContract = 2
        SekouTanka = 2
        EstimationUnitPriceFile = 2
        Shikangata_Baai = 2
        StandartUnitPriceMaterialPriceSort = 2
        UserCommonCodeHokanbutuTaishoKoujiSonotaD1_D2_D3_FreeIssue = 2
        A_SURYOUNYUURYOKU = 2
        ''' <summary>3:S</summary>
        S = 3
        ''' <summary>
        ''' These are further names for value 3, the same as S.
        ''' </summary>
        Kouteikei = 3
        FixedUnitPriceKoushu = 3
        SeisakuTanka = 3
        UnitPriceUtilization = 3
        Shikangata_Baai_Shikigatabetu = 3
        StandartUnitPriceMaterialPriceUnSort = 3
        UsercommonCodeBuyInputKousyu_SonotaKariageKakaritsuke = 3
        A_SUURYOUSUSENYUURYOKU = 3
        ''' <summary>4:P 施工単価（金額入力）</summary>
        AB_Cost = 4
        ''' <summary>
        ''' This is a second name for value 4, the same as AB_Cost.
        ''' </summary>
        A_KINGAKUNYUURYOKU1 = 4
        ''' <summary>5:Z 材料</summary>
        Materials = 5
        ''' <summary>
        ''' This is a second name for value 5, the same as Materials.
        ''' </summary>
        Order = 5
        ''' <summary>6:R 労務</summary>
        Labor = 6
        ''' <summary>
        ''' This is a second name for value 6, the same as Labor.
        ''' </summary>
        CommonCodeInModule = 6
        ''' <summary>7:M 機械</summary>
        Machine = 7
        ''' <summary>
        ''' These are further names for value 7, the same as Machine.
        ''' </summary>
        System = 7
        CommonCodeOfM = 7
    End Enum

    ''' <summary>
    ''' 共通コードのマスタ種別（共通コードの先頭の英字）
    ''' </summary>
    Public NotInheritable Class MasterTypeOfCommonCode
        ''' <summary>機械</summary>
        Public Const M As String = "M"
        ''' <summary>労務</summary>
        Public Const R As String = "R"
        Public Const D As String = "D"
        Public Const H As String = "H"
        ''' <summary>ユーザー単価</summary>
        Public Const U As String = "U"
        ''' <summary>材料</summary>
        Public Const Z As String = "Z"
        ''' <summary>対話工種</summary>
        Public Const T As String = "T"
        Public Const N As String = "N"
        ''' <summary>市場単価</summary>
        Public Const S As String = "S"
        ''' <summary>施工パッケージ</summary>
        Public Const P As String = "P"
        Public Const C As String = "C"

        ''' <summary>
        ''' The private constructor blocks instances; only the letter constants are used.
        ''' </summary>
        Private Sub New()
        End Sub
    End Class

    ''' <summary>
    ''' 経費区分（keihi_kbn）
    ''' </summary>
    Public Class ExpensesDivisions

        ''' <summary>経費区分</summary>
        Private ReadOnly _keihiKbn As String

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        ''' <param name="keihiKbn">経費区分（8桁）</param>
        Public Sub New(ByVal keihiKbn As String)
            ' Nothing is treated as empty, and the value is right-padded with "0" to 8 characters.
            ' For example, "1" becomes "10000000" and Nothing becomes "00000000", so reading the
            ' 8th character never fails. Longer input is kept whole, because PadRight does not
            ' truncate.
            _keihiKbn = If(keihiKbn, String.Empty).PadRight(8, "0"c)
        End Sub

        ''' <summary>
        ''' 工種に金額を加算しない区分か（積算項目コード 8。経費区分の 8桁目が "1" なら 1、それ以外は 0）
        ''' </summary>
        Public ReadOnly Property SubNotAddionDivision As Integer
            Get
                ' Only the 8th character, at index 7, is checked. For example, "00000001" gives 1,
                ' while "1", padded to "10000000", gives 0.
                If _keihiKbn.Substring(7, 1) = "1" Then Return 1
                Return 0
            End Get
        End Property

        ''' <summary>
        ''' 経費区分の名称を取得する（1桁目が区分、4・6 は 2桁目で細分）。該当しなければ空文字。
        ''' </summary>
        ''' <param name="keihiKbn">経費区分</param>
        ''' <returns>名称</returns>
        Public Shared Function GetDivisionName(ByVal keihiKbn As String) As String
            ' A Nothing or empty value returns early, before Substring could fail.
            If String.IsNullOrEmpty(keihiKbn) Then Return String.Empty

            Dim first As String = keihiKbn.Substring(0, 1)
            ' A one-character value gets an empty second digit. "4" then matches no inner case and
            ' returns empty, while "6" returns 支給品費.
            Dim second As String = If(keihiKbn.Length > 1, keihiKbn.Substring(1, 1), String.Empty)

            Select Case first
                Case "1"
                    Return "標準"
                Case "2"
                    Return "処分費等"
                Case "3"
                    Return "管材費"
                Case "4"
                    ' When the first digit is 4 and the second is not 1 to 3, control leaves both
                    ' Select blocks and the final Return gives an empty string.
                    Select Case second
                        Case "1"
                            Return "共通仮設費対象外"
                        Case "2"
                            Return "現場管理費対象外"
                        Case "3"
                            Return "経費対象外"
                    End Select
                Case "5"
                    Return "無償貸付機械評価額"
                Case "6"
                    ' When the first digit is 6, only a second digit of "6" selects the 管材費 name;
                    ' any other second digit, or none, gives 支給品費.
                    Select Case second
                        Case "6"
                            Return "支給品費（管材費）"
                        Case Else
                            Return "支給品費"
                    End Select
            End Select
            Return String.Empty
        End Function

    End Class

    ''' <summary>
    ''' 週休二日補正コードの名称
    ''' </summary>
    Public NotInheritable Class WeeklyHolidayCorrectionCodes

        Private Sub New()
        End Sub

        ''' <summary>
        ''' 週休二日補正の名称を取得する（0:対象外 は空文字）
        ''' </summary>
        ''' <param name="code">週休二日補正コード</param>
        ''' <returns>名称</returns>
        Public Shared Function GetName(ByVal code As String) As String
            ' The code is trimmed and Nothing is treated as empty, so " 1 " gives 週休2日制補正. "0",
            ' empty or any other code gives an empty string.
            Select Case If(code, String.Empty).Trim()
                Case "1"
                    Return "週休2日制補正"
                Case "2"
                    Return "週休4日制補正"
                Case "3"
                    Return "完全週休2日補正"
            End Select
            Return String.Empty
        End Function

    End Class

    ''' <summary>
    ''' 丸めコード（marume_code）。3 は単価を印字しない。
    ''' </summary>
    Public Enum RoundCodeDivisions
        ''' <summary>1:円未満切り捨て（既定）</summary>
        Round = 1
        ''' <summary>
        ''' All four names share value 1.
        ''' </summary>
        RoundDown = 1
        Return_Trancate = 1
        No_Use = 1
    End Enum

    ''' <summary>
    ''' 当初／変更
    ''' </summary>
    Public Enum FirstOrChange
        ''' <summary>1:当初</summary>
        First = 1
    End Enum

    ''' <summary>
    ''' 数値定数
    ''' </summary>
    Public NotInheritable Class CommonConst
        ''' <summary>
        ''' Each constant holds the number written in its own name.
        ''' </summary>
        Public Const NUM_0 As Integer = 0
        Public Const NUM_1 As Integer = 1
        Public Const NUM_2 As Integer = 2
        Public Const NUM_3 As Integer = 3
        Public Const NUM_4 As Integer = 4
        Public Const NUM_5 As Integer = 5
        Public Const NUM_10 As Integer = 10
        Public Const NUM_11 As Integer = 11

        ''' <summary>
        ''' The private constructor blocks instances.
        ''' </summary>
        Private Sub New()
        End Sub
    End Class

End Namespace

Namespace Global.Evdadex.Operation

    ''' <summary>
    ''' 工事区分（端数調整の対象）
    ''' </summary>
    Public Enum WorkKbnEnum
        ''' <summary>2:端数調整 "12"</summary>
        Katei = 2
        ''' <summary>3:端数調整 "13"</summary>
        Suidou = 3
    End Enum

    ''' <summary>
    ''' 端数処理の桁（OriginalFunctions.RO の桁：3 = 小数第3位を四捨五入）
    ''' </summary>
    Public Enum MidpointRoundingSettings
        ''' <summary>小数第3位を四捨五入（小数第2位まで）</summary>
        R3_ROUND_OFF_AFTER_DECIMAL = 3
    End Enum

End Namespace

Namespace Global.Evdadex.Operation.Common

    ''' <summary>
    ''' 帳票の集計キー
    ''' </summary>
    Public NotInheritable Class Report

        ''' <summary>
        ''' The private constructor blocks instances; Report only groups the nested key class.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' 直接工事費（書面工事）の集計キー（CommonDocumentPrint の直接工事費ハッシュテーブルのキー）
        ''' </summary>
        Public NotInheritable Class HumenKouji
            ''' <summary>直接工事費計</summary>
            Public Const Total As String = "00"
            ''' <summary>直接仮設費計</summary>
            Public Const TemporaryTotal As String = "01"
            ''' <summary>アスベスト処理費</summary>
            Public Const Asbestos As String = "02"
            ''' <summary>労務費割増</summary>
            Public Const LaborCost As String = "03"
            ''' <summary>仮設費</summary>
            Public Const TemporaryCost As String = "04"
            ''' <summary>運賃</summary>
            Public Const Fare As String = "05"
            ''' <summary>外注経費</summary>
            Public Const Outsourcing As String = "06"
            ''' <summary>安全訓練</summary>
            Public Const SecurityPractice As String = "07"
            ''' <summary>機械損料</summary>
            Public Const OperatingRate As String = "08"
            ''' <summary>機械運賃</summary>
            Public Const OperationFare As String = "09"
            ''' <summary>台あたり費</summary>
            Public Const PerUnitCost As String = "10"
            ''' <summary>運転日当</summary>
            Public Const DriveCost As String = "11"

            ''' <summary>
            ''' The private constructor blocks instances; the keys are two-digit zero-padded strings
            ''' from "00" to "11".
            ''' </summary>
            Private Sub New()
            End Sub
        End Class

    End Class

End Namespace

Namespace Global.Evdadex.Common.Constants

    ''' <summary>
    ''' 工区・費目の定数
    ''' </summary>
    Public Module Common
        ''' <summary>工区コード（"00" は合計）</summary>
        Public Const C_STR_ZERO As String = "00"
        ''' <summary>
        ''' These are zero-padded two-digit strings from "01" to "10", matching each name's number.
        ''' </summary>
        Public Const C_STR_ONE As String = "01"
        Public Const C_STR_TWO As String = "02"
        Public Const C_STR_THREE As String = "03"
        Public Const C_STR_FOUR As String = "04"
        Public Const C_STR_FIVE As String = "05"
        Public Const C_STR_SIX As String = "06"
        Public Const C_STR_SEVEN As String = "07"
        Public Const C_STR_EIGHT As String = "08"
        Public Const C_STR_NINE As String = "09"
        Public Const C_STR_TEN As String = "10"
        ''' <summary>費目コード</summary>
        Public Const C_STR_E As String = "E"
        ''' <summary>
        ''' This is the second expense code, alongside "E".
        ''' </summary>
        Public Const C_STR_F As String = "F"
        ''' <summary>工区数</summary>
        Public Const C_AREA_COUNT_1 As Integer = 1
        ''' <summary>
        ''' Each count constant equals the number in its own name, from 1 to 10.
        ''' </summary>
        Public Const C_AREA_COUNT_2 As Integer = 2
        Public Const C_AREA_COUNT_3 As Integer = 3
        Public Const C_AREA_COUNT_4 As Integer = 4
        Public Const C_AREA_COUNT_5 As Integer = 5
        Public Const C_AREA_COUNT_6 As Integer = 6
        Public Const C_AREA_COUNT_7 As Integer = 7
        Public Const C_AREA_COUNT_8 As Integer = 8
        Public Const C_AREA_COUNT_9 As Integer = 9
        Public Const C_AREA_COUNT_10 As Integer = 10
    End Module

End Namespace
