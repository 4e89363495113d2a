Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Systems.Updater.Security

Namespace Global.Evdadex.Common.Forms

    ''' <summary>
    ''' ログイン画面
    ''' </summary>
    ''' <remarks>認証に成功した場合、アカウント情報(LoginEntity)を TransferData に設定して OK で閉じる</remarks>
    Public Class LoginForm

        ''' <summary>
        ''' ログインボタンクリック
        ''' </summary>
        Private Sub LoginButton_Click(sender As Object, e As EventArgs) Handles LoginButton.Click
            ' Any exception during authentication is logged, shown on the error screen and ends
            ' the dialog with Abort, so the caller never receives OK after a failure.
            Try
                ' The entity carries the typed account and password into GetAccountInformation. On
                ' success this same object is the one stored in TransferData.
                Dim entity As New Authenticator.LoginEntity With {.Account = AccountTextBox.Text, .Password = PasswordTextBox.Text}
                ' Only Ok grants login. PasswordMismatch gets its own message, and every other
                ' result is treated as an unregistered account.
                Select Case New Authenticator().GetAccountInformation(AccountTextBox.Text, entity)
                    Case Authenticator.AuthenticatorResults.Ok
                        ' After ShowDialog returns OK, the caller reads the authenticated entity
                        ' from TransferData.
                        MyBase.TransferData = entity
                        Me.DialogResult = DialogResult.OK
                    Case Authenticator.AuthenticatorResults.PasswordMismatch
                        MessageBox.Show("パスワードが一致しません。", "ログイン", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ' Abort, not Cancel, lets the caller tell a failed attempt apart from the
                        ' user closing the form.
                        Me.DialogResult = DialogResult.Abort
                    Case Else
                        MessageBox.Show("アカウントが登録されていません。", "ログイン", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Me.DialogResult = DialogResult.Abort
                End Select
            Catch ex As Exception
                Logger.WriteError(ex)
                ExceptionScreen.Display(ex)
                Me.DialogResult = DialogResult.Abort
            End Try
        End Sub

        ''' <summary>
        ''' キャンセルボタンクリック
        ''' </summary>
        Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
            ' Cancel marks a deliberate close, as opposed to Abort, which follows failed logins.
            Me.DialogResult = DialogResult.Cancel
        End Sub

    End Class

End Namespace
