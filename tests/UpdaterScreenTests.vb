Imports System.IO
Imports Evdadex.Systems.Updater.Forms
Imports Evdadex.Systems.Updater.Security
Imports Tortalix.Standard.Utilities
Imports Xunit

''' <summary>
''' The updater screen Z0050Form as "EvdadexSystemsUpdater.exe ACCOUNT 0050" opens it after sign-in:
''' its 実行 button brings the local database (and files) up to the cloud's state.
''' </summary>
Public Class UpdaterScreenTests

    ''' <summary>
    ''' Each test starts from three SQLite files made anew and one known account, u1, whose ma_user
    ''' row carries contract C01 and license L01.
    ''' </summary>
    Public Sub New()
        MakeDatabase("local")
        MakeDatabase("update")
        MakeDatabase("cloud")
        Execute("local", "Insert Into ma_user (account_id, password, user_name, account_permissions, contract_id, license_number) Values ('u1', 'pw', 'User 1', '1', 'C01', 'L01')")
        ' The relative folders "server" and "temp" below resolve against the test folder only
        ' because the current directory is set first; deleting them drops files an earlier test
        ' left, so "server" starts empty.
        Environment.CurrentDirectory = BinDirectory
        For Each folder In {"server", "temp"}
            If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Next
        Directory.CreateDirectory("server")
        ' The screen is opened only after sign-in, so u1 must be found in ma_user here; the assert
        ' stops the test before any screen if it is not.
        Assert.True(New Authenticator().BatchAuthenticate("u1"))
    End Sub

    ''' <summary>Opens the screen as the program does and presses 実行; returns the lines it showed.</summary>
    Private Shared Function PressExecute() As String()
        Dim log As String() = Nothing
        Dim dialogs = WithScreens(Sub()
                                      ' The form is built through TransferForms with the screen ID
                                      ' "0050", the same argument the program takes on its command
                                      ' line.
                                      Dim form As Z0050Form = CType(TransferForms.InitialzieMainForm(GetType(Z0050Form), "0050"), Z0050Form)
                                      form.Show()
                                      ' PerformClick raises Click on this thread, and the list box
                                      ' is read as soon as it returns.
                                      form.ExecuteButton.PerformClick()
                                      log = form.LogListBox.Items.Cast(Of String)().ToArray()
                                  End Sub)
        ' Any dialog the screen opens fails the test, so an error shown to the person cannot pass
        ' unnoticed.
        Assert.Empty(dialogs)
        Return log
    End Function

    <Fact>
    Public Sub ExecuteAppliesTheNewChangeDefinitions()
        ' The first line names local and update, and the test expects t_added with its row in
        ' exactly those two files.
        File.WriteAllText(Path.Combine("server", "a.sql"), "-- local,update" & vbLf & "Create Table t_added (id integer);" & vbLf & "Insert Into t_added Values (7);")
        File.WriteAllText(Path.Combine("server", "note.txt"), "other file")
        File.WriteAllText(Path.Combine("server", "run.bat"), "echo")
        ' One definition of each type (Sql, Other, Bat); file_name names the file placed in the
        ' server folder.
        Execute("cloud", "Insert Into ma_various_alter_manager (management_id, definition_date, definition_type, file_name) Values (1, '2026/01/01', 'Sql', 'a.sql'), (2, '2026/01/02', 'Other', 'note.txt'), (3, '2026/01/03', 'Bat', 'run.bat')")

        Dim log = PressExecute()

        ' SQLite integers come back as Int64, hence 7L rather than 7.
        Assert.Equal(7L, Query("local", "Select id From t_added").Rows(0)(0))
        Assert.Equal(7L, Query("update", "Select id From t_added").Rows(0)(0))
        ' A definition of type Other is expected to land beside the program with its contents
        ' unchanged.
        Assert.Equal("other file", File.ReadAllText(Path.Combine(BinDirectory, "note.txt")))
        Assert.Contains(log, Function(line) line.Contains("バッチファイルの定義はこのPCでは実行できません"))
        ' The .bat definition is not recorded as applied.
        Assert.Equal({1L, 2L}, Query("local", "Select management_id From ma_various_alter_manager Order By management_id").Rows.Cast(Of DataRow)().Select(Function(r) CLng(r(0))).ToArray())
    End Sub

    ''' <summary>A master taken before gets the rows changed since (by primary key); one never taken is replaced whole.</summary>
    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub ExecuteDownloadsChangedMastersAndAppliesDeletions(takenBefore As Boolean)
        ' ma_sample is not in the shipped schema, so both sides get the same table with code as
        ' its primary key.
        For Each db In {"local", "cloud"}
            Execute(db, "Create Table ma_sample (code text Primary Key, name text, update_date datetime)")
        Next
        Execute("local", "Insert Into ma_sample Values ('A', 'old', '2026-01-01 00:00:00'), ('B', 'gone', '2026-01-05 00:00:00')")
        ' Trace with takenBefore: the local mark is 2026-01-01, and cloud's A and C both have
        ' update_date 2026-02-01, so both are taken by key (A old→new, C added); B is removed only
        ' by the deletion record.
        If takenBefore Then Execute("local", "Insert Into ma_update_management (master_name, master_id, master_update) Values ('見本', 'ma_sample', '2026-01-01 00:00:00')")
        Execute("cloud", "Insert Into ma_sample Values ('A', 'new', '2026-02-01 00:00:00'), ('C', 'added', '2026-02-01 00:00:00')")
        Execute("cloud", "Insert Into ma_update_management (master_name, master_id, master_update) Values ('見本', 'ma_sample', '2026-02-01 00:00:00')")
        ' Without takenBefore the whole-table replacement already drops B, so both cases end with
        ' the same rows.
        Execute("cloud", "Insert Into ma_delete_management (master_name, master_id, create_date, update_date) Values ('見本', 'ma_sample', '2026-01-05 00:00:00', '2026-02-01 00:00:00')")

        PressExecute()

        Dim rows = Query("local", "Select code, name From ma_sample Order By code").Rows.Cast(Of DataRow)().Select(Function(r) r(0) & "=" & r(1)).ToArray()
        Assert.Equal({"A=new", "C=added"}, rows)
        ' Check mode then exits 0, the code UpdaterTests expects when nothing differs between
        ' local and cloud.
        Assert.Equal(0, RunProgram("EvdadexSystemsUpdater.exe", "u1", "c"))
    End Sub

    <Fact>
    Public Sub ExecuteMarksModulesWhoseVersionDiffersFromTheCloud()
        Execute("cloud", "Insert Into ma_pg_version_manager (management_id, program_name, module_name, version, program_division, version_update_flg) Values (1, '更新', 'EvdadexSystemsUpdater.exe', '2.0.0.0', '1', '0'), (2, '帳票', 'EvdadexDocumentPrint.exe', '1.0.0.0', '1', '0')")
        Execute("local", "Insert Into ma_pg_version_manager (management_id, program_name, module_name, version, program_division, version_update_flg) Values (1, '更新', 'EvdadexSystemsUpdater.exe', '1.0.0.0', '1', '0')")

        PressExecute()

        ' Both rows end flagged 1: the differing version is marked, and the module that local
        ' lacked is added with the flag already set.
        Dim rows = Query("local", "Select module_name, version_update_flg From ma_pg_version_manager Order By module_name").Rows.Cast(Of DataRow)().Select(Function(r) r(0) & "=" & r(1)).ToArray()
        Assert.Equal({"EvdadexDocumentPrint.exe=1", "EvdadexSystemsUpdater.exe=1"}, rows)
    End Sub

End Class
