' Startup logic decides whether the process runs as a login-protected form application or as a
' headless batch, based on its command-line parameters. The Startup handler can refuse a second
' instance, requires at least two parameters and uses the second to choose GUI or batch mode. It
' then authenticates the account named in the first parameter. After that it either assigns
' MainForm or runs the batch class and cancels startup so no form opens. The mode stored in
' _isGuiApplication is later read by the catch block and by the UnhandledException handler to
' decide whether an error screen is shown.
Imports System.Runtime.CompilerServices
Imports Tortalix.Standard
Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.BaseClass.Batch
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities

Namespace My

    ''' <summary>
    '''  MyApplicationクラス
    ''' </summary>
    Partial Class MyApplication

        ''' <summary>
        ''' パラメータ
        ''' </summary>
        Private Enum ParameterNumbers
            ''' <summary>必須のパラメータの個数</summary>
            RequiredMinimumNumber = 2
            ''' <summary>アカウントID</summary>
            AccountId = 0
            ''' <summary>処理を実行する画面コード</summary>
            ParameterCode = 1
        End Enum

        ''' <summary>
        ''' 二重起動チェック
        ''' </summary>
        Private _dupulicateCheck As Boolean = False

        ''' <summary>
        ''' 認証を行うかどうか
        ''' </summary>
        Private _isAuthenticationFlag As Boolean = True

        ''' <summary>
        ''' 認証に使用する画面型情報
        ''' </summary>
        Private _authenticationFormType As Type = GetType(Evdadex.Common.Forms.LoginForm)

        ''' <summary>
        ''' GUI画面を表示するアプリケーションか
        ''' </summary>
        Private _isGuiApplication As Boolean = True

        ''' <summary>
        ''' バッチクラス型
        ''' </summary>
        Private _mainBatchType As Type = GetType(Evdadex.Systems.Updater.Batch.UpdateBatch)

        ''' <summary>
        ''' メイン画面型情報
        ''' </summary>
        Private _mainFormType As Type = GetType(Evdadex.Systems.Updater.Forms.Z0050Form)

        ''' <summary>
        ''' アプリケーション開始時イベント
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            Try
                '二重起動チェック
                If _dupulicateCheck Then
                    Dim thisProcess As Process() =
                        Process.GetProcessesByName(Process.GetCurrentProcess().ProcessName)
                    Dim thisProcessId As Integer = Process.GetCurrentProcess().Id
                    ' Processes with the same name include this one, so its own Id is removed; any
                    ' remaining entry means another instance is already running.
                    thisProcess = thisProcess.Where(Function(process) process.Id <> thisProcessId).ToArray()
                    If thisProcess.Length > 0 Then
                        AppActivate(thisProcess(0).Id)
                        ' Cancelling Startup ends the new process after the existing instance has
                        ' been brought to the foreground.
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
                Dim param As String() = CommonFunctions.GetCommandLineParameter
                '実行時パラメータのチェック
                If IsCommandLineParameterCount(param) = False Then
                    Logger.WriteError("パラメータが不足しています。")
                    ' _isGuiApplication still holds its initial True here, because the mode is
                    ' only derived from the parameters after they pass the count check, so the
                    ' dialog appears even for batch invocations.
                    If _isGuiApplication Then
                        MessageBox.Show("パラメータが不足しています。", "パラメータ不足", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                    '実行時パラメータエラー時の処理
                    e.Cancel = True
                    Exit Sub
                Else
                    _isGuiApplication = GetGuiModeFlag(param)
                End If

                If _isAuthenticationFlag Then
                    Dim authentication As New Evdadex.Systems.Updater.Security.Authenticator

                    Dim flag As Boolean = True

                    If _isGuiApplication Then
                        If param Is Nothing Then
                            flag = authentication.Authenticate(_authenticationFormType, "")
                        Else
                            flag = authentication.Authenticate(_authenticationFormType, param(ParameterNumbers.AccountId))
                        End If
                    Else
                        ' Batch mode authenticates without a login form, using only the account ID
                        ' from the first parameter.
                        flag = authentication.BatchAuthenticate(param(ParameterNumbers.AccountId))
                    End If

                    ' A failed login or batch authentication cancels startup, so neither the main
                    ' form nor the batch runs.
                    If flag = False Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If

                If _isGuiApplication Then
                    If _mainFormType Is Nothing Then
                        e.Cancel = True
                    Else
                        'メインフォームの初期設定
                        MainForm = Utilities.TransferForms.InitialzieMainForm(_mainFormType, param(ParameterNumbers.ParameterCode))
                    End If
                Else
                    ' The batch type is created by reflection and must derive from
                    ' ApplicationBatch; otherwise DirectCast throws and the catch below logs the
                    ' exception.
                    Dim batch As Object = Activator.CreateInstance(_mainBatchType)
                    DirectCast(batch, ApplicationBatch).Start()
                    ' Startup is cancelled after Start returns, so the application exits once the
                    ' batch finishes instead of waiting for a form.
                    e.Cancel = True
                End If

            Catch ex As Exception
                Logger.WriteError(ex)
                If _isGuiApplication Then
                    ExceptionScreen.Display(ex)
                End If
                e.Cancel = True
            End Try
        End Sub

        ''' <summary>
        ''' コマンドライン引数の数をチェックする(必須の項目は引数なければエラー)
        ''' </summary>
        ''' <returns>チェック結果</returns>
        Private Function IsCommandLineParameterCount(args As String()) As Boolean
            ' Nothing or fewer than RequiredMinimumNumber (2) entries fails: one argument returns
            ' False, while two or more return True, and extra arguments are not rejected here.
            Return If(args Is Nothing, False, If(args.Count < ParameterNumbers.RequiredMinimumNumber, False, True))
        End Function

        ''' <summary>
        ''' UnhandledException
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        Private Sub MyApplication_UnhandledException(sender As Object, e As ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            ' Logging and display sit inside a try with an empty catch so that a failure while
            ' reporting still lets ExitApplication be set and the process end.
            Try
                Logger.WriteError("未ハンドルの例外が発生しました。", e.Exception)
                If _isGuiApplication Then
                    ExceptionScreen.Display(e.Exception)
                End If
            Catch ex As Exception
            End Try
            e.ExitApplication = True
        End Sub

        ''' <summary>
        ''' guiアプリケーションかを判断
        ''' </summary>
        ''' <param name="args">起動時パラメータ</param>
        ''' <returns>
        ''' True:GUI起動
        ''' False:バッチ起動
        ''' </returns>
        Private Function GetGuiModeFlag(args As String()) As Boolean
            Dim guiFlag As Boolean = False
            Try
                ' A numeric second parameter such as "0050" selects GUI mode, while any
                ' non-numeric value such as "abc" selects batch mode.
                If IsNumeric(args(ParameterNumbers.ParameterCode)) Then
                    guiFlag = True
                Else
                    guiFlag = False
                End If
            Catch ex As Exception
                Throw
            End Try
            Return guiFlag
        End Function

    End Class

End Namespace
