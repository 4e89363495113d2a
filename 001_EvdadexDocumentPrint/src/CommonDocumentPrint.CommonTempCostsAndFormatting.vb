' Shared helpers for document printing. They sum temporary construction costs from a two-key
' amount table and format a decimal into a fixed-width string with optional zero fill, commas,
' sign, yen mark and decimal point. They also turn a date string into Japanese-era text, build a
' table name from a category number and a data-kind prefix, and work out a rate-based amount from
' a code master lookup. USNG calls INSPECT to turn the blanks it leaves between three-digit groups
' into commas. CalcCommonTempCosts, ChangeWareki and GetHosyohi log any exception and throw it
' again, so callers still see the failure.
Imports Tortalix.Standard
Imports Tortalix.Standard.Utilities
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Evdadex.Common
Imports Evdadex.Common.Entities
Imports Evdadex.Common.DataOperators
Imports Evdadex.Operation.OriginalFunctions
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Definition
Imports System.Globalization

Partial Public Class CommonDocumentPrint

    ''' <summary>
    ''' 仮設工事金額取得
    ''' </summary>
    ''' <param name="commonTempCost"></param>
    ''' <param name="imageUpCost"></param>
    ''' <param name="commonTemporaryConstruction"></param>
    Public Shared Function CalcCommonTempCosts(ByVal commonTempCost As Decimal, ByVal imageUpCost As Decimal, ByVal commonTemporaryConstruction As Dic3(Of String, String, Decimal)) As Decimal

        Dim kouzOrder As Decimal = 0D

        ' Only the keys of cons.Keihi are read; they pick the second key of each lookup in
        ' commonTemporaryConstruction.
        Dim cons As New DocumentPrintDefinition.KeihiList

        Try
            ' 定数定義
            ' 明細番号（工事費計）
            Const KOUJIKEI As String = "E"
            ' 明細番号（経費計）
            Const KEIHIKEI As String = "F"
            ' 合算対象とする費目キーの上限（この値未満）
            Const HIMOKU_END_KEY As String = "8"
            ' 工事費の明細項番
            Const KOUZ_ORDER_ADD_KEY As String = "07"

            Dim headings As New DocumentPrintDefinition.Himoku

            ' 合算用
            Dim tmpKouzOrder As Decimal = 0D

            ' The outer loop takes the first lookup key from the pairs in headings.n, and the
            ' inner loop takes the second key from the Keihi keys.
            For Each codeKeyPair As KeyValuePair(Of String, String) In headings.n

                '「工事費計(E)」「経費計（F）」 は除く。
                If codeKeyPair.Key = KOUJIKEI Or codeKeyPair.Key = KEIHIKEI Then
                    Continue For
                End If

                ' Keys are compared as integers, so "1" to "7" pass and "8" or higher is skipped.
                If CInt(codeKeyPair.Key) >= CInt(HIMOKU_END_KEY) Then
                    Continue For
                End If

                ' 別表2で工事内訳書に表示する諸経費のキーに該当込みの項目を合算する
                For Each keihiKeyPair As String In cons.Keihi.Keys
                    ' "07" trimmed of its leading zero gives 7, so only Keihi keys 1 to 6 are
                    ' added. For example, key "6" is added and key "7" is not.
                    If CInt(keihiKeyPair) < CInt(KOUZ_ORDER_ADD_KEY.TrimStart("0"c)) Then
                        tmpKouzOrder += commonTemporaryConstruction(codeKeyPair.Key, keihiKeyPair)
                    End If
                Next keihiKeyPair
            Next codeKeyPair

            ' The result is the table sum plus the two amounts passed in. If no key passes the
            ' filters, the result is just commonTempCost + imageUpCost.
            kouzOrder = tmpKouzOrder + commonTempCost + imageUpCost

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

        Return kouzOrder

    End Function

    ''' <summary>
    ''' 常用対数(Log10)を返す
    ''' </summary>
    ''' <param name="X"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Log10(ByVal X As Double) As Double

        ' X of 0 gives negative infinity and negative X gives NaN. Exact powers of ten, such as
        ' 1000, give exact results.
        Return Math.Log10(X)

    End Function

    ''' <summary>
    ''' 数値を編集した文字列を返す
    ''' </summary>
    ''' <param name="AllDigit">全体桁数</param>
    ''' <param name="DecDigit">小数桁数</param>
    ''' <param name="DspDigit">全編集結果桁数</param>
    ''' <param name="EditType">置換タイプ</param>
    ''' <param name="Number">入力数値</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function USNG(ByVal AllDigit As Integer, _
                            ByVal DecDigit As Integer, _
                            ByVal DspDigit As Integer, _
                            ByVal EditType As String, _
                            ByVal Number As Decimal) As String

        ' 定数定義
        Const BUFF_LENGTH As Integer = 22

        Dim SeisuBuff As String = ""
        Dim SyosuBuff As String = ""
        Dim SignFlg As String = ""
        Dim EdNumBuff As String = ""
        Dim ZeroFlg As Boolean
        Dim KakouFlg As Boolean
        Dim WariFlg As Boolean
        Dim KakutenFlg As Boolean
        Dim LeftDigit As Integer
        Dim Output As String
        Dim PointIndex As Integer
        Dim PointString As String

        ' Each edit option is a character found anywhere in EditType: "0" zero fill, "," commas,
        ' "\" yen mark, "." decimal point. "+" shows a plus sign and "L" (either case) means
        ' left-aligned.
        ZeroFlg = InStr(EditType, "0") <> 0
        KakouFlg = InStr(EditType, ",") <> 0
        WariFlg = InStr(EditType, "\") <> 0
        KakutenFlg = InStr(EditType, ".") <> 0
        InStr(1, EditType, "L", CompareMethod.Text)
        ' LeftDigit is the number of integer digits allowed. For AllDigit 7 and DecDigit 2 it is
        ' 5.
        LeftDigit = AllDigit - DecDigit
        Output = Trim(Number) '入力数を文字列Outputへ代入
        '符号の有無をインスペクト
        If InStr(Output, "-") <> 0 Then
            SignFlg = "-"
            ' The minus sign is removed here so that only digits are split and padded. It is added
            ' back after comma insertion.
            Output = Mid(Output, 2, Len(Output) - 1)
        ElseIf InStr(EditType, "+") <> 0 Then
            SignFlg = "+"
        End If
        '小数点をインスペクト
        PointIndex = InStr(Output, ".")
        ' Number is split at "." into the integer part SeisuBuff and the fraction SyosuBuff. A
        ' number with no point keeps an empty fraction.
        If PointIndex > 0 Then
            '小数の切り出し
            PointString = Mid(Output, PointIndex + 1, Len(Output) - PointIndex)
            SyosuBuff = PointString
            '整数の切り出し
            SeisuBuff = Left(Output, PointIndex - 1)
        ElseIf PointIndex = 0 Then
            SeisuBuff = Output
            PointIndex = Len(Output)
        End If

        '桁数オーバーの場合の対応
        If Len(SeisuBuff) > LeftDigit Then
            EdNumBuff = New String("*", DspDigit)
        Else

            '小数の編集
            If DecDigit > 0 Then
                ' The fraction is padded with zeros or cut to DecDigit characters, without
                ' rounding. With DecDigit 2, "5" becomes "50" and "567" becomes "56".
                SyosuBuff = Left(SyosuBuff & New String("0", DecDigit), DecDigit)
            Else
                SyosuBuff = ""
            End If

            'ゼロ頭出し
            If ZeroFlg Then
                ' The integer part is zero-filled to LeftDigit. For LeftDigit 5, "42" becomes
                ' "00042".
                SeisuBuff =
                    Right(New String("0", LeftDigit - Len(SeisuBuff)) & SeisuBuff, LeftDigit)
            End If

            '小数点を付加
            If KakutenFlg = True Then
                ' Without "." in EditType, any decimal digits follow the integer part directly,
                ' with no point.
                SyosuBuff = "." & SyosuBuff
            End If

            'カンマを付加
            If KakouFlg = True Then
                Dim I As Integer
                Dim K As Integer
                Dim EdBuff As String
                '編集バッファの初期化
                EdBuff = New String(" ", BUFF_LENGTH)
                SeisuBuff = Right(New String(" ", BUFF_LENGTH) & SeisuBuff, BUFF_LENGTH)
                K = 0
                ' Trace for "1234": I=0..2 write 4, 3 and 2, then I=3 skips a place before writing
                ' 1, giving "1 234". Loop passes beyond the digits copy only blanks.
                For I = 0 To LeftDigit
                    '3桁なら , を入れる
                    If I Mod 3 = 0 Then
                        K = K + 1
                    End If
                    Mid(EdBuff, BUFF_LENGTH - K, 1) = _
                        Mid(SeisuBuff, BUFF_LENGTH - I, 1)
                    K = K + 1
                Next I
                ' This line only trims the buffer. That removes the leading blanks and the
                ' trailing place the loop never writes, because K starts at 1.
                SeisuBuff = Right(Trim(EdBuff), Len(Trim(EdBuff)))
                INSPECT(SeisuBuff, " ", ",")
            End If

            '符号の編集
            If SignFlg = "-" Then
                ' The sign is added before the yen mark, so a negative amount with "\" comes out
                ' as "\-1,234".
                SeisuBuff = SignFlg & SeisuBuff
            ElseIf SignFlg = "+" Then
                SeisuBuff = SignFlg & SeisuBuff
            End If

            '円記号指定の場合は「\」を入れる。
            If WariFlg = True Then
                SeisuBuff = "\" & SeisuBuff
            End If

            '画面表示用データの組み立て
            EdNumBuff = SeisuBuff & SyosuBuff

            ' Full trace of USNG(7, 2, 10, ",.", 1234.5): the integer part gives "1,234" and the
            ' fraction gives ".50". That makes "1,234.50", 8 characters, which is right-aligned
            ' with two blanks to width 10. With "L" it would stay 8 characters.
            If Len(EdNumBuff) > DspDigit Then
                '編集結果が全編集結果桁数より大きい場合
                EdNumBuff = New String("*", DspDigit)
            ElseIf Len(EdNumBuff) = DspDigit Then
                '編集結果が全編集結果桁数と同じ場合はそのまま
            ElseIf InStr(1, EditType, "L", CompareMethod.Text) Then
                '左詰め指定「L」の場合はそのまま
            Else
                '編集結果が全編集結果桁数より小さい場合
                EdNumBuff = New String(" ", (DspDigit - Len(EdNumBuff))) & EdNumBuff
            End If

        End If

        Return EdNumBuff

    End Function

    ''' <summary>
    ''' 文字列中の文字列１を文字列２に置き換える
    ''' </summary>
    ''' <param name="buf">文字列１の該当文字列を格納している文字列</param>
    ''' <param name="Str1">文字列１</param>
    ''' <param name="Str2">文字列２</param>
    ''' <remarks></remarks>
    Public Shared Sub INSPECT(ByRef buf As String, _
                          ByVal Str1 As String, _
                          ByVal Str2 As String)

        Dim Index As Integer
        ' The loop runs until no Str1 is left in buf. Each pass replaces only the first match, so
        ' all matches are replaced in the end.
        Do While InStr(buf, Str1) <> 0
            Index = InStr(buf, Str1)
            '文字列２が長さ０である場合
            '該当文字列１を非表示
            '文字列２が値を持っている場合
            '該当文字列１を「文字列２」にて置き換える。
            If (Len(Str2) = 0) OrElse (Asc(Str2) = 0) Then
                buf = Left(buf, Index - 1) & _
                        Mid(buf, Index + 1, Len(buf) - Index)
            Else
                ' The Mid length is larger than the remaining text, but Mid stops at the end of
                ' the string, so everything after the match is kept.
                buf = Left(buf, Index - 1) & Str2 & _
                        Mid(buf, Index + Len(Str1), _
                        Len(buf) - (Index - Len(Str1) + 1))
            End If
        Loop

    End Sub

    ''' <summary>
    ''' 西暦から和暦への変換を行う
    ''' </summary>
    ''' <param name="seireki"></param>
    ''' <returns></returns>
    Public Shared Function ChangeWareki(ByVal seireki As String) As String

        Dim result As String = String.Empty

        Try

            ' The culture's calendar is switched to JapaneseCalendar so that "gg" prints the era
            ' name and "yy" the two-digit year within that era. Year 1 of an era prints as "01".
            Dim jpInfo As New CultureInfo("ja-JP", True)

            jpInfo.DateTimeFormat.Calendar = New JapaneseCalendar

            ' The input is parsed with the current culture's date rules. A null or unparsable
            ' string throws, and the exception is logged and thrown again.
            result = DateTime.Parse(seireki.ToString).ToString("ggyy年MM月dd日", jpInfo)

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

        Return result

    End Function

    ''' <summary>
    ''' テーブル名の取得
    ''' </summary>
    ''' <param name="category">分類(1:ヘッダー左)</param>
    ''' <returns>取得されたデータ</returns>
    Public Shared Function SetTableName(ByVal category As Integer, ByVal dataKbn As String) As String

        Dim tableName As String = String.Empty

        ' A category outside 1 to 6 leaves the template empty, so the method returns an empty
        ' string.
        Select Case category
            ' ヘッダー左(基本)のテーブル名
            Case 1
                tableName = "{0}_HEADER"
                ' 明細部のテーブル名
            Case 2
                tableName = "{0}_DETAILS"
                ' ヘッダー右のテーブル名
            Case 3
                tableName = "{0}_HEADERRIGHT"
                ' フッター右のテーブル名
            Case 4
                tableName = "{0}_FOOTERRIGHT"
                ' フッター左のテーブル名
            Case 5
                tableName = "{0}_FOOTERLEFT"
                ' 丸め前明細部のテーブル名
            Case 6
                tableName = "{0}_DETAILS_BEFORE_ROUNDING"
        End Select

        ' The template's {0} takes dataKbn. For example, category 2 with "ABC" gives
        ' "ABC_DETAILS".
        Return String.Format(tableName, dataKbn)

    End Function

    ''' <summary>
    ''' 保証研修費の取得
    ''' </summary>
    ''' <param name="entHeader">ヘッダーエンティティ</param>
    ''' <param name="generalManagementCostTargetAmount">一般管理費対象工事額</param>
    ''' <param name="contractIndemnifyRate">建退共掛金令別表第二に基づく掛金額の割合(%)</param>
    ''' <param name="contractIndemnifyName">名称</param>
    ''' <param name="databaseConnectionName">データベース接続名</param>
    ''' <returns></returns>
    Public Shared Function GetHosyohi(ByVal entHeader As DocumentPrintEntity, ByVal generalManagementCostTargetAmount As Decimal, ByRef contractIndemnifyRate As Decimal, ByRef contractIndemnifyName As String, ByVal databaseConnectionName As String) As Decimal

        Dim contractIndemnify As Decimal = 0D

        Try

            ' コードデータマスタのオペレーター
            Using codeDataMasterOperator As New CodeDataMasterDataOperator(databaseConnectionName)

                Dim resultData As DataTable = Nothing

                ' 建設退職共済(都道府県)を検索
                Dim codeDataMasterEntity As New CodeDataEntity With {.CodeId = "KJA01003"}

                ' 建退共を設定
                If Not String.IsNullOrEmpty(entHeader.Hosyo) Then

                    ' CodeKey is set only when Hosyo has a value. Otherwise the search uses the
                    ' CodeId alone.
                    codeDataMasterEntity.CodeKey = entHeader.Hosyo

                End If

                Try
                    ' コードデータマスタを検索
                    resultData = codeDataMasterOperator.GetCodeDataMasterData(codeDataMasterEntity, New String() {})

                    ' Only the first matching row is used. If no row is found, the rate and name
                    ' passed in by the caller stay as they are, and the rate is still used below.
                    If resultData IsNot Nothing AndAlso resultData.Rows.Count > 0 Then
                        ' 建退共掛金令別表第二に基づく掛金額の割合(%)を取得
                        contractIndemnifyRate = CDec(resultData.Rows(0)("item1").ToString)
                        ' 名称を取得
                        contractIndemnifyName = resultData.Rows(0)("name1").ToString
                    End If

                    ' 建退共掛金額令別表第二に基づく掛金額
                    ' 一般管理費対象工事額＊建退共掛金令別表第二に基づく掛金額の割合(%)/100
                    contractIndemnify = TC(generalManagementCostTargetAmount * (contractIndemnifyRate / 100), 1)

                Catch ex As Exception
                    ' An exception raised here is logged once in this Catch and again by the outer
                    ' Catch before it reaches the caller.
                    Logger.WriteError(ex)
                    Throw ex
                End Try

            End Using

        Catch ex As Exception
            Logger.WriteError(ex)
            Throw ex
        End Try

        Return contractIndemnify

    End Function

End Class
