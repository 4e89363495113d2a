Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class C0300Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' 必要なデザイナー変数です。
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.ReferenceButton = New System.Windows.Forms.Button()
        Me.ImageUpGroupBox = New System.Windows.Forms.GroupBox()
        Me.AllRadioButtonEx = New Tortalix.Standard.Controls.RadioButtonEx()
        Me.HalfRadioButtonEx = New Tortalix.Standard.Controls.RadioButtonEx()
        Me.MitsumoriGetCheckBoxEx = New Tortalix.Standard.Controls.CheckBoxEx()
        Me.UchiwakeDProgressBarEx = New Tortalix.Standard.Controls.ProgressBarEx()
        Me.TankaCheckBoxEx = New Tortalix.Standard.Controls.CheckBoxEx()
        Me.CheckBoxEx1 = New Tortalix.Standard.Controls.CheckBoxEx()
        Me.KikaiDProgressBarEx = New Tortalix.Standard.Controls.ProgressBarEx()
        Me.CheckBoxEx2 = New Tortalix.Standard.Controls.CheckBoxEx()
        Me.ExcelProgressBarEx = New Tortalix.Standard.Controls.ProgressBarEx()
        Me.UchiwakeCProgressBarEx = New Tortalix.Standard.Controls.ProgressBarEx()
        Me.MitsumoriProgressBarEx = New Tortalix.Standard.Controls.ProgressBarEx()
        Me.CheckBoxEx4 = New Tortalix.Standard.Controls.CheckBoxEx()
        Me.TankaDProgressBarEx = New Tortalix.Standard.Controls.ProgressBarEx()
        Me.TankaCProgressBarEx = New Tortalix.Standard.Controls.ProgressBarEx()
        Me.KikaiCProgressBarEx = New Tortalix.Standard.Controls.ProgressBarEx()
        Me.KikaiXProgressBarEx = New Tortalix.Standard.Controls.ProgressBarEx()
        Me.CheckBoxEx3 = New Tortalix.Standard.Controls.CheckBoxEx()
        Me.HeaderPanel.SuspendLayout()
        Me.ImageUpGroupBox.SuspendLayout()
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
        Me.HeaderPanel.Size = New System.Drawing.Size(524, 45)
        Me.HeaderPanel.TabIndex = 0
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.Image = My.Resources.Resources.close
        Me.CloseButton.Location = New System.Drawing.Point(387, 3)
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
        Me.PrintButton.Location = New System.Drawing.Point(240, 3)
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
        'ImageUpGroupBox
        '
        Me.ImageUpGroupBox.Controls.Add(Me.AllRadioButtonEx)
        Me.ImageUpGroupBox.Controls.Add(Me.HalfRadioButtonEx)
        Me.ImageUpGroupBox.Location = New System.Drawing.Point(71, 93)
        Me.ImageUpGroupBox.Name = "ImageUpGroupBox"
        Me.ImageUpGroupBox.Size = New System.Drawing.Size(368, 76)
        Me.ImageUpGroupBox.TabIndex = 6
        Me.ImageUpGroupBox.TabStop = False
        Me.ImageUpGroupBox.Text = "水道工事における管財費の現場環境改善費対象額"
        '
        'AllRadioButtonEx
        '
        Me.AllRadioButtonEx.AutoSize = True
        Me.AllRadioButtonEx.BackColor = System.Drawing.SystemColors.Control
        Me.AllRadioButtonEx.ButtonSelectionColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.AllRadioButtonEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AllRadioButtonEx.Location = New System.Drawing.Point(6, 43)
        Me.AllRadioButtonEx.Name = "AllRadioButtonEx"
        Me.AllRadioButtonEx.Size = New System.Drawing.Size(347, 17)
        Me.AllRadioButtonEx.TabIndex = 1
        Me.AllRadioButtonEx.TabStop = True
        Me.AllRadioButtonEx.Text = "現場環境改善費（管財費の全額）※薩摩川内市のみ"
        '
        'HalfRadioButtonEx
        '
        Me.HalfRadioButtonEx.AutoSize = True
        Me.HalfRadioButtonEx.BackColor = System.Drawing.SystemColors.Control
        Me.HalfRadioButtonEx.ButtonSelectionColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.HalfRadioButtonEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HalfRadioButtonEx.Location = New System.Drawing.Point(6, 19)
        Me.HalfRadioButtonEx.Name = "HalfRadioButtonEx"
        Me.HalfRadioButtonEx.Size = New System.Drawing.Size(235, 17)
        Me.HalfRadioButtonEx.TabIndex = 0
        Me.HalfRadioButtonEx.TabStop = True
        Me.HalfRadioButtonEx.Text = "現場環境改善費（管財費の半分）"
        '
        'MitsumoriGetCheckBoxEx
        '
        Me.MitsumoriGetCheckBoxEx.AutoSize = True
        Me.MitsumoriGetCheckBoxEx.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.MitsumoriGetCheckBoxEx.BackColor = System.Drawing.SystemColors.Control
        Me.MitsumoriGetCheckBoxEx.CheckBoxImageStyle = Tortalix.Standard.Controls.CheckBoxEx.CheckBoxImageStyles.Flat
        Me.MitsumoriGetCheckBoxEx.CheckColor = Tortalix.Standard.Controls.CheckBoxEx.CheckMarkColors.Blue
        Me.MitsumoriGetCheckBoxEx.ClearTargetFlag = True
        Me.MitsumoriGetCheckBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Clear
        Me.MitsumoriGetCheckBoxEx.Enabled = False
        Me.MitsumoriGetCheckBoxEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MitsumoriGetCheckBoxEx.Location = New System.Drawing.Point(29, 175)
        Me.MitsumoriGetCheckBoxEx.MinimumSize = New System.Drawing.Size(13, 13)
        Me.MitsumoriGetCheckBoxEx.Name = "MitsumoriGetCheckBoxEx"
        Me.MitsumoriGetCheckBoxEx.ReadOnly = True
        Me.MitsumoriGetCheckBoxEx.Size = New System.Drawing.Size(173, 18)
        Me.MitsumoriGetCheckBoxEx.TabIndex = 26
        Me.MitsumoriGetCheckBoxEx.Text = "工事内訳書作成中..."
        '
        'UchiwakeDProgressBarEx
        '
        Me.UchiwakeDProgressBarEx.Location = New System.Drawing.Point(204, 184)
        Me.UchiwakeDProgressBarEx.Name = "UchiwakeDProgressBarEx"
        Me.UchiwakeDProgressBarEx.Size = New System.Drawing.Size(248, 10)
        Me.UchiwakeDProgressBarEx.TabIndex = 25
        Me.UchiwakeDProgressBarEx.Text = "ProgressBarEx1"
        '
        'TankaCheckBoxEx
        '
        Me.TankaCheckBoxEx.AutoSize = True
        Me.TankaCheckBoxEx.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.TankaCheckBoxEx.BackColor = System.Drawing.SystemColors.Control
        Me.TankaCheckBoxEx.CheckBoxImageStyle = Tortalix.Standard.Controls.CheckBoxEx.CheckBoxImageStyles.Flat
        Me.TankaCheckBoxEx.CheckColor = Tortalix.Standard.Controls.CheckBoxEx.CheckMarkColors.Blue
        Me.TankaCheckBoxEx.ClearTargetFlag = True
        Me.TankaCheckBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Clear
        Me.TankaCheckBoxEx.Enabled = False
        Me.TankaCheckBoxEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TankaCheckBoxEx.Location = New System.Drawing.Point(29, 228)
        Me.TankaCheckBoxEx.MinimumSize = New System.Drawing.Size(13, 13)
        Me.TankaCheckBoxEx.Name = "TankaCheckBoxEx"
        Me.TankaCheckBoxEx.ReadOnly = True
        Me.TankaCheckBoxEx.Size = New System.Drawing.Size(167, 18)
        Me.TankaCheckBoxEx.TabIndex = 27
        Me.TankaCheckBoxEx.Text = "各種単価表作成中..."
        '
        'CheckBoxEx1
        '
        Me.CheckBoxEx1.AutoSize = True
        Me.CheckBoxEx1.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.CheckBoxEx1.BackColor = System.Drawing.SystemColors.Control
        Me.CheckBoxEx1.CheckBoxImageStyle = Tortalix.Standard.Controls.CheckBoxEx.CheckBoxImageStyles.Flat
        Me.CheckBoxEx1.CheckColor = Tortalix.Standard.Controls.CheckBoxEx.CheckMarkColors.Blue
        Me.CheckBoxEx1.ClearTargetFlag = True
        Me.CheckBoxEx1.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Clear
        Me.CheckBoxEx1.Enabled = False
        Me.CheckBoxEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBoxEx1.Location = New System.Drawing.Point(29, 262)
        Me.CheckBoxEx1.MinimumSize = New System.Drawing.Size(13, 13)
        Me.CheckBoxEx1.Name = "CheckBoxEx1"
        Me.CheckBoxEx1.ReadOnly = True
        Me.CheckBoxEx1.Size = New System.Drawing.Size(173, 18)
        Me.CheckBoxEx1.TabIndex = 29
        Me.CheckBoxEx1.Text = "使用資材一覧表作成中..."
        '
        'KikaiDProgressBarEx
        '
        Me.KikaiDProgressBarEx.Location = New System.Drawing.Point(204, 262)
        Me.KikaiDProgressBarEx.Name = "KikaiDProgressBarEx"
        Me.KikaiDProgressBarEx.Size = New System.Drawing.Size(248, 10)
        Me.KikaiDProgressBarEx.TabIndex = 30
        Me.KikaiDProgressBarEx.Text = "ProgressBarEx1"
        '
        'CheckBoxEx2
        '
        Me.CheckBoxEx2.AutoSize = True
        Me.CheckBoxEx2.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.CheckBoxEx2.BackColor = System.Drawing.SystemColors.Control
        Me.CheckBoxEx2.CheckBoxImageStyle = Tortalix.Standard.Controls.CheckBoxEx.CheckBoxImageStyles.Flat
        Me.CheckBoxEx2.CheckColor = Tortalix.Standard.Controls.CheckBoxEx.CheckMarkColors.Blue
        Me.CheckBoxEx2.ClearTargetFlag = True
        Me.CheckBoxEx2.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Clear
        Me.CheckBoxEx2.Enabled = False
        Me.CheckBoxEx2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBoxEx2.Location = New System.Drawing.Point(29, 298)
        Me.CheckBoxEx2.MinimumSize = New System.Drawing.Size(13, 13)
        Me.CheckBoxEx2.Name = "CheckBoxEx2"
        Me.CheckBoxEx2.ReadOnly = True
        Me.CheckBoxEx2.Size = New System.Drawing.Size(173, 18)
        Me.CheckBoxEx2.TabIndex = 31
        Me.CheckBoxEx2.Text = "EXCEL帳票出力中..."
        '
        'ExcelProgressBarEx
        '
        Me.ExcelProgressBarEx.Location = New System.Drawing.Point(204, 303)
        Me.ExcelProgressBarEx.Name = "ExcelProgressBarEx"
        Me.ExcelProgressBarEx.Size = New System.Drawing.Size(248, 10)
        Me.ExcelProgressBarEx.TabIndex = 32
        Me.ExcelProgressBarEx.Text = "ProgressBarEx1"
        '
        'UchiwakeCProgressBarEx
        '
        Me.UchiwakeCProgressBarEx.Location = New System.Drawing.Point(204, 175)
        Me.UchiwakeCProgressBarEx.Name = "UchiwakeCProgressBarEx"
        Me.UchiwakeCProgressBarEx.Size = New System.Drawing.Size(248, 10)
        Me.UchiwakeCProgressBarEx.TabIndex = 33
        Me.UchiwakeCProgressBarEx.Text = "ProgressBarEx1"
        '
        'MitsumoriProgressBarEx
        '
        Me.MitsumoriProgressBarEx.Location = New System.Drawing.Point(204, 207)
        Me.MitsumoriProgressBarEx.Name = "MitsumoriProgressBarEx"
        Me.MitsumoriProgressBarEx.Size = New System.Drawing.Size(248, 10)
        Me.MitsumoriProgressBarEx.TabIndex = 34
        Me.MitsumoriProgressBarEx.Text = "ProgressBarEx2"
        '
        'CheckBoxEx4
        '
        Me.CheckBoxEx4.AutoSize = True
        Me.CheckBoxEx4.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.CheckBoxEx4.BackColor = System.Drawing.SystemColors.Control
        Me.CheckBoxEx4.CheckBoxImageStyle = Tortalix.Standard.Controls.CheckBoxEx.CheckBoxImageStyles.Flat
        Me.CheckBoxEx4.CheckColor = Tortalix.Standard.Controls.CheckBoxEx.CheckMarkColors.Blue
        Me.CheckBoxEx4.ClearTargetFlag = True
        Me.CheckBoxEx4.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Clear
        Me.CheckBoxEx4.Enabled = False
        Me.CheckBoxEx4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBoxEx4.Location = New System.Drawing.Point(29, 202)
        Me.CheckBoxEx4.MinimumSize = New System.Drawing.Size(13, 13)
        Me.CheckBoxEx4.Name = "CheckBoxEx4"
        Me.CheckBoxEx4.ReadOnly = True
        Me.CheckBoxEx4.Size = New System.Drawing.Size(173, 18)
        Me.CheckBoxEx4.TabIndex = 36
        Me.CheckBoxEx4.Text = "工事見積書作成中..."
        '
        'TankaDProgressBarEx
        '
        Me.TankaDProgressBarEx.Location = New System.Drawing.Point(204, 228)
        Me.TankaDProgressBarEx.Name = "TankaDProgressBarEx"
        Me.TankaDProgressBarEx.Size = New System.Drawing.Size(248, 10)
        Me.TankaDProgressBarEx.TabIndex = 28
        Me.TankaDProgressBarEx.Text = "ProgressBarEx1"
        '
        'TankaCProgressBarEx
        '
        Me.TankaCProgressBarEx.Location = New System.Drawing.Point(204, 237)
        Me.TankaCProgressBarEx.Name = "TankaCProgressBarEx"
        Me.TankaCProgressBarEx.Size = New System.Drawing.Size(248, 10)
        Me.TankaCProgressBarEx.TabIndex = 37
        Me.TankaCProgressBarEx.Text = "ProgressBarEx1"
        '
        'KikaiCProgressBarEx
        '
        Me.KikaiCProgressBarEx.Location = New System.Drawing.Point(204, 271)
        Me.KikaiCProgressBarEx.Name = "KikaiCProgressBarEx"
        Me.KikaiCProgressBarEx.Size = New System.Drawing.Size(248, 10)
        Me.KikaiCProgressBarEx.TabIndex = 38
        Me.KikaiCProgressBarEx.Text = "ProgressBarEx1"
        '
        'KikaiXProgressBarEx
        '
        Me.KikaiXProgressBarEx.Location = New System.Drawing.Point(204, 280)
        Me.KikaiXProgressBarEx.Name = "KikaiXProgressBarEx"
        Me.KikaiXProgressBarEx.Size = New System.Drawing.Size(248, 10)
        Me.KikaiXProgressBarEx.TabIndex = 39
        Me.KikaiXProgressBarEx.Text = "ProgressBarEx1"
        '
        'CheckBoxEx3
        '
        Me.CheckBoxEx3.AutoSize = True
        Me.CheckBoxEx3.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.CheckBoxEx3.BackColor = System.Drawing.SystemColors.Control
        Me.CheckBoxEx3.CheckBoxImageStyle = Tortalix.Standard.Controls.CheckBoxEx.CheckBoxImageStyles.Flat
        Me.CheckBoxEx3.CheckColor = Tortalix.Standard.Controls.CheckBoxEx.CheckMarkColors.Blue
        Me.CheckBoxEx3.ClearTargetFlag = True
        Me.CheckBoxEx3.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Clear
        Me.CheckBoxEx3.Enabled = False
        Me.CheckBoxEx3.ForeColor = System.Drawing.Color.Blue
        Me.CheckBoxEx3.Location = New System.Drawing.Point(50, 60)
        Me.CheckBoxEx3.MinimumSize = New System.Drawing.Size(13, 13)
        Me.CheckBoxEx3.Name = "CheckBoxEx3"
        Me.CheckBoxEx3.ReadOnly = True
        Me.CheckBoxEx3.Size = New System.Drawing.Size(402, 18)
        Me.CheckBoxEx3.TabIndex = 40
        Me.CheckBoxEx3.Text = "印刷ボタンをクリックし、印刷を開始して下さい。"
        '
        'C0300Form
        '
        Me.ClientSize = New System.Drawing.Size(524, 352)
        Me.Controls.Add(Me.CheckBoxEx3)
        Me.Controls.Add(Me.KikaiXProgressBarEx)
        Me.Controls.Add(Me.KikaiCProgressBarEx)
        Me.Controls.Add(Me.TankaCProgressBarEx)
        Me.Controls.Add(Me.CheckBoxEx4)
        Me.Controls.Add(Me.MitsumoriProgressBarEx)
        Me.Controls.Add(Me.UchiwakeDProgressBarEx)
        Me.Controls.Add(Me.UchiwakeCProgressBarEx)
        Me.Controls.Add(Me.ExcelProgressBarEx)
        Me.Controls.Add(Me.CheckBoxEx2)
        Me.Controls.Add(Me.KikaiDProgressBarEx)
        Me.Controls.Add(Me.CheckBoxEx1)
        Me.Controls.Add(Me.TankaDProgressBarEx)
        Me.Controls.Add(Me.TankaCheckBoxEx)
        Me.Controls.Add(Me.MitsumoriGetCheckBoxEx)
        Me.Controls.Add(Me.ImageUpGroupBox)
        Me.Controls.Add(Me.HeaderPanel)
        Me.DatabaseConnectionName = "local"
        Me.Name = "C0300Form"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Evdadex - [ {0} ] 総合印刷"
        Me.Controls.SetChildIndex(Me.HeaderPanel, 0)
        Me.Controls.SetChildIndex(Me.ImageUpGroupBox, 0)
        Me.Controls.SetChildIndex(Me.MitsumoriGetCheckBoxEx, 0)
        Me.Controls.SetChildIndex(Me.TankaCheckBoxEx, 0)
        Me.Controls.SetChildIndex(Me.TankaDProgressBarEx, 0)
        Me.Controls.SetChildIndex(Me.CheckBoxEx1, 0)
        Me.Controls.SetChildIndex(Me.KikaiDProgressBarEx, 0)
        Me.Controls.SetChildIndex(Me.CheckBoxEx2, 0)
        Me.Controls.SetChildIndex(Me.ExcelProgressBarEx, 0)
        Me.Controls.SetChildIndex(Me.UchiwakeCProgressBarEx, 0)
        Me.Controls.SetChildIndex(Me.UchiwakeDProgressBarEx, 0)
        Me.Controls.SetChildIndex(Me.MitsumoriProgressBarEx, 0)
        Me.Controls.SetChildIndex(Me.CheckBoxEx4, 0)
        Me.Controls.SetChildIndex(Me.TankaCProgressBarEx, 0)
        Me.Controls.SetChildIndex(Me.KikaiCProgressBarEx, 0)
        Me.Controls.SetChildIndex(Me.KikaiXProgressBarEx, 0)
        Me.Controls.SetChildIndex(Me.CheckBoxEx3, 0)
        Me.HeaderPanel.ResumeLayout(False)
        Me.ImageUpGroupBox.ResumeLayout(False)
        Me.ImageUpGroupBox.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents PrintButton As System.Windows.Forms.Button
    Friend WithEvents ReferenceButton As System.Windows.Forms.Button
    Friend WithEvents ImageUpGroupBox As GroupBox
    Friend WithEvents AllRadioButtonEx As Tortalix.Standard.Controls.RadioButtonEx
    Friend WithEvents HalfRadioButtonEx As Tortalix.Standard.Controls.RadioButtonEx
    Friend WithEvents MitsumoriGetCheckBoxEx As Tortalix.Standard.Controls.CheckBoxEx
    Friend WithEvents UchiwakeDProgressBarEx As Tortalix.Standard.Controls.ProgressBarEx
    Friend WithEvents TankaCheckBoxEx As Tortalix.Standard.Controls.CheckBoxEx
    Friend WithEvents CheckBoxEx1 As Tortalix.Standard.Controls.CheckBoxEx
    Friend WithEvents KikaiDProgressBarEx As Tortalix.Standard.Controls.ProgressBarEx
    Friend WithEvents CheckBoxEx2 As Tortalix.Standard.Controls.CheckBoxEx
    Friend WithEvents ExcelProgressBarEx As Tortalix.Standard.Controls.ProgressBarEx
    Friend WithEvents UchiwakeCProgressBarEx As Tortalix.Standard.Controls.ProgressBarEx
    Friend WithEvents MitsumoriProgressBarEx As Tortalix.Standard.Controls.ProgressBarEx
    Friend WithEvents CheckBoxEx4 As Tortalix.Standard.Controls.CheckBoxEx
    Friend WithEvents TankaDProgressBarEx As Tortalix.Standard.Controls.ProgressBarEx
    Friend WithEvents TankaCProgressBarEx As Tortalix.Standard.Controls.ProgressBarEx
    Friend WithEvents KikaiCProgressBarEx As Tortalix.Standard.Controls.ProgressBarEx
    Friend WithEvents KikaiXProgressBarEx As Tortalix.Standard.Controls.ProgressBarEx
    Friend WithEvents CheckBoxEx3 As Tortalix.Standard.Controls.CheckBoxEx
End Class
End Namespace
