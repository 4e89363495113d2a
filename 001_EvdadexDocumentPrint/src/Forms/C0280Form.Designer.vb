Imports Tortalix.Standard.BaseClass

Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class C0280Form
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
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.ReferenceButton = New System.Windows.Forms.Button()
        Me.PrintKbnGroupBox = New System.Windows.Forms.GroupBox()
        Me.PrintKbnComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        Me.HeaderPanel.SuspendLayout()
        Me.PrintKbnGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HeaderPanel.Controls.Add(Me.CloseButton)
        Me.HeaderPanel.Controls.Add(Me.PrintButton)
        Me.HeaderPanel.Controls.Add(Me.ReferenceButton)
        Me.HeaderPanel.Location = New System.Drawing.Point(0, 0)
        Me.HeaderPanel.Name = "HeaderPanel"
        Me.HeaderPanel.Size = New System.Drawing.Size(624, 45)
        Me.HeaderPanel.TabIndex = 0
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.Image = My.Resources.Resources.close
        Me.CloseButton.Location = New System.Drawing.Point(496, 3)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(125, 39)
        Me.CloseButton.TabIndex = 2
        Me.CloseButton.Text = "閉じる"
        Me.CloseButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CloseButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'PrintButton
        '
        Me.PrintButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrintButton.Image = My.Resources.Resources.print
        Me.PrintButton.Location = New System.Drawing.Point(348, 3)
        Me.PrintButton.Name = "PrintButton"
        Me.PrintButton.Size = New System.Drawing.Size(125, 39)
        Me.PrintButton.TabIndex = 1
        Me.PrintButton.Text = "印刷"
        Me.PrintButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PrintButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.PrintButton.UseVisualStyleBackColor = True
        '
        'ReferenceButton
        '
        Me.ReferenceButton.Image = My.Resources.Resources.help
        Me.ReferenceButton.Location = New System.Drawing.Point(3, 3)
        Me.ReferenceButton.Name = "ReferenceButton"
        Me.ReferenceButton.Size = New System.Drawing.Size(125, 39)
        Me.ReferenceButton.TabIndex = 0
        Me.ReferenceButton.Text = "ヘルプ"
        Me.ReferenceButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ReferenceButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ReferenceButton.UseVisualStyleBackColor = True
        '
        'PrintKbnGroupBox
        '
        Me.PrintKbnGroupBox.Controls.Add(Me.PrintKbnComboBoxEx)
        Me.PrintKbnGroupBox.Location = New System.Drawing.Point(104, 140)
        Me.PrintKbnGroupBox.Name = "PrintKbnGroupBox"
        Me.PrintKbnGroupBox.Size = New System.Drawing.Size(419, 81)
        Me.PrintKbnGroupBox.TabIndex = 1
        Me.PrintKbnGroupBox.TabStop = False
        Me.PrintKbnGroupBox.Text = "印刷区分"
        '
        'PrintKbnComboBoxEx
        '
        Me.PrintKbnComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.PrintKbnComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PrintKbnComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PrintKbnComboBoxEx.FormattingEnabled = True
        Me.PrintKbnComboBoxEx.Location = New System.Drawing.Point(105, 32)
        Me.PrintKbnComboBoxEx.Name = "PrintKbnComboBoxEx"
        Me.PrintKbnComboBoxEx.Size = New System.Drawing.Size(234, 21)
        Me.PrintKbnComboBoxEx.TabIndex = 0
        '
        'C0280Form
        '
        Me.ClientSize = New System.Drawing.Size(624, 361)
        Me.Controls.Add(Me.PrintKbnGroupBox)
        Me.Controls.Add(Me.HeaderPanel)
        Me.DatabaseConnectionName = "local"
        Me.Name = "C0280Form"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Evdadex - [ {0} ] 使用資材一覧表"
        Me.Controls.SetChildIndex(Me.HeaderPanel, 0)
        Me.Controls.SetChildIndex(Me.PrintKbnGroupBox, 0)
        Me.HeaderPanel.ResumeLayout(False)
        Me.PrintKbnGroupBox.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents HeaderPanel As Panel
    Friend WithEvents CloseButton As Button
    Friend WithEvents PrintButton As Button
    Friend WithEvents ReferenceButton As Button
    Friend WithEvents PrintKbnGroupBox As GroupBox
    Friend WithEvents PrintKbnComboBoxEx As Tortalix.Standard.Controls.ComboBoxEx
End Class
End Namespace
