' Stand-in for the maker's framework Tortalix.Standard (not the real library): the one place where
' the desktop-database (Access) SQL of the callers is turned into what SQLite reads. The given SQL
' stays as it is; only these are turned, outside string literals and quoted names:
'   ?Name / @Name placeholders  -> bound to the parameter named @Name (else the one at the same position)
'   bare ?                      -> bound to the parameter at the same position
'   Select [Distinct] Top n ... -> Select [Distinct] ... Limit n
'   Delete * From               -> Delete From
'   &                           -> ||  (Access joins strings with &)
'   a + b [+ c ...] of columns  -> AccessPlus(a, b, ...)  (Access's + joins texts and adds numbers)
'   Left(...)                   -> "Left"(...)  (Left is a keyword in SQLite)
'   Default NOW()               -> Default (datetime('now','localtime'))   (DDL)
'   Alter Table t Add Constraint k Primary Key (c) -> Create Unique Index k On t (c)   (DDL)
' and the Access functions the SQL calls (CStr, StrConv, Format, Left, Now) are SQLite functions.
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite
Imports Tortalix.Standard.Data

Namespace Tortalix.Standard.BaseClass.DataOperation

    Friend Module SqliteDialect

        Private _functionsRegistered As Boolean = False
        Private ReadOnly _registerLock As New Object

        ''' <summary>Access の関数を SQLite の関数として登録します (一度だけ).</summary>
        Friend Sub RegisterAccessFunctions()
            SyncLock _registerLock
                If _functionsRegistered Then Return
                SqliteFunction.RegisterFunction(GetType(AccessCStrFunction))
                SqliteFunction.RegisterFunction(GetType(AccessStrConvFunction))
                SqliteFunction.RegisterFunction(GetType(AccessFormatFunction))
                SqliteFunction.RegisterFunction(GetType(AccessLeftFunction))
                SqliteFunction.RegisterFunction(GetType(AccessNowFunction))
                SqliteFunction.RegisterFunction(GetType(AccessPlusFunction))
                _functionsRegistered = True
            End SyncLock
        End Sub

        ''' <summary>
        ''' DatabaseCommand を SQLite のコマンドにします (文の変換とパラメータの結び付け).
        ''' </summary>
        Friend Function CreateCommand(connection As SqliteConnection, command As DatabaseCommand) As SqliteCommand
            If command Is Nothing OrElse String.IsNullOrWhiteSpace(command.CommandText) Then
                Throw New InvalidOperationException("CommandText が設定されていません。")
            End If
            If command.CommandType <> CommandType.Text Then
                Throw New NotSupportedException("SQLite では CommandType.Text のみ実行できます。")
            End If

            Dim sqliteCommand As SqliteCommand = connection.CreateCommand()
            Dim text As New StringBuilder
            Dim placeholderIndex As Integer = 0
            Dim sql As String = command.CommandText
            Dim i As Integer = 0

            While i < sql.Length
                Dim c As Char = sql(i)
                If c = "'"c OrElse c = """"c OrElse c = "["c Then
                    ' String literal or quoted name: copied as it is.
                    Dim closing As Char = If(c = "["c, "]"c, c)
                    Dim j As Integer = i + 1
                    While j < sql.Length
                        If sql(j) = closing Then
                            If closing <> "]"c AndAlso j + 1 < sql.Length AndAlso sql(j + 1) = closing Then
                                j += 2
                                Continue While
                            End If
                            Exit While
                        End If
                        j += 1
                    End While
                    j = Math.Min(j, sql.Length - 1)
                    text.Append(sql, i, j - i + 1)
                    i = j + 1
                ElseIf (c = "?"c OrElse c = "@"c) Then
                    ' Placeholder: ?Name, @Name or a bare ?.
                    Dim j As Integer = i + 1
                    While j < sql.Length AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse sql(j) = "_"c)
                        j += 1
                    End While
                    Dim name As String = sql.Substring(i + 1, j - i - 1)
                    If c = "@"c AndAlso name.Length = 0 Then
                        text.Append(c)
                        i += 1
                        Continue While
                    End If
                    Dim parameter As DatabaseParameter = Nothing
                    If name.Length > 0 Then
                        parameter = command.Parameters.Item(name)
                    End If
                    If parameter Is Nothing AndAlso placeholderIndex < command.Parameters.Count Then
                        ' OleDb binds by position: a placeholder with no parameter of its name
                        ' (or a bare ?) takes the parameter at its own position.
                        parameter = command.Parameters(placeholderIndex)
                    End If
                    If parameter Is Nothing Then
                        Throw New InvalidOperationException(String.Format("パラメータ {0} (位置 {1}) がありません。", sql.Substring(i, j - i), placeholderIndex))
                    End If
                    Dim boundName As String = "@p" & placeholderIndex.ToString(CultureInfo.InvariantCulture)
                    sqliteCommand.Parameters.Add(ToSqliteParameter(boundName, parameter))
                    text.Append(boundName)
                    placeholderIndex += 1
                    i = j
                ElseIf c = "&"c Then
                    text.Append("||")
                    i += 1
                ElseIf Char.IsLetter(c) OrElse c = "_"c Then
                    ' A word. Left is a keyword in SQLite (Left Join): the Access function Left(...)
                    ' is called by its quoted name.
                    Dim j As Integer = i + 1
                    While j < sql.Length AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse sql(j) = "_"c)
                        j += 1
                    End While
                    Dim word As String = sql.Substring(i, j - i)
                    Dim k As Integer = j
                    While k < sql.Length AndAlso Char.IsWhiteSpace(sql(k))
                        k += 1
                    End While
                    If String.Equals(word, "Left", StringComparison.OrdinalIgnoreCase) AndAlso k < sql.Length AndAlso sql(k) = "("c Then
                        text.Append("""Left""")
                    Else
                        text.Append(word)
                    End If
                    i = j
                ElseIf c = "-"c AndAlso i + 1 < sql.Length AndAlso sql(i + 1) = "-"c Then
                    ' Line comment: copied as it is.
                    Dim j As Integer = sql.IndexOf(ControlChars.Lf, i)
                    If j < 0 Then j = sql.Length - 1
                    text.Append(sql, i, j - i + 1)
                    i = j + 1
                Else
                    text.Append(c)
                    i += 1
                End If
            End While

            sqliteCommand.CommandText = TurnStatement(text.ToString())
            sqliteCommand.CommandType = CommandType.Text
            Return sqliteCommand
        End Function

        Private ReadOnly _top As New Regex("^(\s*Select\s+(?:Distinct\s+)?)Top\s+(\d+)\s+", RegexOptions.IgnoreCase)
        Private ReadOnly _deleteAll As New Regex("^(\s*Delete)\s+\*\s+(From\b)", RegexOptions.IgnoreCase)
        Private ReadOnly _defaultNow As New Regex("\bDefault\s+Now\s*\(\s*\)", RegexOptions.IgnoreCase)
        Private ReadOnly _columnPlus As New Regex("(?<![\w.'""?@:])([A-Za-z_][\w.]*(?:\s*\+\s*[A-Za-z_][\w.]*)+)(?![\w.(])")
        Private ReadOnly _addPrimaryKey As New Regex("^\s*Alter\s+Table\s+(\S+)\s+Add\s+Constraint\s+(\S+)\s+Primary\s+Key\s*(\(.*\))\s*;?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)

        ''' <summary>文の形の違い (Top, Delete *, Default NOW(), Add Constraint Primary Key) を変換します.</summary>
        Private Function TurnStatement(sql As String) As String
            Dim m As Match = _top.Match(sql)
            If m.Success Then
                sql = m.Groups(1).Value & sql.Substring(m.Length).TrimEnd().TrimEnd(";"c) & " Limit " & m.Groups(2).Value
            End If
            sql = _deleteAll.Replace(sql, "$1 $2")
            sql = _defaultNow.Replace(sql, "Default (datetime('now','localtime'))")
            sql = _columnPlus.Replace(sql, Function(plus) "AccessPlus(" & String.Join(", ", plus.Value.Split("+"c).Select(Function(operand) operand.Trim())) & ")")
            m = _addPrimaryKey.Match(sql)
            If m.Success Then
                sql = String.Format("Create Unique Index {0} On {1} {2}", m.Groups(2).Value, m.Groups(1).Value, m.Groups(3).Value)
            End If
            Return sql
        End Function

        ''' <summary>
        ''' The value is bound with its own type (Mono.Data.Sqlite: String as text, Integer as
        ''' integer, Double as real, DateTime as yyyy-MM-dd HH:mm:ss text); SQLite then converts
        ''' it by the affinity of the column it is compared with, as the desktop database
        ''' converted a parameter to the column's type. Only these are turned: a non-text value
        ''' for a text type becomes text, a Decimal becomes a Double (Mono would bind it as text),
        ''' a date text for a date type becomes a DateTime, and an empty text for a number or
        ''' date type becomes Null.
        ''' </summary>
        Private Function ToSqliteParameter(name As String, parameter As DatabaseParameter) As SqliteParameter
            Dim value As Object = If(parameter.Value, DBNull.Value)
            Select Case parameter.DataType
                Case DbDataType.String, DbDataType.VarChar, DbDataType.Char, DbDataType.Text, DbDataType.LongVarChar
                    If Not TypeOf value Is DBNull AndAlso Not TypeOf value Is String AndAlso Not TypeOf value Is DateTime Then
                        value = Convert.ToString(value, CultureInfo.InvariantCulture)
                    End If
                Case DbDataType.DateTime, DbDataType.Timestamp
                    Dim day As DateTime
                    If TypeOf value Is String AndAlso DirectCast(value, String).Length = 0 Then
                        value = DBNull.Value
                    ElseIf TypeOf value Is String AndAlso DateTime.TryParse(DirectCast(value, String), day) Then
                        value = day
                    End If
                Case Else
                    If TypeOf value Is String AndAlso DirectCast(value, String).Length = 0 Then
                        value = DBNull.Value
                    End If
            End Select
            If TypeOf value Is Decimal Then
                value = Convert.ToDouble(value, CultureInfo.InvariantCulture)
            End If
            Dim result As New SqliteParameter(name)
            result.Value = value
            Return result
        End Function

    End Module

    ''' <summary>Access の CStr: 値を文字列にします (整数の実数は小数部なし).</summary>
    <SqliteFunction(Name:="CStr", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class AccessCStrFunction
        Inherits SqliteFunction
        Public Overrides Function Invoke(args As Object()) As Object
            If args(0) Is Nothing OrElse TypeOf args(0) Is DBNull Then Return DBNull.Value
            Return Convert.ToString(args(0), CultureInfo.InvariantCulture)
        End Function
    End Class

    ''' <summary>Access の + : Null があれば Null、すべて数値なら和、そうでなければ文字列の連結.</summary>
    <SqliteFunction(Name:="AccessPlus", Arguments:=-1, FuncType:=FunctionType.Scalar)>
    Friend Class AccessPlusFunction
        Inherits SqliteFunction
        Public Overrides Function Invoke(args As Object()) As Object
            If args.Any(Function(value) value Is Nothing OrElse TypeOf value Is DBNull) Then Return DBNull.Value
            If args.All(Function(value) TypeOf value Is Long OrElse TypeOf value Is Double) Then
                Return args.Sum(Function(value) Convert.ToDouble(value, CultureInfo.InvariantCulture))
            End If
            Return String.Concat(args.Select(Function(value) Convert.ToString(value, CultureInfo.InvariantCulture)))
        End Function
    End Class

    ''' <summary>Access の StrConv (1 大文字, 2 小文字, 3 先頭大文字, 4 全角, 8 半角, 16 カタカナ, 32 ひらがな).</summary>
    <SqliteFunction(Name:="StrConv", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class AccessStrConvFunction
        Inherits SqliteFunction
        Public Overrides Function Invoke(args As Object()) As Object
            If args(0) Is Nothing OrElse TypeOf args(0) Is DBNull Then Return DBNull.Value
            Dim text As String = Convert.ToString(args(0), CultureInfo.InvariantCulture)
            Return Strings.StrConv(text, CType(Convert.ToInt32(args(1), CultureInfo.InvariantCulture), VbStrConv), 0)
        End Function
    End Class

    ''' <summary>Access の Format: 日付は Access の書式 (m は月, n は分), 数値は数値書式.</summary>
    <SqliteFunction(Name:="Format", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class AccessFormatFunction
        Inherits SqliteFunction
        Public Overrides Function Invoke(args As Object()) As Object
            Dim value As Object = args(0)
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return DBNull.Value
            Dim pattern As String = Convert.ToString(args(1), CultureInfo.InvariantCulture)
            Dim number As Double
            If TypeOf value Is Long OrElse TypeOf value Is Double OrElse
               (TypeOf value Is String AndAlso Double.TryParse(DirectCast(value, String), NumberStyles.Float, CultureInfo.InvariantCulture, number)) Then
                Return Strings.Format(Convert.ToDouble(value, CultureInfo.InvariantCulture), pattern)
            End If
            Dim day As DateTime
            If TypeOf value Is DateTime Then
                day = DirectCast(value, DateTime)
            ElseIf Not DateTime.TryParse(Convert.ToString(value, CultureInfo.InvariantCulture), CultureInfo.InvariantCulture, DateTimeStyles.None, day) Then
                Return Convert.ToString(value, CultureInfo.InvariantCulture)
            End If
            Return day.ToString(ToDotNetDatePattern(pattern), CultureInfo.InvariantCulture)
        End Function

        ''' <summary>Access の日付書式を .NET の書式にします.</summary>
        Private Shared Function ToDotNetDatePattern(pattern As String) As String
            Dim result As New StringBuilder
            Dim afterHour As Boolean = False
            Dim i As Integer = 0
            While i < pattern.Length
                Dim c As Char = pattern(i)
                Dim run As Integer = 1
                While i + run < pattern.Length AndAlso Char.ToLowerInvariant(pattern(i + run)) = Char.ToLowerInvariant(c)
                    run += 1
                End While
                Select Case Char.ToLowerInvariant(c)
                    Case "y"c
                        result.Append(New String("y"c, run)) : afterHour = False
                    Case "d"c
                        result.Append(New String("d"c, run)) : afterHour = False
                    Case "m"c
                        result.Append(New String(If(afterHour, "m"c, "M"c), run)) : afterHour = False
                    Case "n"c
                        result.Append(New String("m"c, run)) : afterHour = False
                    Case "h"c
                        result.Append(New String("H"c, run)) : afterHour = True
                    Case "s"c
                        result.Append(New String("s"c, run))
                    Case Else
                        If Char.IsLetter(c) Then
                            result.Append("'"c).Append(c, run).Append("'"c)
                        Else
                            result.Append("\"c).Append(c)
                            run = 1
                        End If
                End Select
                i += run
            End While
            Return result.ToString()
        End Function
    End Class

    ''' <summary>Access の Left.</summary>
    <SqliteFunction(Name:="Left", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class AccessLeftFunction
        Inherits SqliteFunction
        Public Overrides Function Invoke(args As Object()) As Object
            If args(0) Is Nothing OrElse TypeOf args(0) Is DBNull Then Return DBNull.Value
            Return Strings.Left(Convert.ToString(args(0), CultureInfo.InvariantCulture), Convert.ToInt32(args(1), CultureInfo.InvariantCulture))
        End Function
    End Class

    ''' <summary>Access の Now (現在の日時).</summary>
    <SqliteFunction(Name:="Now", Arguments:=0, FuncType:=FunctionType.Scalar)>
    Friend Class AccessNowFunction
        Inherits SqliteFunction
        Public Overrides Function Invoke(args As Object()) As Object
            Return DateTime.Now
        End Function
    End Class

End Namespace
