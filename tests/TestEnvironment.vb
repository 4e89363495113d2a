Imports System.IO
Imports Mono.Data.Sqlite
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: the SQLite files that the programs' App.config names (made anew from the
''' shipped schema in database/), and a run of a program as its users start it.
''' </summary>
Public Module TestEnvironment

    ''' <summary>The folder of the test assembly; both programs are copied here by the build.</summary>
    Public ReadOnly Property BinDirectory As String = AppDomain.CurrentDomain.BaseDirectory

    ''' <summary>Makes the SQLite file NAME.db beside the programs from database/NAME.sql (copied beside the tests by the build).</summary>
    Public Sub MakeDatabase(name As String)
        Dim file As String = Path.Combine(BinDirectory, name & ".db")
        SqliteConnection.ClearAllPools()
        IO.File.Delete(file)
        Execute(name, IO.File.ReadAllText(Path.Combine(BinDirectory, "database", name & ".sql")))
    End Sub

    ''' <summary>Runs SQL on NAME.db; parameters are given as @p0, @p1 ...</summary>
    Public Sub Execute(name As String, sql As String, ParamArray values As Object())
        Using con As New SqliteConnection("Data Source=" & Path.Combine(BinDirectory, name & ".db"))
            con.Open()
            Using cmd As New SqliteCommand(sql, con)
                For i As Integer = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, values(i))
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Public Function Query(name As String, sql As String, ParamArray values As Object()) As DataTable
        Using con As New SqliteConnection("Data Source=" & Path.Combine(BinDirectory, name & ".db"))
            con.Open()
            Using cmd As New SqliteCommand(sql, con)
                For i As Integer = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, values(i))
                Next
                Dim table As New DataTable
                Using reader = cmd.ExecuteReader()
                    table.Load(reader)
                End Using
                Return table
            End Using
        End Using
    End Function

    ''' <summary>Starts EXE (in the test folder) under Mono with ARGS as a person would, and returns its exit code.</summary>
    Public Function RunProgram(exe As String, ParamArray args As String()) As Integer
        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(BinDirectory, exe) & """ " & String.Join(" ", args)) With {
            .WorkingDirectory = BinDirectory, .UseShellExecute = False}
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Using p As Process = Process.Start(info)
            If Not p.WaitForExit(120000) Then
                p.Kill()
                Throw New TimeoutException(exe & " " & String.Join(" ", args))
            End If
            Return p.ExitCode
        End Using
    End Function

End Module
