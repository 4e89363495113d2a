Namespace Global.Evdadex.Common.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LoginForm
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.AccountLabel = New Label()
        Me.AccountTextBox = New TextBox()
        Me.PasswordLabel = New Label()
        Me.PasswordTextBox = New TextBox()
        Me.LoginButton = New Button()
        Me.CloseButton = New Button()
        Me.SuspendLayout()
        '
        'AccountLabel
        '
        Me.AccountLabel.AutoSize = True
        Me.AccountLabel.Location = New System.Drawing.Point(20, 23)
        Me.AccountLabel.Name = "AccountLabel"
        Me.AccountLabel.Text = "アカウント"
        '
        'AccountTextBox
        '
        Me.AccountTextBox.Location = New System.Drawing.Point(110, 20)
        Me.AccountTextBox.Name = "AccountTextBox"
        Me.AccountTextBox.Size = New System.Drawing.Size(180, 19)
        Me.AccountTextBox.TabIndex = 0
        '
        'PasswordLabel
        '
        Me.PasswordLabel.AutoSize = True
        Me.PasswordLabel.Location = New System.Drawing.Point(20, 55)
        Me.PasswordLabel.Name = "PasswordLabel"
        Me.PasswordLabel.Text = "パスワード"
        '
        'PasswordTextBox
        '
        Me.PasswordTextBox.Location = New System.Drawing.Point(110, 52)
        Me.PasswordTextBox.Name = "PasswordTextBox"
        Me.PasswordTextBox.Size = New System.Drawing.Size(180, 19)
        Me.PasswordTextBox.TabIndex = 1
        Me.PasswordTextBox.UseSystemPasswordChar = True
        '
        'LoginButton
        '
        Me.LoginButton.Location = New System.Drawing.Point(110, 90)
        Me.LoginButton.Name = "LoginButton"
        Me.LoginButton.Size = New System.Drawing.Size(85, 25)
        Me.LoginButton.TabIndex = 2
        Me.LoginButton.Text = "ログイン"
        '
        'CloseButton
        '
        Me.CloseButton.Location = New System.Drawing.Point(205, 90)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(85, 25)
        Me.CloseButton.TabIndex = 3
        Me.CloseButton.Text = "キャンセル"
        '
        'LoginForm
        '
        Me.AcceptButton = Me.LoginButton
        Me.CancelButton = Me.CloseButton
        Me.ClientSize = New System.Drawing.Size(314, 135)
        Me.Controls.Add(Me.AccountLabel)
        Me.Controls.Add(Me.AccountTextBox)
        Me.Controls.Add(Me.PasswordLabel)
        Me.Controls.Add(Me.PasswordTextBox)
        Me.Controls.Add(Me.LoginButton)
        Me.Controls.Add(Me.CloseButton)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LoginForm"
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "ログイン"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents AccountLabel As Label
    Friend WithEvents AccountTextBox As TextBox
    Friend WithEvents PasswordLabel As Label
    Friend WithEvents PasswordTextBox As TextBox
    Friend WithEvents LoginButton As Button
    Friend WithEvents CloseButton As Button

End Class
End Namespace
