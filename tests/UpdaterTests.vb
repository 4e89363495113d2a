Imports Evdadex.Common.Forms
Imports Evdadex.Systems.Updater.Security
Imports Xunit

''' <summary>
''' Part 002 (Evdadex.Systems.Updater) run as its users run it: EvdadexSystemsUpdater.exe ACCOUNT c|u,
''' behind its sign-in, on SQLite files made from the shipped schema.
''' </summary>
Public Class UpdaterTests

    Private Const Updater As String = "EvdadexSystemsUpdater.exe"

    ''' <summary>
    ''' Unlike UpdaterScreenTests, nothing here changes the current directory, since every run goes
    ''' through RunProgram in the test folder.
    ''' </summary>
    Public Sub New()
        MakeDatabase("local")
        MakeDatabase("update")
        MakeDatabase("cloud")
        Execute("local", "Insert Into ma_user (account_id, password, user_name, account_permissions, contract_id, license_number) Values ('u1', 'pw', 'User 1', '1', 'C01', 'L01')")
    End Sub

    <Fact>
    Public Sub CheckAnswersTwoForAChangedMasterOnlyAfterSignIn()
        ' Cloud records a master update for ma_unit that local does not have.
        Execute("cloud", "Insert Into ma_update_management (master_name, master_id, master_update) Values ('単位', 'ma_unit', '2026-01-01 00:00:00')")

        ' An account that sign-in does not know exits 0 without checking, so 0 alone does not mean
        ' "no difference"; u1 then gets 2 for the same data.
        Assert.Equal(0, RunProgram(Updater, "nobody", "c"))
        Assert.Equal(2, RunProgram(Updater, "u1", "c"))
    End Sub

    ''' <summary>The exit code that c leaves for each kind of difference between the local and the cloud tables.</summary>
    <Theory>
    <InlineData(False, False, False, 0)>
    <InlineData(False, True, False, 1)>
    <InlineData(True, False, False, 2)>
    <InlineData(True, True, False, 3)>
    <InlineData(False, False, True, 5)>
    <InlineData(True, False, True, 6)>
    <InlineData(False, True, True, 7)>
    <InlineData(True, True, True, 8)>
    Public Sub CheckExitCodeTable(deleted As Boolean, system As Boolean, alter As Boolean, expected As Integer)
        ' Both sides record a deletion for ma_unit, with cloud's dates one month later than
        ' local's.
        If deleted Then
            Execute("local", "Insert Into ma_delete_management (master_name, master_id, create_date, update_date) Values ('単位', 'ma_unit', '2026-01-01 00:00:00', '2026-01-01 00:00:00')")
            Execute("cloud", "Insert Into ma_delete_management (master_name, master_id, create_date, update_date) Values ('単位', 'ma_unit', '2026-02-01 00:00:00', '2026-02-01 00:00:00')")
        End If
        If system Then
            Execute("cloud", "Insert Into ma_pg_version_manager (management_id, program_name, module_name, version, program_division, version_update_flg) Values (1, '更新', 'EvdadexSystemsUpdater.exe', '9.9.9.9', '1', '0')")
        End If
        ' Cloud has a change definition that local has not recorded.
        If alter Then
            Execute("cloud", "Insert Into ma_various_alter_manager (management_id, definition_date, definition_type, file_name) Values (1, '2026/01/01', 'Sql', 'a.sql')")
        End If

        ' The codes are not sums: deleted alone gives 2 and alter alone 5, yet both give 6; system
        ' alone gives 1, and with alter 7.
        Assert.Equal(expected, RunProgram(Updater, "u1", "c"))
    End Sub

    <Fact>
    Public Sub UpdateRecordsTheVersionOfEachFlaggedModuleThatMatchesTheCloud()
        ' Reading the built updater's file version makes the first cloud row match the file on
        ' disk exactly.
        Dim fileVersion As String = FileVersionInfo.GetVersionInfo(IO.Path.Combine(BinDirectory, Updater)).FileVersion
        Execute("cloud", "Insert Into ma_pg_version_manager (management_id, program_name, module_name, version, program_division, version_update_flg) Values (1, '更新', 'EvdadexSystemsUpdater.exe', @p0, '1', '0')", fileVersion)
        Execute("cloud", "Insert Into ma_pg_version_manager (management_id, program_name, module_name, version, program_division, version_update_flg) Values (2, '帳票', 'EvdadexDocumentPrint.exe', '9.9.9.9', '1', '0')")
        Execute("local", "Insert Into ma_pg_version_manager (management_id, program_name, module_name, version, program_division, version_update_flg) Values (1, '更新', 'EvdadexSystemsUpdater.exe', '0.0.0.1', '1', '1')")
        Execute("local", "Insert Into ma_pg_version_manager (management_id, program_name, module_name, version, program_division, version_update_flg) Values (2, '帳票', 'EvdadexDocumentPrint.exe', '0.0.0.1', '1', '1')")

        Assert.Equal(0, RunProgram(Updater, "u1", "u"))

        Dim rows = Query("local", "Select version, version_update_flg From ma_pg_version_manager Order By management_id")
        ' The module whose file matches the cloud takes the cloud's version and has its flag
        ' cleared.
        Assert.Equal(fileVersion, rows.Rows(0)("version"))
        Assert.Equal("0", rows.Rows(0)("version_update_flg"))
        ' The file on disk is not the cloud's version: the flag is cleared, the version stays.
        Assert.Equal("0.0.0.1", rows.Rows(1)("version"))
        Assert.Equal("0", rows.Rows(1)("version_update_flg"))
    End Sub

    ''' <summary>Screen mode: an account that the lookup does not find opens the sign-in dialog, and what the person types there decides.</summary>
    <Theory>
    <InlineData("pw", True)>
    <InlineData("bad", False)>
    Public Sub ScreenSignInFallsBackToTheDialog(password As String, expected As Boolean)
        ' Collects the titles of modal windows other than the sign-in dialog.
        Dim messages As New List(Of String)
        Dim signedIn As Boolean
        ' A Windows Forms timer ticks through the thread's message loop, which keeps running while
        ' Authenticate shows its dialog modally, so the handler can fill in the dialog.
        Using timer As New Windows.Forms.Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       For Each form As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                           Dim login = TryCast(form, LoginForm)
                                           ' Filling a dialog only while its account box is empty
                                           ' keeps a dialog from being filled and clicked again on
                                           ' every tick.
                                           If login IsNot Nothing AndAlso login.AccountTextBox.Text = "" Then
                                               login.AccountTextBox.Text = "u1"
                                               login.PasswordTextBox.Text = password
                                               ' BeginInvoke posts the click, so the tick handler
                                               ' returns before the sign-in runs and any message it
                                               ' opens is seen on a later tick.
                                               login.BeginInvoke(New Action(AddressOf login.LoginButton.PerformClick))
                                           ElseIf login Is Nothing AndAlso form.Modal Then
                                               messages.Add(form.Text)
                                               form.Close()
                                           End If
                                       Next
                                   End Sub
            timer.Start()
            ' "nobody" has no ma_user row, which makes Authenticate open the dialog.
            signedIn = New Authenticator().Authenticate(GetType(LoginForm), "nobody")
        End Using

        Assert.Equal(expected, signedIn)
        If expected Then
            ' On success the thread principal is a UserPrincipal carrying u1's license_number from
            ' ma_user.
            Assert.Equal("L01", CType(Threading.Thread.CurrentPrincipal, UserPrincipal).LicenseNumber)
        Else
            ' A wrong password leaves exactly one other modal window, titled ログイン.
            Assert.Equal({"ログイン"}, messages)
        End If
    End Sub

End Class
