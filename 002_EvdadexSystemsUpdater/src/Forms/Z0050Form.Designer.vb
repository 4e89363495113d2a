Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Z0050Form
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
        Me.LogListBox = New ListBox()
        Me.ExecuteButton = New Button()
        Me.CloseButton = New Button()
        Me.SuspendLayout()
        '
        'LogListBox
        '
        Me.LogListBox.Anchor = CType((((AnchorStyles.Top Or AnchorStyles.Bottom) Or AnchorStyles.Left) Or AnchorStyles.Right), AnchorStyles)
        Me.LogListBox.HorizontalScrollbar = True
        Me.LogListBox.IntegralHeight = False
        Me.LogListBox.Location = New System.Drawing.Point(12, 12)
        Me.LogListBox.Name = "LogListBox"
        Me.LogListBox.Size = New System.Drawing.Size(560, 300)
        Me.LogListBox.TabIndex = 0
        '
        'ExecuteButton
        '
        Me.ExecuteButton.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Right), AnchorStyles)
        Me.ExecuteButton.Location = New System.Drawing.Point(396, 324)
        Me.ExecuteButton.Name = "ExecuteButton"
        Me.ExecuteButton.Size = New System.Drawing.Size(85, 28)
        Me.ExecuteButton.TabIndex = 1
        Me.ExecuteButton.Text = "実行"
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Right), AnchorStyles)
        Me.CloseButton.Location = New System.Drawing.Point(487, 324)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(85, 28)
        Me.CloseButton.TabIndex = 2
        Me.CloseButton.Text = "閉じる"
        '
        'Z0050Form
        '
        Me.ClientSize = New System.Drawing.Size(584, 382)
        Me.Controls.Add(Me.LogListBox)
        Me.Controls.Add(Me.ExecuteButton)
        Me.Controls.Add(Me.CloseButton)
        Me.Name = "Z0050Form"
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "システム更新"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LogListBox As ListBox
    Friend WithEvents ExecuteButton As Button
    Friend WithEvents CloseButton As Button

End Class
End Namespace
