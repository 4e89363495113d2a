' Stand-in for the maker's framework Tortalix.Standard (not the real library): Logging.Logger.
' A plain text log: one file a day, logs\yyyyMMdd.log beside the executable. A Module, because
' some callers write WriteError(ex) unqualified under Imports Tortalix.Standard.Logging.
Imports System.IO
Imports System.Text
Imports Tortalix.Standard.Data

Namespace Tortalix.Standard.Logging

    Public Module Logger

        Private ReadOnly _lock As New Object

        ''' <summary>ログファイルを置くフォルダ (実行ファイルのフォルダの logs).</summary>
        Private ReadOnly Property LogDirectory As String
            Get
                Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "logs")
            End Get
        End Property

        ''' <summary>エラーメッセージを書き込みます.</summary>
        Public Sub WriteError(message As String)
            Write("ERROR", message)
        End Sub

        ''' <summary>例外を書き込みます.</summary>
        Public Sub WriteError(ex As Exception)
            Write("ERROR", ExceptionText(ex))
        End Sub

        ''' <summary>メッセージと例外を書き込みます.</summary>
        Public Sub WriteError(message As String, ex As Exception)
            Write("ERROR", message & Environment.NewLine & ExceptionText(ex))
        End Sub

        ''' <summary>例外と、失敗したコマンド (SQL とパラメータ) を書き込みます.</summary>
        Public Sub WriteError(ex As Exception, command As DatabaseCommand)
            Write("ERROR", ExceptionText(ex) & Environment.NewLine & DescribeCommand(command))
        End Sub

        ''' <summary>利用者の操作を書き込みます.</summary>
        Public Sub WriteUserOperation(message As String, detail As String)
            Write("USER", If(String.IsNullOrEmpty(detail), message, message & " " & detail))
        End Sub

        ''' <summary>情報を書き込みます (DataOperator.IsRecordToLog の実行記録など).</summary>
        Friend Sub WriteInformation(message As String)
            Write("INFO", message)
        End Sub

        ''' <summary>コマンドの記録用テキスト.</summary>
        Friend Function DescribeCommand(command As DatabaseCommand) As String
            If command Is Nothing Then
                Return "(command: Nothing)"
            End If
            Dim text As New StringBuilder
            text.Append("SQL: ").Append(command.CommandText)
            For Each parameter As DatabaseParameter In command.Parameters
                text.Append(Environment.NewLine).Append("  ").Append(parameter.ParameterName).Append(" = ")
                If parameter.Value Is Nothing Then
                    text.Append("Nothing")
                ElseIf TypeOf parameter.Value Is DBNull Then
                    text.Append("DBNull")
                Else
                    text.Append("'").Append(parameter.Value.ToString()).Append("'")
                End If
            Next
            Return text.ToString()
        End Function

        Private Function ExceptionText(ex As Exception) As String
            If ex Is Nothing Then
                Return "(exception: Nothing)"
            End If
            Return ex.ToString()
        End Function

        Private Sub Write(level As String, message As String)
            Dim line As String = String.Format("{0:yyyy/MM/dd HH:mm:ss.fff} [{1}] {2}", DateTime.Now, level, message)
            SyncLock _lock
                Try
                    Directory.CreateDirectory(LogDirectory)
                    File.AppendAllText(Path.Combine(LogDirectory, DateTime.Now.ToString("yyyyMMdd") & ".log"),
                                       line & Environment.NewLine, New UTF8Encoding(False))
                Catch ex As IOException
                    ' A log that cannot be written must not stop the job: the line goes to stderr.
                    Console.Error.WriteLine(line)
                Catch ex As UnauthorizedAccessException
                    Console.Error.WriteLine(line)
                End Try
            End SyncLock
        End Sub

    End Module

End Namespace
