Option Strict On
Option Explicit On

Imports Evdadex.Systems.Updater.Security
Imports Evdadex.Common.Forms
Imports Evdadex.DocumentPrint.Forms
Imports Evdadex.DocumentPrint.Batch

Imports Tortalix.Standard
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Tortalix.Standard.BaseClass.Batch

Namespace My
Partial Friend Class MyApplication

    <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
    Public Sub New()
        MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
        Me.IsSingleInstance = False
        Me.EnableVisualStyles = True
        Me.SaveMySettingsOnExit = True
        Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
    End Sub

    <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
    Protected Overrides Sub OnCreateMainForm()
        Me.MainForm = New Global.Evdadex.Systems.Updater.Forms.ApplicationBaseForm
    End Sub

#Region "コントローラプロパティ"

    ''' <summary>
    ''' 二重起動チェック
    ''' </summary>
    ''' <remarks></remarks>
    Private _dupulicateCheck As Boolean = True

    ''' <summary>
    ''' 権限認証するか？
    ''' </summary>
    ''' <remarks></remarks>
    Private _isAuthenticationFlag As Boolean = True

    ''' <summary>
    ''' 認証フォームのタイプ
    ''' </summary>
    ''' <remarks></remarks>
    Private _authenticationFormType As Type = GetType(LoginForm)

    ''' <summary>
    ''' 起動するのがフォームか？
    ''' </summary>
    ''' <remarks></remarks>
    Private _isGuiApplication As Boolean = True

    ''' <summary>
    ''' 初期表示するバッチ
    ''' </summary>
    ''' <remarks></remarks>
    Private _mainBatchType As Type = GetType(DocumentPrintBatch)

    ''' <summary>
    ''' 初期処理を行うフォーム
    ''' </summary>
    ''' <remarks></remarks>
    Private _mainFormType As Type = GetType(C0190Form)

#End Region

#Region "初期処理"
    ''' <summary>
    ''' 初期処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MyApplication_Startup(sender As Object, e As Global.Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
        Try
            If _dupulicateCheck = True Then
                Dim processes As Process() = Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)

                Dim myId As Integer = Process.GetCurrentProcess.Id

                'GetCurrentProcess によって取得される Process を除外する
                processes = processes.Where(Function(process) process.Id <> myId).ToArray

                If processes.Length > 0 Then
                    '既存インスタンスのウィンドウをアクティブにする
                    AppActivate(processes(0).Id)
                    'アプリケーションを終了する
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            '=================================================
            'コマンドラインパラメータチェック
            '=================================================
            Dim args As String() = CommonFunctions.GetCommandLineParameter()
            If IsCommandLineParameterCount(args) = False Then
                Logger.WriteError("パラメータが不足しています。")
                If _isGuiApplication Then
                    System.Windows.Forms.MessageBox.Show("パラメータが不足しています。", "パラメータ不足", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                End If
                e.Cancel = True
                Exit Sub
            End If

            '=================================================
            '権限チェック
            '=================================================
            If _isAuthenticationFlag = True Then
                Dim authenticator As New Authenticator
                Dim ret As Boolean = True
                If _isGuiApplication = True Then
                    If args Is Nothing Then
                        ret = authenticator.Authenticate(_authenticationFormType, "")
                    Else
                        ret = authenticator.Authenticate(_authenticationFormType, args(CInt(ParameterNumbers.AccountId)))
                    End If
                Else
                    ret = authenticator.BatchAuthenticate(args(CInt(ParameterNumbers.AccountId)))
                End If

                If ret = False Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            '=================================================
            '初期処理を行いメインフォーム表示
            '=================================================
            If _isGuiApplication = True Then
                If _mainFormType Is Nothing Then
                    e.Cancel = True
                Else
                    MainForm = TransferForms.InitialzieMainForm(_mainFormType, SetFormInitalizeData(args))
                End If
                '=================================================
                'バッチ起動
                '=================================================
            Else
                Dim batch As ApplicationBatch = DirectCast(Activator.CreateInstance(_mainBatchType), ApplicationBatch)
                batch.Start()
                e.Cancel = True
            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            If _isGuiApplication = True Then
                '例外画面表示
                ExceptionScreen.Display(ex)
            End If
            e.Cancel = True
        End Try
    End Sub

    ''' <summary>
    ''' コマンドパラメータの必要数の存在チェック
    ''' </summary>
    ''' <param name="args"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function IsCommandLineParameterCount(ByVal args() As String) As Boolean

        Dim result As Boolean = False
        If args Is Nothing Then Return result

        Try

            If args.Count = CInt(ParameterNumbers.RequiredMinimumNumber) Then
                result = True

                Select Case args(CInt(ParameterNumbers.DocumentId))
                    Case "c0080form"
                        Me._mainFormType = GetType(C0080Form)
                    Case "NONE"
                    Case Else
                        Me._isGuiApplication = False
                End Select
            End If
        Catch ex As Exception
            Throw ex
        End Try

        Return result

    End Function


    ''' <summary>
    ''' 未ハンドルの例外発生時
    ''' </summary>
    ''' <paramname="sender">[in]エラー発生オブジェクト</param>
    ''' <paramname="e">[in]例外引数</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub MyApplication_UnhandledException(sender As Object,
                                                 e As Global.Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException

        Try
            Logger.WriteError("未ハンドルの例外が発生しました。", e.Exception)
            If _isGuiApplication = True Then
                ExceptionScreen.Display(e.Exception)
            End If
        Catch ex As Exception
            'ここでの例外はメッセージ無しで終了
        End Try
        e.ExitApplication = True
    End Sub

    ''' <summary>
    ''' 初期処理クラスにデータ設定
    ''' </summary>
    ''' <param name="args"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetFormInitalizeData(ByVal args() As String) As Evdadex.DocumentPrint.Entities.DocumentPrintEntity
        Try
            Dim entity As New Evdadex.DocumentPrint.Entities.DocumentPrintEntity With {
                .LicenseNumber = CType(My.User.CurrentPrincipal, UserPrincipal).LicenseNumber,
                .WorkKubun = args(CInt(ParameterNumbers.WorkDivision)),
                .TypeNbr = args(CInt(ParameterNumbers.TypeNbr)),
                .ConstructionNumber = args(CInt(ParameterNumbers.WorkNumber)),
                .ExpensesAppliedYears = CInt(args(CInt(ParameterNumbers.BreakDownId)))}
            Return entity
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' パラメータ設定区分
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum ParameterNumbers
        ''' <summary>
        ''' パラメータ最低数
        ''' </summary>
        ''' <remarks></remarks>
        RequiredMinimumNumber = 6
        ''' <summary>
        ''' アカウントID
        ''' </summary>
        ''' <remarks></remarks>
        AccountId = 0
        ''' <summary>
        ''' 作業区分
        ''' </summary>
        ''' <remarks></remarks>
        WorkDivision = 1
        ''' <summary>
        ''' 機種
        ''' </summary>
        ''' <remarks></remarks>
        TypeNbr = 2
        ''' <summary>
        ''' 工事NO
        ''' </summary>
        ''' <remarks></remarks>
        WorkNumber = 3
        ''' <summary>
        ''' 書類種別
        ''' </summary>
        ''' <remarks></remarks>
        DocumentId = 4
        ''' <summary>
        ''' 内訳書種類
        ''' </summary>
        ''' <remarks></remarks>
        BreakDownId = 5
    End Enum

#End Region
End Class
End Namespace
