' Writes a user-operation log entry when a form built on this base opens and when it closes, and
' marks the status bar while running in a verification environment. The closing entry is skipped
' while IsReStart is true, so a derived form must set it before closing for a restart.
Imports System.ComponentModel
Imports Tortalix.Standard.Logging
Imports Evdadex.Common

Namespace Forms

    Partial Public Class ApplicationBaseForm
        Inherits Tortalix.Standard.BaseClass.Forms.ApplicationForm

        ''' <summary>
        ''' Starts as False, so closing is logged unless a subclass sets the flag first.
        ''' </summary>
        Private _isReStart As Boolean = False

        Protected Property IsReStart() As Boolean
            Get
                Return _isReStart
            End Get
            Set(value As Boolean)
                _isReStart = value
            End Set
        End Property

        ''' <summary>
        ''' 起動する場合
        ''' </summary>
        ''' <param name="sender">送り元コンポーネント</param>
        ''' <param name="e">イベントパラメータ</param>
        Private Sub ApplicationBaseForm_Load(sender As Object, e As EventArgs) Handles Me.Load
            ' Skips logging and the status label while the form is shown in the designer.
            If Not Me.DesignMode Then
                'ログを書き込みを行う
                Logger.WriteUserOperation(String.Format("フォームを起動しました。ID:{0} Title:{1} :", Me.Name, Me.Text), "")
                If EvdadexEnvironment.IsVerifyEnvionment Then
                    ' Shows users that the application is running in the verification environment.
                    SupportMessageToolStripStatusLabel.Text = "(検証)"
                End If
            End If
        End Sub

        ''' <summary>
        ''' 終了する場合
        ''' </summary>
        ''' <param name="sender">送り元コンポーネント</param>
        ''' <param name="e">イベントパラメータ</param>
        Private Sub ApplicationBaseForm_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
            '再起動の場合、ログを残さない
            If Not Me.DesignMode AndAlso Not _isReStart Then
                'ログを書き込みを行う
                Logger.WriteUserOperation(String.Format("フォームを終了しました。ID:{0} Title:{1}", Me.Name, Me.Text), "")
            End If
        End Sub

    End Class

End Namespace
