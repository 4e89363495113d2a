Namespace Forms
Partial Class C0270Form
  Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

  'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
  'Windows フォーム デザイナーを使用して変更できます。  
  'コード エディターを使って変更しないでください。
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeOriginalDirectCostLayout()
        '
        'NewFirstChokuKouHiLabelEx1
        '
        Me.NewFirstChokuKouHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NewFirstChokuKouHiLabelEx1.Location = New System.Drawing.Point(438, 54)
        Me.NewFirstChokuKouHiLabelEx1.Name = "NewFirstChokuKouHiLabelEx1"
        Me.NewFirstChokuKouHiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.NewFirstChokuKouHiLabelEx1.TabIndex = 237
        Me.NewFirstChokuKouHiLabelEx1.Text = "円"
        '
        'NewChokuShikyuhinHiKanzaiTextBoxEx
        '
        Me.NewChokuShikyuhinHiKanzaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.NewChokuShikyuhinHiKanzaiTextBoxEx.CallNameLinkingLabel = "ChokuShikyuhinHiKanzaiLabelEx"
        Me.NewChokuShikyuhinHiKanzaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Decimal
        Me.NewChokuShikyuhinHiKanzaiTextBoxEx.DefaultValue = "0"
        Me.NewChokuShikyuhinHiKanzaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NewChokuShikyuhinHiKanzaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.NewChokuShikyuhinHiKanzaiTextBoxEx.Location = New System.Drawing.Point(326, 271)
        Me.NewChokuShikyuhinHiKanzaiTextBoxEx.MaxLength = 12
        Me.NewChokuShikyuhinHiKanzaiTextBoxEx.Name = "NewChokuShikyuhinHiKanzaiTextBoxEx"
        Me.NewChokuShikyuhinHiKanzaiTextBoxEx.Required = True
        Me.NewChokuShikyuhinHiKanzaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.NewChokuShikyuhinHiKanzaiTextBoxEx.TabIndex = 236
        Me.NewChokuShikyuhinHiKanzaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NewChokuShikyuhinHiKounyuTextBoxEx
        '
        Me.NewChokuShikyuhinHiKounyuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.NewChokuShikyuhinHiKounyuTextBoxEx.CallNameLinkingLabel = "ChokuShikyuhinHiKounyuLabelEx"
        Me.NewChokuShikyuhinHiKounyuTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Decimal
        Me.NewChokuShikyuhinHiKounyuTextBoxEx.DefaultValue = "0"
        Me.NewChokuShikyuhinHiKounyuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NewChokuShikyuhinHiKounyuTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.NewChokuShikyuhinHiKounyuTextBoxEx.Location = New System.Drawing.Point(326, 249)
        Me.NewChokuShikyuhinHiKounyuTextBoxEx.MaxLength = 12
        Me.NewChokuShikyuhinHiKounyuTextBoxEx.Name = "NewChokuShikyuhinHiKounyuTextBoxEx"
        Me.NewChokuShikyuhinHiKounyuTextBoxEx.Required = True
        Me.NewChokuShikyuhinHiKounyuTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.NewChokuShikyuhinHiKounyuTextBoxEx.TabIndex = 235
        Me.NewChokuShikyuhinHiKounyuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NewChokuShikyuhinHiTextBoxEx
        '
        Me.NewChokuShikyuhinHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.NewChokuShikyuhinHiTextBoxEx.CallNameLinkingLabel = "ChokuShikyuhinHiLabelEx"
        Me.NewChokuShikyuhinHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Decimal
        Me.NewChokuShikyuhinHiTextBoxEx.DefaultValue = "0"
        Me.NewChokuShikyuhinHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NewChokuShikyuhinHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.NewChokuShikyuhinHiTextBoxEx.Location = New System.Drawing.Point(326, 227)
        Me.NewChokuShikyuhinHiTextBoxEx.MaxLength = 12
        Me.NewChokuShikyuhinHiTextBoxEx.Name = "NewChokuShikyuhinHiTextBoxEx"
        Me.NewChokuShikyuhinHiTextBoxEx.Required = True
        Me.NewChokuShikyuhinHiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.NewChokuShikyuhinHiTextBoxEx.TabIndex = 234
        Me.NewChokuShikyuhinHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NewChokuMushoKashiKikaiHyoukaTextBoxEx
        '
        Me.NewChokuMushoKashiKikaiHyoukaTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.NewChokuMushoKashiKikaiHyoukaTextBoxEx.CallNameLinkingLabel = "ChokuMushoKashiKikaiHyoukaLabelEx"
        Me.NewChokuMushoKashiKikaiHyoukaTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Decimal
        Me.NewChokuMushoKashiKikaiHyoukaTextBoxEx.DefaultValue = "0"
        Me.NewChokuMushoKashiKikaiHyoukaTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NewChokuMushoKashiKikaiHyoukaTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.NewChokuMushoKashiKikaiHyoukaTextBoxEx.Location = New System.Drawing.Point(326, 205)
        Me.NewChokuMushoKashiKikaiHyoukaTextBoxEx.MaxLength = 12
        Me.NewChokuMushoKashiKikaiHyoukaTextBoxEx.Name = "NewChokuMushoKashiKikaiHyoukaTextBoxEx"
        Me.NewChokuMushoKashiKikaiHyoukaTextBoxEx.Required = True
        Me.NewChokuMushoKashiKikaiHyoukaTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.NewChokuMushoKashiKikaiHyoukaTextBoxEx.TabIndex = 233
        Me.NewChokuMushoKashiKikaiHyoukaTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NewChokuKanzaiHiTextBoxEx
        '
        Me.NewChokuKanzaiHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.NewChokuKanzaiHiTextBoxEx.CallNameLinkingLabel = "ChokuKanzaiHiLabelEx"
        Me.NewChokuKanzaiHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Decimal
        Me.NewChokuKanzaiHiTextBoxEx.DefaultValue = "0"
        Me.NewChokuKanzaiHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NewChokuKanzaiHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.NewChokuKanzaiHiTextBoxEx.Location = New System.Drawing.Point(326, 183)
        Me.NewChokuKanzaiHiTextBoxEx.MaxLength = 12
        Me.NewChokuKanzaiHiTextBoxEx.Name = "NewChokuKanzaiHiTextBoxEx"
        Me.NewChokuKanzaiHiTextBoxEx.Required = True
        Me.NewChokuKanzaiHiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.NewChokuKanzaiHiTextBoxEx.TabIndex = 232
        Me.NewChokuKanzaiHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NewChokuKeihiGaiTextBoxEx
        '
        Me.NewChokuKeihiGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.NewChokuKeihiGaiTextBoxEx.CallNameLinkingLabel = "ChokuKeihiGaiLabelEx"
        Me.NewChokuKeihiGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Decimal
        Me.NewChokuKeihiGaiTextBoxEx.DefaultValue = "0"
        Me.NewChokuKeihiGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NewChokuKeihiGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.NewChokuKeihiGaiTextBoxEx.Location = New System.Drawing.Point(326, 161)
        Me.NewChokuKeihiGaiTextBoxEx.MaxLength = 12
        Me.NewChokuKeihiGaiTextBoxEx.Name = "NewChokuKeihiGaiTextBoxEx"
        Me.NewChokuKeihiGaiTextBoxEx.Required = True
        Me.NewChokuKeihiGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.NewChokuKeihiGaiTextBoxEx.TabIndex = 231
        Me.NewChokuKeihiGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NewChokuKyotuGenbaGaiTextBoxEx
        '
        Me.NewChokuKyotuGenbaGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.NewChokuKyotuGenbaGaiTextBoxEx.CallNameLinkingLabel = "ChokuKyotuGenbaGaiLabelEx"
        Me.NewChokuKyotuGenbaGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Decimal
        Me.NewChokuKyotuGenbaGaiTextBoxEx.DefaultValue = "0"
        Me.NewChokuKyotuGenbaGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NewChokuKyotuGenbaGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.NewChokuKyotuGenbaGaiTextBoxEx.Location = New System.Drawing.Point(326, 117)
        Me.NewChokuKyotuGenbaGaiTextBoxEx.MaxLength = 12
        Me.NewChokuKyotuGenbaGaiTextBoxEx.Name = "NewChokuKyotuGenbaGaiTextBoxEx"
        Me.NewChokuKyotuGenbaGaiTextBoxEx.Required = True
        Me.NewChokuKyotuGenbaGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.NewChokuKyotuGenbaGaiTextBoxEx.TabIndex = 229
        Me.NewChokuKyotuGenbaGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NewChokuKyotuKasetuGaiTextBoxEx
        '
        Me.NewChokuKyotuKasetuGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.NewChokuKyotuKasetuGaiTextBoxEx.CallNameLinkingLabel = "ChokuKyotuKasetuGaiLabelEx"
        Me.NewChokuKyotuKasetuGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Decimal
        Me.NewChokuKyotuKasetuGaiTextBoxEx.DefaultValue = "0"
        Me.NewChokuKyotuKasetuGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NewChokuKyotuKasetuGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.NewChokuKyotuKasetuGaiTextBoxEx.Location = New System.Drawing.Point(326, 95)
        Me.NewChokuKyotuKasetuGaiTextBoxEx.MaxLength = 12
        Me.NewChokuKyotuKasetuGaiTextBoxEx.Name = "NewChokuKyotuKasetuGaiTextBoxEx"
        Me.NewChokuKyotuKasetuGaiTextBoxEx.Required = True
        Me.NewChokuKyotuKasetuGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.NewChokuKyotuKasetuGaiTextBoxEx.TabIndex = 228
        Me.NewChokuKyotuKasetuGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NewChokuShobunTextBoxEx
        '
        Me.NewChokuShobunTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.NewChokuShobunTextBoxEx.CallNameLinkingLabel = "ChokuShobunLabelEx"
        Me.NewChokuShobunTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Decimal
        Me.NewChokuShobunTextBoxEx.DefaultValue = "0"
        Me.NewChokuShobunTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NewChokuShobunTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.NewChokuShobunTextBoxEx.Location = New System.Drawing.Point(326, 73)
        Me.NewChokuShobunTextBoxEx.MaxLength = 12
        Me.NewChokuShobunTextBoxEx.Name = "NewChokuShobunTextBoxEx"
        Me.NewChokuShobunTextBoxEx.Required = True
        Me.NewChokuShobunTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.NewChokuShobunTextBoxEx.TabIndex = 227
        Me.NewChokuShobunTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NewChokuKouHiTextBoxEx
        '
        Me.NewChokuKouHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.NewChokuKouHiTextBoxEx.CallNameLinkingLabel = "ChokuKouHiLabelEx"
        Me.NewChokuKouHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Decimal
        Me.NewChokuKouHiTextBoxEx.DefaultValue = "0"
        Me.NewChokuKouHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NewChokuKouHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.NewChokuKouHiTextBoxEx.Location = New System.Drawing.Point(326, 51)
        Me.NewChokuKouHiTextBoxEx.MaxLength = 12
        Me.NewChokuKouHiTextBoxEx.Name = "NewChokuKouHiTextBoxEx"
        Me.NewChokuKouHiTextBoxEx.Required = True
        Me.NewChokuKouHiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.NewChokuKouHiTextBoxEx.TabIndex = 226
        Me.NewChokuKouHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FirstChokuGenIppanGaiTextBoxEx
        '
        Me.FirstChokuGenIppanGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.FirstChokuGenIppanGaiTextBoxEx.CallNameLinkingLabel = "ChokuGenIppanGaiLabelEx"
        Me.FirstChokuGenIppanGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Decimal
        Me.FirstChokuGenIppanGaiTextBoxEx.DefaultValue = "0"
        Me.FirstChokuGenIppanGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FirstChokuGenIppanGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.FirstChokuGenIppanGaiTextBoxEx.Location = New System.Drawing.Point(172, 139)
        Me.FirstChokuGenIppanGaiTextBoxEx.MaxLength = 12
        Me.FirstChokuGenIppanGaiTextBoxEx.Name = "FirstChokuGenIppanGaiTextBoxEx"
        Me.FirstChokuGenIppanGaiTextBoxEx.Required = True
        Me.FirstChokuGenIppanGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.FirstChokuGenIppanGaiTextBoxEx.TabIndex = 208
        Me.FirstChokuGenIppanGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FirstChokuShikyuhinHiHikariLabelEx1
        '
        Me.FirstChokuShikyuhinHiHikariLabelEx1.AutoSize = True
        Me.FirstChokuShikyuhinHiHikariLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.FirstChokuShikyuhinHiHikariLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FirstChokuShikyuhinHiHikariLabelEx1.Location = New System.Drawing.Point(284, 274)
        Me.FirstChokuShikyuhinHiHikariLabelEx1.Name = "FirstChokuShikyuhinHiHikariLabelEx1"
        Me.FirstChokuShikyuhinHiHikariLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.FirstChokuShikyuhinHiHikariLabelEx1.TabIndex = 225
        Me.FirstChokuShikyuhinHiHikariLabelEx1.Text = "円"
        '
        'FirstChokuShikyuhinHiKounyuLabelEx1
        '
        Me.FirstChokuShikyuhinHiKounyuLabelEx1.AutoSize = True
        Me.FirstChokuShikyuhinHiKounyuLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.FirstChokuShikyuhinHiKounyuLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FirstChokuShikyuhinHiKounyuLabelEx1.Location = New System.Drawing.Point(284, 252)
        Me.FirstChokuShikyuhinHiKounyuLabelEx1.Name = "FirstChokuShikyuhinHiKounyuLabelEx1"
        Me.FirstChokuShikyuhinHiKounyuLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.FirstChokuShikyuhinHiKounyuLabelEx1.TabIndex = 224
        Me.FirstChokuShikyuhinHiKounyuLabelEx1.Text = "円"
        '
        'FirstChokuShikyuhinHiLabelEx1
        '
        Me.FirstChokuShikyuhinHiLabelEx1.AutoSize = True
        Me.FirstChokuShikyuhinHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.FirstChokuShikyuhinHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FirstChokuShikyuhinHiLabelEx1.Location = New System.Drawing.Point(284, 231)
        Me.FirstChokuShikyuhinHiLabelEx1.Name = "FirstChokuShikyuhinHiLabelEx1"
        Me.FirstChokuShikyuhinHiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.FirstChokuShikyuhinHiLabelEx1.TabIndex = 223
        Me.FirstChokuShikyuhinHiLabelEx1.Text = "円"
        '
        'FirstChokuMushoKashiKikaiHyoukaLabelEx1
        '
        Me.FirstChokuMushoKashiKikaiHyoukaLabelEx1.AutoSize = True
        Me.FirstChokuMushoKashiKikaiHyoukaLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.FirstChokuMushoKashiKikaiHyoukaLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FirstChokuMushoKashiKikaiHyoukaLabelEx1.Location = New System.Drawing.Point(284, 208)
        Me.FirstChokuMushoKashiKikaiHyoukaLabelEx1.Name = "FirstChokuMushoKashiKikaiHyoukaLabelEx1"
        Me.FirstChokuMushoKashiKikaiHyoukaLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.FirstChokuMushoKashiKikaiHyoukaLabelEx1.TabIndex = 222
        Me.FirstChokuMushoKashiKikaiHyoukaLabelEx1.Text = "円"
        '
        'FirstChokuKanzaiHiLabelEx1
        '
        Me.FirstChokuKanzaiHiLabelEx1.AutoSize = True
        Me.FirstChokuKanzaiHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.FirstChokuKanzaiHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FirstChokuKanzaiHiLabelEx1.Location = New System.Drawing.Point(284, 186)
        Me.FirstChokuKanzaiHiLabelEx1.Name = "FirstChokuKanzaiHiLabelEx1"
        Me.FirstChokuKanzaiHiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.FirstChokuKanzaiHiLabelEx1.TabIndex = 221
        Me.FirstChokuKanzaiHiLabelEx1.Text = "円"
        '
        'FirstChokuKeihiGaiLabelEx1
        '
        Me.FirstChokuKeihiGaiLabelEx1.AutoSize = True
        Me.FirstChokuKeihiGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.FirstChokuKeihiGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FirstChokuKeihiGaiLabelEx1.Location = New System.Drawing.Point(284, 164)
        Me.FirstChokuKeihiGaiLabelEx1.Name = "FirstChokuKeihiGaiLabelEx1"
        Me.FirstChokuKeihiGaiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.FirstChokuKeihiGaiLabelEx1.TabIndex = 220
        Me.FirstChokuKeihiGaiLabelEx1.Text = "円"
        '
        'FirstChokuGenIppanGaiLabelEx1
        '
        Me.FirstChokuGenIppanGaiLabelEx1.AutoSize = True
        Me.FirstChokuGenIppanGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.FirstChokuGenIppanGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FirstChokuGenIppanGaiLabelEx1.Location = New System.Drawing.Point(284, 142)
        Me.FirstChokuGenIppanGaiLabelEx1.Name = "FirstChokuGenIppanGaiLabelEx1"
        Me.FirstChokuGenIppanGaiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.FirstChokuGenIppanGaiLabelEx1.TabIndex = 219
        Me.FirstChokuGenIppanGaiLabelEx1.Text = "円"
        '
        'FirstChokuKyotuGenbaGaiLabelEx1
        '
        Me.FirstChokuKyotuGenbaGaiLabelEx1.AutoSize = True
        Me.FirstChokuKyotuGenbaGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.FirstChokuKyotuGenbaGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FirstChokuKyotuGenbaGaiLabelEx1.Location = New System.Drawing.Point(284, 120)
        Me.FirstChokuKyotuGenbaGaiLabelEx1.Name = "FirstChokuKyotuGenbaGaiLabelEx1"
        Me.FirstChokuKyotuGenbaGaiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.FirstChokuKyotuGenbaGaiLabelEx1.TabIndex = 218
        Me.FirstChokuKyotuGenbaGaiLabelEx1.Text = "円"
        '
        'FirstChokuKyotuKasetuGaiLabelEx1
        '
        Me.FirstChokuKyotuKasetuGaiLabelEx1.AutoSize = True
        Me.FirstChokuKyotuKasetuGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.FirstChokuKyotuKasetuGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FirstChokuKyotuKasetuGaiLabelEx1.Location = New System.Drawing.Point(284, 97)
        Me.FirstChokuKyotuKasetuGaiLabelEx1.Name = "FirstChokuKyotuKasetuGaiLabelEx1"
        Me.FirstChokuKyotuKasetuGaiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.FirstChokuKyotuKasetuGaiLabelEx1.TabIndex = 217
        Me.FirstChokuKyotuKasetuGaiLabelEx1.Text = "円"
        '
        'FirstChokuShobunLabelEx1
        '
        Me.FirstChokuShobunLabelEx1.AutoSize = True
        Me.FirstChokuShobunLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.FirstChokuShobunLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FirstChokuShobunLabelEx1.Location = New System.Drawing.Point(284, 76)
        Me.FirstChokuShobunLabelEx1.Name = "FirstChokuShobunLabelEx1"
        Me.FirstChokuShobunLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.FirstChokuShobunLabelEx1.TabIndex = 216
        Me.FirstChokuShobunLabelEx1.Text = "円"
        '
        'FirstChokuKouHiLabelEx1
        '
        Me.FirstChokuKouHiLabelEx1.AutoSize = True
        Me.FirstChokuKouHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.FirstChokuKouHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FirstChokuKouHiLabelEx1.Location = New System.Drawing.Point(284, 54)
        Me.FirstChokuKouHiLabelEx1.Name = "FirstChokuKouHiLabelEx1"
        Me.FirstChokuKouHiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.FirstChokuKouHiLabelEx1.TabIndex = 215
        Me.FirstChokuKouHiLabelEx1.Text = "円"
        '
        'FirstChokuShikyuhinHiKanzaiTextBoxEx
        '
        Me.FirstChokuShikyuhinHiKanzaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.FirstChokuShikyuhinHiKanzaiTextBoxEx.CallNameLinkingLabel = "ChokuShikyuhinHiKanzaiLabelEx"
        Me.FirstChokuShikyuhinHiKanzaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Decimal
        Me.FirstChokuShikyuhinHiKanzaiTextBoxEx.DefaultValue = "0"
        Me.FirstChokuShikyuhinHiKanzaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FirstChokuShikyuhinHiKanzaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.FirstChokuShikyuhinHiKanzaiTextBoxEx.Location = New System.Drawing.Point(172, 271)
        Me.FirstChokuShikyuhinHiKanzaiTextBoxEx.MaxLength = 12
        Me.FirstChokuShikyuhinHiKanzaiTextBoxEx.Name = "FirstChokuShikyuhinHiKanzaiTextBoxEx"
        Me.FirstChokuShikyuhinHiKanzaiTextBoxEx.Required = True
        Me.FirstChokuShikyuhinHiKanzaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.FirstChokuShikyuhinHiKanzaiTextBoxEx.TabIndex = 214
        Me.FirstChokuShikyuhinHiKanzaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FirstChokuShikyuhinHiKounyuTextBoxEx
        '
        Me.FirstChokuShikyuhinHiKounyuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.FirstChokuShikyuhinHiKounyuTextBoxEx.CallNameLinkingLabel = "ChokuShikyuhinHiKounyuLabelEx"
        Me.FirstChokuShikyuhinHiKounyuTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Decimal
        Me.FirstChokuShikyuhinHiKounyuTextBoxEx.DefaultValue = "0"
        Me.FirstChokuShikyuhinHiKounyuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FirstChokuShikyuhinHiKounyuTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.FirstChokuShikyuhinHiKounyuTextBoxEx.Location = New System.Drawing.Point(172, 249)
        Me.FirstChokuShikyuhinHiKounyuTextBoxEx.MaxLength = 12
        Me.FirstChokuShikyuhinHiKounyuTextBoxEx.Name = "FirstChokuShikyuhinHiKounyuTextBoxEx"
        Me.FirstChokuShikyuhinHiKounyuTextBoxEx.Required = True
        Me.FirstChokuShikyuhinHiKounyuTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.FirstChokuShikyuhinHiKounyuTextBoxEx.TabIndex = 213
        Me.FirstChokuShikyuhinHiKounyuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FirstChokuShikyuhinHiTextBoxEx
        '
        Me.FirstChokuShikyuhinHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.FirstChokuShikyuhinHiTextBoxEx.CallNameLinkingLabel = "ChokuShikyuhinHiLabelEx"
        Me.FirstChokuShikyuhinHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Decimal
        Me.FirstChokuShikyuhinHiTextBoxEx.DefaultValue = "0"
        Me.FirstChokuShikyuhinHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FirstChokuShikyuhinHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.FirstChokuShikyuhinHiTextBoxEx.Location = New System.Drawing.Point(172, 227)
        Me.FirstChokuShikyuhinHiTextBoxEx.MaxLength = 12
        Me.FirstChokuShikyuhinHiTextBoxEx.Name = "FirstChokuShikyuhinHiTextBoxEx"
        Me.FirstChokuShikyuhinHiTextBoxEx.Required = True
        Me.FirstChokuShikyuhinHiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.FirstChokuShikyuhinHiTextBoxEx.TabIndex = 212
        Me.FirstChokuShikyuhinHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FirstChokuMushoKashiKikaiHyoukaTextBoxEx
        '
        Me.FirstChokuMushoKashiKikaiHyoukaTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.FirstChokuMushoKashiKikaiHyoukaTextBoxEx.CallNameLinkingLabel = "ChokuMushoKashiKikaiHyoukaLabelEx"
        Me.FirstChokuMushoKashiKikaiHyoukaTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Decimal
        Me.FirstChokuMushoKashiKikaiHyoukaTextBoxEx.DefaultValue = "0"
        Me.FirstChokuMushoKashiKikaiHyoukaTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FirstChokuMushoKashiKikaiHyoukaTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.FirstChokuMushoKashiKikaiHyoukaTextBoxEx.Location = New System.Drawing.Point(172, 205)
        Me.FirstChokuMushoKashiKikaiHyoukaTextBoxEx.MaxLength = 12
        Me.FirstChokuMushoKashiKikaiHyoukaTextBoxEx.Name = "FirstChokuMushoKashiKikaiHyoukaTextBoxEx"
        Me.FirstChokuMushoKashiKikaiHyoukaTextBoxEx.Required = True
        Me.FirstChokuMushoKashiKikaiHyoukaTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.FirstChokuMushoKashiKikaiHyoukaTextBoxEx.TabIndex = 211
        Me.FirstChokuMushoKashiKikaiHyoukaTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FirstChokuKanzaiHiTextBoxEx
        '
        Me.FirstChokuKanzaiHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.FirstChokuKanzaiHiTextBoxEx.CallNameLinkingLabel = "ChokuKanzaiHiLabelEx"
        Me.FirstChokuKanzaiHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Decimal
        Me.FirstChokuKanzaiHiTextBoxEx.DefaultValue = "0"
        Me.FirstChokuKanzaiHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FirstChokuKanzaiHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.FirstChokuKanzaiHiTextBoxEx.Location = New System.Drawing.Point(172, 183)
        Me.FirstChokuKanzaiHiTextBoxEx.MaxLength = 12
        Me.FirstChokuKanzaiHiTextBoxEx.Name = "FirstChokuKanzaiHiTextBoxEx"
        Me.FirstChokuKanzaiHiTextBoxEx.Required = True
        Me.FirstChokuKanzaiHiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.FirstChokuKanzaiHiTextBoxEx.TabIndex = 210
        Me.FirstChokuKanzaiHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FirstChokuKeihiGaiTextBoxEx
        '
        Me.FirstChokuKeihiGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.FirstChokuKeihiGaiTextBoxEx.CallNameLinkingLabel = "ChokuKeihiGaiLabelEx"
        Me.FirstChokuKeihiGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Decimal
        Me.FirstChokuKeihiGaiTextBoxEx.DefaultValue = "0"
        Me.FirstChokuKeihiGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FirstChokuKeihiGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.FirstChokuKeihiGaiTextBoxEx.Location = New System.Drawing.Point(172, 161)
        Me.FirstChokuKeihiGaiTextBoxEx.MaxLength = 12
        Me.FirstChokuKeihiGaiTextBoxEx.Name = "FirstChokuKeihiGaiTextBoxEx"
        Me.FirstChokuKeihiGaiTextBoxEx.Required = True
        Me.FirstChokuKeihiGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.FirstChokuKeihiGaiTextBoxEx.TabIndex = 209
        Me.FirstChokuKeihiGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FirstChokuKyotuGenbaGaiTextBoxEx
        '
        Me.FirstChokuKyotuGenbaGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.FirstChokuKyotuGenbaGaiTextBoxEx.CallNameLinkingLabel = "ChokuKyotuGenbaGaiLabelEx"
        Me.FirstChokuKyotuGenbaGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Decimal
        Me.FirstChokuKyotuGenbaGaiTextBoxEx.DefaultValue = "0"
        Me.FirstChokuKyotuGenbaGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FirstChokuKyotuGenbaGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.FirstChokuKyotuGenbaGaiTextBoxEx.Location = New System.Drawing.Point(172, 117)
        Me.FirstChokuKyotuGenbaGaiTextBoxEx.MaxLength = 12
        Me.FirstChokuKyotuGenbaGaiTextBoxEx.Name = "FirstChokuKyotuGenbaGaiTextBoxEx"
        Me.FirstChokuKyotuGenbaGaiTextBoxEx.Required = True
        Me.FirstChokuKyotuGenbaGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.FirstChokuKyotuGenbaGaiTextBoxEx.TabIndex = 207
        Me.FirstChokuKyotuGenbaGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FirstChokuKyotuKasetuGaiTextBoxEx
        '
        Me.FirstChokuKyotuKasetuGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.FirstChokuKyotuKasetuGaiTextBoxEx.CallNameLinkingLabel = "ChokuKyotuKasetuGaiLabelEx"
        Me.FirstChokuKyotuKasetuGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Decimal
        Me.FirstChokuKyotuKasetuGaiTextBoxEx.DefaultValue = "0"
        Me.FirstChokuKyotuKasetuGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FirstChokuKyotuKasetuGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.FirstChokuKyotuKasetuGaiTextBoxEx.Location = New System.Drawing.Point(172, 95)
        Me.FirstChokuKyotuKasetuGaiTextBoxEx.MaxLength = 12
        Me.FirstChokuKyotuKasetuGaiTextBoxEx.Name = "FirstChokuKyotuKasetuGaiTextBoxEx"
        Me.FirstChokuKyotuKasetuGaiTextBoxEx.Required = True
        Me.FirstChokuKyotuKasetuGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.FirstChokuKyotuKasetuGaiTextBoxEx.TabIndex = 206
        Me.FirstChokuKyotuKasetuGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FirstChokuShobunTextBoxEx
        '
        Me.FirstChokuShobunTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.FirstChokuShobunTextBoxEx.CallNameLinkingLabel = "ChokuShobunLabelEx"
        Me.FirstChokuShobunTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Decimal
        Me.FirstChokuShobunTextBoxEx.DefaultValue = "0"
        Me.FirstChokuShobunTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FirstChokuShobunTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.FirstChokuShobunTextBoxEx.Location = New System.Drawing.Point(172, 73)
        Me.FirstChokuShobunTextBoxEx.MaxLength = 12
        Me.FirstChokuShobunTextBoxEx.Name = "FirstChokuShobunTextBoxEx"
        Me.FirstChokuShobunTextBoxEx.Required = True
        Me.FirstChokuShobunTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.FirstChokuShobunTextBoxEx.TabIndex = 205
        Me.FirstChokuShobunTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FirstChokuKouHiTextBoxEx
        '
        Me.FirstChokuKouHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.FirstChokuKouHiTextBoxEx.CallNameLinkingLabel = "ChokuKouHiLabelEx"
        Me.FirstChokuKouHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Decimal
        Me.FirstChokuKouHiTextBoxEx.DefaultValue = "0"
        Me.FirstChokuKouHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FirstChokuKouHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.FirstChokuKouHiTextBoxEx.Location = New System.Drawing.Point(172, 51)
        Me.FirstChokuKouHiTextBoxEx.MaxLength = 12
        Me.FirstChokuKouHiTextBoxEx.Name = "FirstChokuKouHiTextBoxEx"
        Me.FirstChokuKouHiTextBoxEx.Required = True
        Me.FirstChokuKouHiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.FirstChokuKouHiTextBoxEx.TabIndex = 204
        Me.FirstChokuKouHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SekChokuKouHiLabelEx1
        '
        Me.SekChokuKouHiLabelEx1.AutoSize = True
        Me.SekChokuKouHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.SekChokuKouHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SekChokuKouHiLabelEx1.Location = New System.Drawing.Point(130, 54)
        Me.SekChokuKouHiLabelEx1.Name = "SekChokuKouHiLabelEx1"
        Me.SekChokuKouHiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.SekChokuKouHiLabelEx1.TabIndex = 203
        Me.SekChokuKouHiLabelEx1.Text = "円"
        '
        'SekChokuGenIppanGaiTextBoxEx
        '
        Me.SekChokuGenIppanGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.SekChokuGenIppanGaiTextBoxEx.CallNameLinkingLabel = "ChokuGenIppanGaiLabelEx"
        Me.SekChokuGenIppanGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Decimal
        Me.SekChokuGenIppanGaiTextBoxEx.DefaultValue = "0"
        Me.SekChokuGenIppanGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SekChokuGenIppanGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.SekChokuGenIppanGaiTextBoxEx.Location = New System.Drawing.Point(18, 139)
        Me.SekChokuGenIppanGaiTextBoxEx.MaxLength = 12
        Me.SekChokuGenIppanGaiTextBoxEx.Name = "SekChokuGenIppanGaiTextBoxEx"
        Me.SekChokuGenIppanGaiTextBoxEx.Required = True
        Me.SekChokuGenIppanGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.SekChokuGenIppanGaiTextBoxEx.TabIndex = 186
        Me.SekChokuGenIppanGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SekChokuShikyuhinHiHikariLabelEx1
        '
        Me.SekChokuShikyuhinHiHikariLabelEx1.AutoSize = True
        Me.SekChokuShikyuhinHiHikariLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.SekChokuShikyuhinHiHikariLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SekChokuShikyuhinHiHikariLabelEx1.Location = New System.Drawing.Point(130, 274)
        Me.SekChokuShikyuhinHiHikariLabelEx1.Name = "SekChokuShikyuhinHiHikariLabelEx1"
        Me.SekChokuShikyuhinHiHikariLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.SekChokuShikyuhinHiHikariLabelEx1.TabIndex = 202
        Me.SekChokuShikyuhinHiHikariLabelEx1.Text = "円"
        '
        'SekChokuShikyuhinHiDenryokuLabelEx1
        '
        Me.SekChokuShikyuhinHiDenryokuLabelEx1.AutoSize = True
        Me.SekChokuShikyuhinHiDenryokuLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.SekChokuShikyuhinHiDenryokuLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SekChokuShikyuhinHiDenryokuLabelEx1.Location = New System.Drawing.Point(130, 252)
        Me.SekChokuShikyuhinHiDenryokuLabelEx1.Name = "SekChokuShikyuhinHiDenryokuLabelEx1"
        Me.SekChokuShikyuhinHiDenryokuLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.SekChokuShikyuhinHiDenryokuLabelEx1.TabIndex = 201
        Me.SekChokuShikyuhinHiDenryokuLabelEx1.Text = "円"
        '
        'SekChokuShikyuhinHiKounyuLabelEx1
        '
        Me.SekChokuShikyuhinHiKounyuLabelEx1.AutoSize = True
        Me.SekChokuShikyuhinHiKounyuLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.SekChokuShikyuhinHiKounyuLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SekChokuShikyuhinHiKounyuLabelEx1.Location = New System.Drawing.Point(130, 231)
        Me.SekChokuShikyuhinHiKounyuLabelEx1.Name = "SekChokuShikyuhinHiKounyuLabelEx1"
        Me.SekChokuShikyuhinHiKounyuLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.SekChokuShikyuhinHiKounyuLabelEx1.TabIndex = 200
        Me.SekChokuShikyuhinHiKounyuLabelEx1.Text = "円"
        '
        'SekChokuShikyuhinHiLabelEx1
        '
        Me.SekChokuShikyuhinHiLabelEx1.AutoSize = True
        Me.SekChokuShikyuhinHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.SekChokuShikyuhinHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SekChokuShikyuhinHiLabelEx1.Location = New System.Drawing.Point(130, 208)
        Me.SekChokuShikyuhinHiLabelEx1.Name = "SekChokuShikyuhinHiLabelEx1"
        Me.SekChokuShikyuhinHiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.SekChokuShikyuhinHiLabelEx1.TabIndex = 199
        Me.SekChokuShikyuhinHiLabelEx1.Text = "円"
        '
        'SekChokuMushoKashiKikaiHyoukaLabelEx1
        '
        Me.SekChokuMushoKashiKikaiHyoukaLabelEx1.AutoSize = True
        Me.SekChokuMushoKashiKikaiHyoukaLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.SekChokuMushoKashiKikaiHyoukaLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SekChokuMushoKashiKikaiHyoukaLabelEx1.Location = New System.Drawing.Point(130, 186)
        Me.SekChokuMushoKashiKikaiHyoukaLabelEx1.Name = "SekChokuMushoKashiKikaiHyoukaLabelEx1"
        Me.SekChokuMushoKashiKikaiHyoukaLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.SekChokuMushoKashiKikaiHyoukaLabelEx1.TabIndex = 198
        Me.SekChokuMushoKashiKikaiHyoukaLabelEx1.Text = "円"
        '
        'SekChokuKanzaiHiLabelEx1
        '
        Me.SekChokuKanzaiHiLabelEx1.AutoSize = True
        Me.SekChokuKanzaiHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.SekChokuKanzaiHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SekChokuKanzaiHiLabelEx1.Location = New System.Drawing.Point(130, 164)
        Me.SekChokuKanzaiHiLabelEx1.Name = "SekChokuKanzaiHiLabelEx1"
        Me.SekChokuKanzaiHiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.SekChokuKanzaiHiLabelEx1.TabIndex = 197
        Me.SekChokuKanzaiHiLabelEx1.Text = "円"
        '
        'SekChokuKeihiGaiLabelEx11
        '
        Me.SekChokuKeihiGaiLabelEx11.AutoSize = True
        Me.SekChokuKeihiGaiLabelEx11.BackColor = System.Drawing.SystemColors.Control
        Me.SekChokuKeihiGaiLabelEx11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SekChokuKeihiGaiLabelEx11.Location = New System.Drawing.Point(130, 142)
        Me.SekChokuKeihiGaiLabelEx11.Name = "SekChokuKeihiGaiLabelEx11"
        Me.SekChokuKeihiGaiLabelEx11.Size = New System.Drawing.Size(21, 13)
        Me.SekChokuKeihiGaiLabelEx11.TabIndex = 196
        Me.SekChokuKeihiGaiLabelEx11.Text = "円"
        '
        'SekChokuKyotuGenbaGaiLabelEx1
        '
        Me.SekChokuKyotuGenbaGaiLabelEx1.AutoSize = True
        Me.SekChokuKyotuGenbaGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.SekChokuKyotuGenbaGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SekChokuKyotuGenbaGaiLabelEx1.Location = New System.Drawing.Point(130, 120)
        Me.SekChokuKyotuGenbaGaiLabelEx1.Name = "SekChokuKyotuGenbaGaiLabelEx1"
        Me.SekChokuKyotuGenbaGaiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.SekChokuKyotuGenbaGaiLabelEx1.TabIndex = 195
        Me.SekChokuKyotuGenbaGaiLabelEx1.Text = "円"
        '
        'SekChokuKyotuKasetuGaiLabelEx1
        '
        Me.SekChokuKyotuKasetuGaiLabelEx1.AutoSize = True
        Me.SekChokuKyotuKasetuGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.SekChokuKyotuKasetuGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SekChokuKyotuKasetuGaiLabelEx1.Location = New System.Drawing.Point(130, 97)
        Me.SekChokuKyotuKasetuGaiLabelEx1.Name = "SekChokuKyotuKasetuGaiLabelEx1"
        Me.SekChokuKyotuKasetuGaiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.SekChokuKyotuKasetuGaiLabelEx1.TabIndex = 194
        Me.SekChokuKyotuKasetuGaiLabelEx1.Text = "円"
        '
        'SekChokuShobunLabelEx1
        '
        Me.SekChokuShobunLabelEx1.AutoSize = True
        Me.SekChokuShobunLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.SekChokuShobunLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SekChokuShobunLabelEx1.Location = New System.Drawing.Point(130, 76)
        Me.SekChokuShobunLabelEx1.Name = "SekChokuShobunLabelEx1"
        Me.SekChokuShobunLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.SekChokuShobunLabelEx1.TabIndex = 193
        Me.SekChokuShobunLabelEx1.Text = "円"
        '
        'SekChokuShikyuhinHiKanzaiTextBoxEx
        '
        Me.SekChokuShikyuhinHiKanzaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.SekChokuShikyuhinHiKanzaiTextBoxEx.CallNameLinkingLabel = "ChokuShikyuhinHiKanzaiLabelEx"
        Me.SekChokuShikyuhinHiKanzaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Decimal
        Me.SekChokuShikyuhinHiKanzaiTextBoxEx.DefaultValue = "0"
        Me.SekChokuShikyuhinHiKanzaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SekChokuShikyuhinHiKanzaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.SekChokuShikyuhinHiKanzaiTextBoxEx.Location = New System.Drawing.Point(18, 271)
        Me.SekChokuShikyuhinHiKanzaiTextBoxEx.MaxLength = 12
        Me.SekChokuShikyuhinHiKanzaiTextBoxEx.Name = "SekChokuShikyuhinHiKanzaiTextBoxEx"
        Me.SekChokuShikyuhinHiKanzaiTextBoxEx.Required = True
        Me.SekChokuShikyuhinHiKanzaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.SekChokuShikyuhinHiKanzaiTextBoxEx.TabIndex = 192
        Me.SekChokuShikyuhinHiKanzaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SekChokuShikyuhinHiKounyuTextBoxEx
        '
        Me.SekChokuShikyuhinHiKounyuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.SekChokuShikyuhinHiKounyuTextBoxEx.CallNameLinkingLabel = "ChokuShikyuhinHiKounyuLabelEx"
        Me.SekChokuShikyuhinHiKounyuTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Decimal
        Me.SekChokuShikyuhinHiKounyuTextBoxEx.DefaultValue = "0"
        Me.SekChokuShikyuhinHiKounyuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SekChokuShikyuhinHiKounyuTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.SekChokuShikyuhinHiKounyuTextBoxEx.Location = New System.Drawing.Point(18, 249)
        Me.SekChokuShikyuhinHiKounyuTextBoxEx.MaxLength = 12
        Me.SekChokuShikyuhinHiKounyuTextBoxEx.Name = "SekChokuShikyuhinHiKounyuTextBoxEx"
        Me.SekChokuShikyuhinHiKounyuTextBoxEx.Required = True
        Me.SekChokuShikyuhinHiKounyuTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.SekChokuShikyuhinHiKounyuTextBoxEx.TabIndex = 191
        Me.SekChokuShikyuhinHiKounyuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SekChokuShikyuhinHiTextBoxEx
        '
        Me.SekChokuShikyuhinHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.SekChokuShikyuhinHiTextBoxEx.CallNameLinkingLabel = "ChokuShikyuhinHiLabelEx"
        Me.SekChokuShikyuhinHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Decimal
        Me.SekChokuShikyuhinHiTextBoxEx.DefaultValue = "0"
        Me.SekChokuShikyuhinHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SekChokuShikyuhinHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.SekChokuShikyuhinHiTextBoxEx.Location = New System.Drawing.Point(18, 227)
        Me.SekChokuShikyuhinHiTextBoxEx.MaxLength = 12
        Me.SekChokuShikyuhinHiTextBoxEx.Name = "SekChokuShikyuhinHiTextBoxEx"
        Me.SekChokuShikyuhinHiTextBoxEx.Required = True
        Me.SekChokuShikyuhinHiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.SekChokuShikyuhinHiTextBoxEx.TabIndex = 190
        Me.SekChokuShikyuhinHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SekChokuMushoKashiKikaiHyoukaTextBoxEx
        '
        Me.SekChokuMushoKashiKikaiHyoukaTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.SekChokuMushoKashiKikaiHyoukaTextBoxEx.CallNameLinkingLabel = "ChokuMushoKashiKikaiHyoukaLabelEx"
        Me.SekChokuMushoKashiKikaiHyoukaTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Decimal
        Me.SekChokuMushoKashiKikaiHyoukaTextBoxEx.DefaultValue = "0"
        Me.SekChokuMushoKashiKikaiHyoukaTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SekChokuMushoKashiKikaiHyoukaTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.SekChokuMushoKashiKikaiHyoukaTextBoxEx.Location = New System.Drawing.Point(18, 205)
        Me.SekChokuMushoKashiKikaiHyoukaTextBoxEx.MaxLength = 12
        Me.SekChokuMushoKashiKikaiHyoukaTextBoxEx.Name = "SekChokuMushoKashiKikaiHyoukaTextBoxEx"
        Me.SekChokuMushoKashiKikaiHyoukaTextBoxEx.Required = True
        Me.SekChokuMushoKashiKikaiHyoukaTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.SekChokuMushoKashiKikaiHyoukaTextBoxEx.TabIndex = 189
        Me.SekChokuMushoKashiKikaiHyoukaTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SekChokuKanzaiHiTextBoxEx
        '
        Me.SekChokuKanzaiHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.SekChokuKanzaiHiTextBoxEx.CallNameLinkingLabel = "ChokuKanzaiHiLabelEx"
        Me.SekChokuKanzaiHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Decimal
        Me.SekChokuKanzaiHiTextBoxEx.DefaultValue = "0"
        Me.SekChokuKanzaiHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SekChokuKanzaiHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.SekChokuKanzaiHiTextBoxEx.Location = New System.Drawing.Point(18, 183)
        Me.SekChokuKanzaiHiTextBoxEx.MaxLength = 12
        Me.SekChokuKanzaiHiTextBoxEx.Name = "SekChokuKanzaiHiTextBoxEx"
        Me.SekChokuKanzaiHiTextBoxEx.Required = True
        Me.SekChokuKanzaiHiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.SekChokuKanzaiHiTextBoxEx.TabIndex = 188
        Me.SekChokuKanzaiHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SekChokuKeihiGaiTextBoxEx
        '
        Me.SekChokuKeihiGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.SekChokuKeihiGaiTextBoxEx.CallNameLinkingLabel = "ChokuKeihiGaiLabelEx"
        Me.SekChokuKeihiGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Decimal
    End Sub

End Class
End Namespace
