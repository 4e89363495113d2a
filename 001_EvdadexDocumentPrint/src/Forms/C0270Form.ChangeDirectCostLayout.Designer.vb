Namespace Forms
Partial Public Class C0270Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeChangeDirectCostLayout()
        Me.HenNewChokuKeihiGaiTextBoxEx.MaxLength = 12
        Me.HenNewChokuKeihiGaiTextBoxEx.Name = "HenNewChokuKeihiGaiTextBoxEx"
        Me.HenNewChokuKeihiGaiTextBoxEx.Required = True
        Me.HenNewChokuKeihiGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenNewChokuKeihiGaiTextBoxEx.TabIndex = 71
        Me.HenNewChokuKeihiGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenNewChokuKyotuGenbaGaiTextBoxEx
        '
        Me.HenNewChokuKyotuGenbaGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenNewChokuKyotuGenbaGaiTextBoxEx.CallNameLinkingLabel = "ChokuKyotuGenbaGaiLabelEx"
        Me.HenNewChokuKyotuGenbaGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.ValueZero
        Me.HenNewChokuKyotuGenbaGaiTextBoxEx.DefaultValue = "0"
        Me.HenNewChokuKyotuGenbaGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenNewChokuKyotuGenbaGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Number
        Me.HenNewChokuKyotuGenbaGaiTextBoxEx.Location = New System.Drawing.Point(326, 117)
        Me.HenNewChokuKyotuGenbaGaiTextBoxEx.MaxLength = 12
        Me.HenNewChokuKyotuGenbaGaiTextBoxEx.Name = "HenNewChokuKyotuGenbaGaiTextBoxEx"
        Me.HenNewChokuKyotuGenbaGaiTextBoxEx.Required = True
        Me.HenNewChokuKyotuGenbaGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenNewChokuKyotuGenbaGaiTextBoxEx.TabIndex = 69
        Me.HenNewChokuKyotuGenbaGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenNewChokuKyotuKasetuGaiTextBoxEx
        '
        Me.HenNewChokuKyotuKasetuGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenNewChokuKyotuKasetuGaiTextBoxEx.CallNameLinkingLabel = "ChokuKyotuKasetuGaiLabelEx"
        Me.HenNewChokuKyotuKasetuGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.ValueZero
        Me.HenNewChokuKyotuKasetuGaiTextBoxEx.DefaultValue = "0"
        Me.HenNewChokuKyotuKasetuGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenNewChokuKyotuKasetuGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Number
        Me.HenNewChokuKyotuKasetuGaiTextBoxEx.Location = New System.Drawing.Point(326, 95)
        Me.HenNewChokuKyotuKasetuGaiTextBoxEx.MaxLength = 12
        Me.HenNewChokuKyotuKasetuGaiTextBoxEx.Name = "HenNewChokuKyotuKasetuGaiTextBoxEx"
        Me.HenNewChokuKyotuKasetuGaiTextBoxEx.Required = True
        Me.HenNewChokuKyotuKasetuGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenNewChokuKyotuKasetuGaiTextBoxEx.TabIndex = 68
        Me.HenNewChokuKyotuKasetuGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenNewChokuShobunTextBoxEx
        '
        Me.HenNewChokuShobunTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenNewChokuShobunTextBoxEx.CallNameLinkingLabel = "ChokuShobunLabelEx"
        Me.HenNewChokuShobunTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.ValueZero
        Me.HenNewChokuShobunTextBoxEx.DefaultValue = "0"
        Me.HenNewChokuShobunTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenNewChokuShobunTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Number
        Me.HenNewChokuShobunTextBoxEx.Location = New System.Drawing.Point(326, 73)
        Me.HenNewChokuShobunTextBoxEx.MaxLength = 12
        Me.HenNewChokuShobunTextBoxEx.Name = "HenNewChokuShobunTextBoxEx"
        Me.HenNewChokuShobunTextBoxEx.Required = True
        Me.HenNewChokuShobunTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenNewChokuShobunTextBoxEx.TabIndex = 67
        Me.HenNewChokuShobunTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenNewChokuKouHiTextBoxEx
        '
        Me.HenNewChokuKouHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenNewChokuKouHiTextBoxEx.CallNameLinkingLabel = "ChokuKouHiLabelEx"
        Me.HenNewChokuKouHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.ValueZero
        Me.HenNewChokuKouHiTextBoxEx.DefaultValue = "0"
        Me.HenNewChokuKouHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenNewChokuKouHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Number
        Me.HenNewChokuKouHiTextBoxEx.Location = New System.Drawing.Point(326, 51)
        Me.HenNewChokuKouHiTextBoxEx.MaxLength = 12
        Me.HenNewChokuKouHiTextBoxEx.Name = "HenNewChokuKouHiTextBoxEx"
        Me.HenNewChokuKouHiTextBoxEx.Required = True
        Me.HenNewChokuKouHiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenNewChokuKouHiTextBoxEx.TabIndex = 66
        Me.HenNewChokuKouHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenFirstChokuGenIppanGaiTextBoxEx
        '
        Me.HenFirstChokuGenIppanGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenFirstChokuGenIppanGaiTextBoxEx.CallNameLinkingLabel = "ChokuGenIppanGaiLabelEx"
        Me.HenFirstChokuGenIppanGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.ValueZero
        Me.HenFirstChokuGenIppanGaiTextBoxEx.DefaultValue = "0"
        Me.HenFirstChokuGenIppanGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenFirstChokuGenIppanGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Number
        Me.HenFirstChokuGenIppanGaiTextBoxEx.Location = New System.Drawing.Point(172, 139)
        Me.HenFirstChokuGenIppanGaiTextBoxEx.MaxLength = 12
        Me.HenFirstChokuGenIppanGaiTextBoxEx.Name = "HenFirstChokuGenIppanGaiTextBoxEx"
        Me.HenFirstChokuGenIppanGaiTextBoxEx.Required = True
        Me.HenFirstChokuGenIppanGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenFirstChokuGenIppanGaiTextBoxEx.TabIndex = 48
        Me.HenFirstChokuGenIppanGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenFirstChokuShikyuhinHiHikariLabelEx1
        '
        Me.HenFirstChokuShikyuhinHiHikariLabelEx1.AutoSize = True
        Me.HenFirstChokuShikyuhinHiHikariLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenFirstChokuShikyuhinHiHikariLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenFirstChokuShikyuhinHiHikariLabelEx1.Location = New System.Drawing.Point(284, 274)
        Me.HenFirstChokuShikyuhinHiHikariLabelEx1.Name = "HenFirstChokuShikyuhinHiHikariLabelEx1"
        Me.HenFirstChokuShikyuhinHiHikariLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenFirstChokuShikyuhinHiHikariLabelEx1.TabIndex = 65
        Me.HenFirstChokuShikyuhinHiHikariLabelEx1.Text = "円"
        '
        'HenFirstChokuShikyuhinHiKounyuLabelEx1
        '
        Me.HenFirstChokuShikyuhinHiKounyuLabelEx1.AutoSize = True
        Me.HenFirstChokuShikyuhinHiKounyuLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenFirstChokuShikyuhinHiKounyuLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenFirstChokuShikyuhinHiKounyuLabelEx1.Location = New System.Drawing.Point(284, 252)
        Me.HenFirstChokuShikyuhinHiKounyuLabelEx1.Name = "HenFirstChokuShikyuhinHiKounyuLabelEx1"
        Me.HenFirstChokuShikyuhinHiKounyuLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenFirstChokuShikyuhinHiKounyuLabelEx1.TabIndex = 64
        Me.HenFirstChokuShikyuhinHiKounyuLabelEx1.Text = "円"
        '
        'HenFirstChokuShikyuhinHiLabelEx1
        '
        Me.HenFirstChokuShikyuhinHiLabelEx1.AutoSize = True
        Me.HenFirstChokuShikyuhinHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenFirstChokuShikyuhinHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenFirstChokuShikyuhinHiLabelEx1.Location = New System.Drawing.Point(284, 231)
        Me.HenFirstChokuShikyuhinHiLabelEx1.Name = "HenFirstChokuShikyuhinHiLabelEx1"
        Me.HenFirstChokuShikyuhinHiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenFirstChokuShikyuhinHiLabelEx1.TabIndex = 63
        Me.HenFirstChokuShikyuhinHiLabelEx1.Text = "円"
        '
        'HenFirstChokuMushoKashiKikaiHyoukaLabelEx1
        '
        Me.HenFirstChokuMushoKashiKikaiHyoukaLabelEx1.AutoSize = True
        Me.HenFirstChokuMushoKashiKikaiHyoukaLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenFirstChokuMushoKashiKikaiHyoukaLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenFirstChokuMushoKashiKikaiHyoukaLabelEx1.Location = New System.Drawing.Point(284, 208)
        Me.HenFirstChokuMushoKashiKikaiHyoukaLabelEx1.Name = "HenFirstChokuMushoKashiKikaiHyoukaLabelEx1"
        Me.HenFirstChokuMushoKashiKikaiHyoukaLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenFirstChokuMushoKashiKikaiHyoukaLabelEx1.TabIndex = 62
        Me.HenFirstChokuMushoKashiKikaiHyoukaLabelEx1.Text = "円"
        '
        'HenFirstChokuKanzaiHiLabelEx1
        '
        Me.HenFirstChokuKanzaiHiLabelEx1.AutoSize = True
        Me.HenFirstChokuKanzaiHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenFirstChokuKanzaiHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenFirstChokuKanzaiHiLabelEx1.Location = New System.Drawing.Point(284, 186)
        Me.HenFirstChokuKanzaiHiLabelEx1.Name = "HenFirstChokuKanzaiHiLabelEx1"
        Me.HenFirstChokuKanzaiHiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenFirstChokuKanzaiHiLabelEx1.TabIndex = 61
        Me.HenFirstChokuKanzaiHiLabelEx1.Text = "円"
        '
        'HenFirstChokuKeihiGaiLabelEx1
        '
        Me.HenFirstChokuKeihiGaiLabelEx1.AutoSize = True
        Me.HenFirstChokuKeihiGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenFirstChokuKeihiGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenFirstChokuKeihiGaiLabelEx1.Location = New System.Drawing.Point(284, 164)
        Me.HenFirstChokuKeihiGaiLabelEx1.Name = "HenFirstChokuKeihiGaiLabelEx1"
        Me.HenFirstChokuKeihiGaiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenFirstChokuKeihiGaiLabelEx1.TabIndex = 60
        Me.HenFirstChokuKeihiGaiLabelEx1.Text = "円"
        '
        'HenFirstChokuGenIppanGaiLabelEx1
        '
        Me.HenFirstChokuGenIppanGaiLabelEx1.AutoSize = True
        Me.HenFirstChokuGenIppanGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenFirstChokuGenIppanGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenFirstChokuGenIppanGaiLabelEx1.Location = New System.Drawing.Point(284, 142)
        Me.HenFirstChokuGenIppanGaiLabelEx1.Name = "HenFirstChokuGenIppanGaiLabelEx1"
        Me.HenFirstChokuGenIppanGaiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenFirstChokuGenIppanGaiLabelEx1.TabIndex = 59
        Me.HenFirstChokuGenIppanGaiLabelEx1.Text = "円"
        '
        'HenFirstChokuKyotuGenbaGaiLabelEx1
        '
        Me.HenFirstChokuKyotuGenbaGaiLabelEx1.AutoSize = True
        Me.HenFirstChokuKyotuGenbaGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenFirstChokuKyotuGenbaGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenFirstChokuKyotuGenbaGaiLabelEx1.Location = New System.Drawing.Point(284, 120)
        Me.HenFirstChokuKyotuGenbaGaiLabelEx1.Name = "HenFirstChokuKyotuGenbaGaiLabelEx1"
        Me.HenFirstChokuKyotuGenbaGaiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenFirstChokuKyotuGenbaGaiLabelEx1.TabIndex = 58
        Me.HenFirstChokuKyotuGenbaGaiLabelEx1.Text = "円"
        '
        'HenFirstChokuKyotuKasetuGaiLabelEx1
        '
        Me.HenFirstChokuKyotuKasetuGaiLabelEx1.AutoSize = True
        Me.HenFirstChokuKyotuKasetuGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenFirstChokuKyotuKasetuGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenFirstChokuKyotuKasetuGaiLabelEx1.Location = New System.Drawing.Point(284, 97)
        Me.HenFirstChokuKyotuKasetuGaiLabelEx1.Name = "HenFirstChokuKyotuKasetuGaiLabelEx1"
        Me.HenFirstChokuKyotuKasetuGaiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenFirstChokuKyotuKasetuGaiLabelEx1.TabIndex = 57
        Me.HenFirstChokuKyotuKasetuGaiLabelEx1.Text = "円"
        '
        'HenFirstChokuShobunLabelEx1
        '
        Me.HenFirstChokuShobunLabelEx1.AutoSize = True
        Me.HenFirstChokuShobunLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenFirstChokuShobunLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenFirstChokuShobunLabelEx1.Location = New System.Drawing.Point(284, 76)
        Me.HenFirstChokuShobunLabelEx1.Name = "HenFirstChokuShobunLabelEx1"
        Me.HenFirstChokuShobunLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenFirstChokuShobunLabelEx1.TabIndex = 56
        Me.HenFirstChokuShobunLabelEx1.Text = "円"
        '
        'HenFirstChokuKouHiLabelEx1
        '
        Me.HenFirstChokuKouHiLabelEx1.AutoSize = True
        Me.HenFirstChokuKouHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenFirstChokuKouHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenFirstChokuKouHiLabelEx1.Location = New System.Drawing.Point(284, 54)
        Me.HenFirstChokuKouHiLabelEx1.Name = "HenFirstChokuKouHiLabelEx1"
        Me.HenFirstChokuKouHiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenFirstChokuKouHiLabelEx1.TabIndex = 55
        Me.HenFirstChokuKouHiLabelEx1.Text = "円"
        '
        'HenFirstChokuShikyuhinHiKanzaiTextBoxEx
        '
        Me.HenFirstChokuShikyuhinHiKanzaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenFirstChokuShikyuhinHiKanzaiTextBoxEx.CallNameLinkingLabel = "ChokuShikyuhinHiKanzaiLabelEx"
        Me.HenFirstChokuShikyuhinHiKanzaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.ValueZero
        Me.HenFirstChokuShikyuhinHiKanzaiTextBoxEx.DefaultValue = "0"
        Me.HenFirstChokuShikyuhinHiKanzaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenFirstChokuShikyuhinHiKanzaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Number
        Me.HenFirstChokuShikyuhinHiKanzaiTextBoxEx.Location = New System.Drawing.Point(172, 271)
        Me.HenFirstChokuShikyuhinHiKanzaiTextBoxEx.MaxLength = 12
        Me.HenFirstChokuShikyuhinHiKanzaiTextBoxEx.Name = "HenFirstChokuShikyuhinHiKanzaiTextBoxEx"
        Me.HenFirstChokuShikyuhinHiKanzaiTextBoxEx.Required = True
        Me.HenFirstChokuShikyuhinHiKanzaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenFirstChokuShikyuhinHiKanzaiTextBoxEx.TabIndex = 54
        Me.HenFirstChokuShikyuhinHiKanzaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenFirstChokuShikyuhinHiKounyuTextBoxEx
        '
        Me.HenFirstChokuShikyuhinHiKounyuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenFirstChokuShikyuhinHiKounyuTextBoxEx.CallNameLinkingLabel = "ChokuShikyuhinHiKounyuLabelEx"
        Me.HenFirstChokuShikyuhinHiKounyuTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.ValueZero
        Me.HenFirstChokuShikyuhinHiKounyuTextBoxEx.DefaultValue = "0"
        Me.HenFirstChokuShikyuhinHiKounyuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenFirstChokuShikyuhinHiKounyuTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Number
        Me.HenFirstChokuShikyuhinHiKounyuTextBoxEx.Location = New System.Drawing.Point(172, 249)
        Me.HenFirstChokuShikyuhinHiKounyuTextBoxEx.MaxLength = 12
        Me.HenFirstChokuShikyuhinHiKounyuTextBoxEx.Name = "HenFirstChokuShikyuhinHiKounyuTextBoxEx"
        Me.HenFirstChokuShikyuhinHiKounyuTextBoxEx.Required = True
        Me.HenFirstChokuShikyuhinHiKounyuTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenFirstChokuShikyuhinHiKounyuTextBoxEx.TabIndex = 53
        Me.HenFirstChokuShikyuhinHiKounyuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenFirstChokuShikyuhinHiTextBoxEx
        '
        Me.HenFirstChokuShikyuhinHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenFirstChokuShikyuhinHiTextBoxEx.CallNameLinkingLabel = "ChokuShikyuhinHiLabelEx"
        Me.HenFirstChokuShikyuhinHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.ValueZero
        Me.HenFirstChokuShikyuhinHiTextBoxEx.DefaultValue = "0"
        Me.HenFirstChokuShikyuhinHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenFirstChokuShikyuhinHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Number
        Me.HenFirstChokuShikyuhinHiTextBoxEx.Location = New System.Drawing.Point(172, 227)
        Me.HenFirstChokuShikyuhinHiTextBoxEx.MaxLength = 12
        Me.HenFirstChokuShikyuhinHiTextBoxEx.Name = "HenFirstChokuShikyuhinHiTextBoxEx"
        Me.HenFirstChokuShikyuhinHiTextBoxEx.Required = True
        Me.HenFirstChokuShikyuhinHiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenFirstChokuShikyuhinHiTextBoxEx.TabIndex = 52
        Me.HenFirstChokuShikyuhinHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenFirstChokuMushoKashiKikaiHyoukaTextBoxEx
        '
        Me.HenFirstChokuMushoKashiKikaiHyoukaTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenFirstChokuMushoKashiKikaiHyoukaTextBoxEx.CallNameLinkingLabel = "ChokuMushoKashiKikaiHyoukaLabelEx"
        Me.HenFirstChokuMushoKashiKikaiHyoukaTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.ValueZero
        Me.HenFirstChokuMushoKashiKikaiHyoukaTextBoxEx.DefaultValue = "0"
        Me.HenFirstChokuMushoKashiKikaiHyoukaTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenFirstChokuMushoKashiKikaiHyoukaTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Number
        Me.HenFirstChokuMushoKashiKikaiHyoukaTextBoxEx.Location = New System.Drawing.Point(172, 205)
        Me.HenFirstChokuMushoKashiKikaiHyoukaTextBoxEx.MaxLength = 12
        Me.HenFirstChokuMushoKashiKikaiHyoukaTextBoxEx.Name = "HenFirstChokuMushoKashiKikaiHyoukaTextBoxEx"
        Me.HenFirstChokuMushoKashiKikaiHyoukaTextBoxEx.Required = True
        Me.HenFirstChokuMushoKashiKikaiHyoukaTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenFirstChokuMushoKashiKikaiHyoukaTextBoxEx.TabIndex = 51
        Me.HenFirstChokuMushoKashiKikaiHyoukaTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenFirstChokuKanzaiHiTextBoxEx
        '
        Me.HenFirstChokuKanzaiHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenFirstChokuKanzaiHiTextBoxEx.CallNameLinkingLabel = "ChokuKanzaiHiLabelEx"
        Me.HenFirstChokuKanzaiHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.ValueZero
        Me.HenFirstChokuKanzaiHiTextBoxEx.DefaultValue = "0"
        Me.HenFirstChokuKanzaiHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenFirstChokuKanzaiHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Number
        Me.HenFirstChokuKanzaiHiTextBoxEx.Location = New System.Drawing.Point(172, 183)
        Me.HenFirstChokuKanzaiHiTextBoxEx.MaxLength = 12
        Me.HenFirstChokuKanzaiHiTextBoxEx.Name = "HenFirstChokuKanzaiHiTextBoxEx"
        Me.HenFirstChokuKanzaiHiTextBoxEx.Required = True
        Me.HenFirstChokuKanzaiHiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenFirstChokuKanzaiHiTextBoxEx.TabIndex = 50
        Me.HenFirstChokuKanzaiHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenFirstChokuKeihiGaiTextBoxEx
        '
        Me.HenFirstChokuKeihiGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenFirstChokuKeihiGaiTextBoxEx.CallNameLinkingLabel = "ChokuKeihiGaiLabelEx"
        Me.HenFirstChokuKeihiGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.ValueZero
        Me.HenFirstChokuKeihiGaiTextBoxEx.DefaultValue = "0"
        Me.HenFirstChokuKeihiGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenFirstChokuKeihiGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Number
        Me.HenFirstChokuKeihiGaiTextBoxEx.Location = New System.Drawing.Point(172, 161)
        Me.HenFirstChokuKeihiGaiTextBoxEx.MaxLength = 12
        Me.HenFirstChokuKeihiGaiTextBoxEx.Name = "HenFirstChokuKeihiGaiTextBoxEx"
        Me.HenFirstChokuKeihiGaiTextBoxEx.Required = True
        Me.HenFirstChokuKeihiGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenFirstChokuKeihiGaiTextBoxEx.TabIndex = 49
        Me.HenFirstChokuKeihiGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenFirstChokuKyotuGenbaGaiTextBoxEx
        '
        Me.HenFirstChokuKyotuGenbaGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenFirstChokuKyotuGenbaGaiTextBoxEx.CallNameLinkingLabel = "ChokuKyotuGenbaGaiLabelEx"
        Me.HenFirstChokuKyotuGenbaGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.ValueZero
        Me.HenFirstChokuKyotuGenbaGaiTextBoxEx.DefaultValue = "0"
        Me.HenFirstChokuKyotuGenbaGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenFirstChokuKyotuGenbaGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Number
        Me.HenFirstChokuKyotuGenbaGaiTextBoxEx.Location = New System.Drawing.Point(172, 117)
        Me.HenFirstChokuKyotuGenbaGaiTextBoxEx.MaxLength = 12
        Me.HenFirstChokuKyotuGenbaGaiTextBoxEx.Name = "HenFirstChokuKyotuGenbaGaiTextBoxEx"
        Me.HenFirstChokuKyotuGenbaGaiTextBoxEx.Required = True
        Me.HenFirstChokuKyotuGenbaGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenFirstChokuKyotuGenbaGaiTextBoxEx.TabIndex = 47
        Me.HenFirstChokuKyotuGenbaGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenFirstChokuKyotuKasetuGaiTextBoxEx
        '
        Me.HenFirstChokuKyotuKasetuGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenFirstChokuKyotuKasetuGaiTextBoxEx.CallNameLinkingLabel = "ChokuKyotuKasetuGaiLabelEx"
        Me.HenFirstChokuKyotuKasetuGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.ValueZero
        Me.HenFirstChokuKyotuKasetuGaiTextBoxEx.DefaultValue = "0"
        Me.HenFirstChokuKyotuKasetuGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenFirstChokuKyotuKasetuGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Number
        Me.HenFirstChokuKyotuKasetuGaiTextBoxEx.Location = New System.Drawing.Point(172, 95)
        Me.HenFirstChokuKyotuKasetuGaiTextBoxEx.MaxLength = 12
        Me.HenFirstChokuKyotuKasetuGaiTextBoxEx.Name = "HenFirstChokuKyotuKasetuGaiTextBoxEx"
        Me.HenFirstChokuKyotuKasetuGaiTextBoxEx.Required = True
        Me.HenFirstChokuKyotuKasetuGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenFirstChokuKyotuKasetuGaiTextBoxEx.TabIndex = 46
        Me.HenFirstChokuKyotuKasetuGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenFirstChokuShobunTextBoxEx
        '
        Me.HenFirstChokuShobunTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenFirstChokuShobunTextBoxEx.CallNameLinkingLabel = "ChokuShobunLabelEx"
        Me.HenFirstChokuShobunTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.ValueZero
        Me.HenFirstChokuShobunTextBoxEx.DefaultValue = "0"
        Me.HenFirstChokuShobunTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenFirstChokuShobunTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Number
        Me.HenFirstChokuShobunTextBoxEx.Location = New System.Drawing.Point(172, 73)
        Me.HenFirstChokuShobunTextBoxEx.MaxLength = 12
        Me.HenFirstChokuShobunTextBoxEx.Name = "HenFirstChokuShobunTextBoxEx"
        Me.HenFirstChokuShobunTextBoxEx.Required = True
        Me.HenFirstChokuShobunTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenFirstChokuShobunTextBoxEx.TabIndex = 45
        Me.HenFirstChokuShobunTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenFirstChokuKouHiTextBoxEx
        '
        Me.HenFirstChokuKouHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenFirstChokuKouHiTextBoxEx.CallNameLinkingLabel = "ChokuKouHiLabelEx"
        Me.HenFirstChokuKouHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.ValueZero
        Me.HenFirstChokuKouHiTextBoxEx.DefaultValue = "0"
        Me.HenFirstChokuKouHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenFirstChokuKouHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Number
        Me.HenFirstChokuKouHiTextBoxEx.Location = New System.Drawing.Point(172, 51)
        Me.HenFirstChokuKouHiTextBoxEx.MaxLength = 12
        Me.HenFirstChokuKouHiTextBoxEx.Name = "HenFirstChokuKouHiTextBoxEx"
        Me.HenFirstChokuKouHiTextBoxEx.Required = True
        Me.HenFirstChokuKouHiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenFirstChokuKouHiTextBoxEx.TabIndex = 44
        Me.HenFirstChokuKouHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenSekChokuGenIppanGaiTextBoxEx
        '
        Me.HenSekChokuGenIppanGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenSekChokuGenIppanGaiTextBoxEx.CallNameLinkingLabel = "ChokuGenIppanGaiLabelEx"
        Me.HenSekChokuGenIppanGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.ValueZero
        Me.HenSekChokuGenIppanGaiTextBoxEx.DefaultValue = "0"
        Me.HenSekChokuGenIppanGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenSekChokuGenIppanGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Number
        Me.HenSekChokuGenIppanGaiTextBoxEx.Location = New System.Drawing.Point(18, 139)
        Me.HenSekChokuGenIppanGaiTextBoxEx.MaxLength = 12
        Me.HenSekChokuGenIppanGaiTextBoxEx.Name = "HenSekChokuGenIppanGaiTextBoxEx"
        Me.HenSekChokuGenIppanGaiTextBoxEx.Required = True
        Me.HenSekChokuGenIppanGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenSekChokuGenIppanGaiTextBoxEx.TabIndex = 26
        Me.HenSekChokuGenIppanGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenSekChokuShikyuhinHiHikariLabelEx1
        '
        Me.HenSekChokuShikyuhinHiHikariLabelEx1.AutoSize = True
        Me.HenSekChokuShikyuhinHiHikariLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenSekChokuShikyuhinHiHikariLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenSekChokuShikyuhinHiHikariLabelEx1.Location = New System.Drawing.Point(130, 274)
        Me.HenSekChokuShikyuhinHiHikariLabelEx1.Name = "HenSekChokuShikyuhinHiHikariLabelEx1"
        Me.HenSekChokuShikyuhinHiHikariLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenSekChokuShikyuhinHiHikariLabelEx1.TabIndex = 43
        Me.HenSekChokuShikyuhinHiHikariLabelEx1.Text = "円"
        '
        'HenSekChokuShikyuhinHiDenryokuLabelEx1
        '
        Me.HenSekChokuShikyuhinHiDenryokuLabelEx1.AutoSize = True
        Me.HenSekChokuShikyuhinHiDenryokuLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenSekChokuShikyuhinHiDenryokuLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenSekChokuShikyuhinHiDenryokuLabelEx1.Location = New System.Drawing.Point(130, 252)
        Me.HenSekChokuShikyuhinHiDenryokuLabelEx1.Name = "HenSekChokuShikyuhinHiDenryokuLabelEx1"
        Me.HenSekChokuShikyuhinHiDenryokuLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenSekChokuShikyuhinHiDenryokuLabelEx1.TabIndex = 42
        Me.HenSekChokuShikyuhinHiDenryokuLabelEx1.Text = "円"
        '
        'HenSekChokuShikyuhinHiKounyuLabelEx1
        '
        Me.HenSekChokuShikyuhinHiKounyuLabelEx1.AutoSize = True
        Me.HenSekChokuShikyuhinHiKounyuLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenSekChokuShikyuhinHiKounyuLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenSekChokuShikyuhinHiKounyuLabelEx1.Location = New System.Drawing.Point(130, 231)
        Me.HenSekChokuShikyuhinHiKounyuLabelEx1.Name = "HenSekChokuShikyuhinHiKounyuLabelEx1"
        Me.HenSekChokuShikyuhinHiKounyuLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenSekChokuShikyuhinHiKounyuLabelEx1.TabIndex = 41
        Me.HenSekChokuShikyuhinHiKounyuLabelEx1.Text = "円"
        '
        'HenSekChokuShikyuhinHiLabelEx1
        '
        Me.HenSekChokuShikyuhinHiLabelEx1.AutoSize = True
        Me.HenSekChokuShikyuhinHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenSekChokuShikyuhinHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenSekChokuShikyuhinHiLabelEx1.Location = New System.Drawing.Point(130, 208)
        Me.HenSekChokuShikyuhinHiLabelEx1.Name = "HenSekChokuShikyuhinHiLabelEx1"
        Me.HenSekChokuShikyuhinHiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenSekChokuShikyuhinHiLabelEx1.TabIndex = 40
        Me.HenSekChokuShikyuhinHiLabelEx1.Text = "円"
        '
        'HenSekChokuMushoKashiKikaiHyoukaLabelEx1
        '
        Me.HenSekChokuMushoKashiKikaiHyoukaLabelEx1.AutoSize = True
        Me.HenSekChokuMushoKashiKikaiHyoukaLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenSekChokuMushoKashiKikaiHyoukaLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenSekChokuMushoKashiKikaiHyoukaLabelEx1.Location = New System.Drawing.Point(130, 186)
        Me.HenSekChokuMushoKashiKikaiHyoukaLabelEx1.Name = "HenSekChokuMushoKashiKikaiHyoukaLabelEx1"
        Me.HenSekChokuMushoKashiKikaiHyoukaLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenSekChokuMushoKashiKikaiHyoukaLabelEx1.TabIndex = 39
        Me.HenSekChokuMushoKashiKikaiHyoukaLabelEx1.Text = "円"
        '
        'HenSekChokuKanzaiHiLabelEx1
        '
        Me.HenSekChokuKanzaiHiLabelEx1.AutoSize = True
        Me.HenSekChokuKanzaiHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenSekChokuKanzaiHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenSekChokuKanzaiHiLabelEx1.Location = New System.Drawing.Point(130, 164)
        Me.HenSekChokuKanzaiHiLabelEx1.Name = "HenSekChokuKanzaiHiLabelEx1"
        Me.HenSekChokuKanzaiHiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenSekChokuKanzaiHiLabelEx1.TabIndex = 38
        Me.HenSekChokuKanzaiHiLabelEx1.Text = "円"
        '
        'HenSekChokuKeihiGaiLabelEx11
        '
        Me.HenSekChokuKeihiGaiLabelEx11.AutoSize = True
        Me.HenSekChokuKeihiGaiLabelEx11.BackColor = System.Drawing.SystemColors.Control
        Me.HenSekChokuKeihiGaiLabelEx11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenSekChokuKeihiGaiLabelEx11.Location = New System.Drawing.Point(130, 142)
        Me.HenSekChokuKeihiGaiLabelEx11.Name = "HenSekChokuKeihiGaiLabelEx11"
        Me.HenSekChokuKeihiGaiLabelEx11.Size = New System.Drawing.Size(21, 13)
        Me.HenSekChokuKeihiGaiLabelEx11.TabIndex = 37
        Me.HenSekChokuKeihiGaiLabelEx11.Text = "円"
        '
        'HenSekChokuKyotuGenbaGaiLabelEx1
        '
        Me.HenSekChokuKyotuGenbaGaiLabelEx1.AutoSize = True
        Me.HenSekChokuKyotuGenbaGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenSekChokuKyotuGenbaGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenSekChokuKyotuGenbaGaiLabelEx1.Location = New System.Drawing.Point(130, 120)
        Me.HenSekChokuKyotuGenbaGaiLabelEx1.Name = "HenSekChokuKyotuGenbaGaiLabelEx1"
        Me.HenSekChokuKyotuGenbaGaiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenSekChokuKyotuGenbaGaiLabelEx1.TabIndex = 36
        Me.HenSekChokuKyotuGenbaGaiLabelEx1.Text = "円"
        '
        'HenSekChokuKyotuKasetuGaiLabelEx1
        '
        Me.HenSekChokuKyotuKasetuGaiLabelEx1.AutoSize = True
        Me.HenSekChokuKyotuKasetuGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenSekChokuKyotuKasetuGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenSekChokuKyotuKasetuGaiLabelEx1.Location = New System.Drawing.Point(130, 97)
        Me.HenSekChokuKyotuKasetuGaiLabelEx1.Name = "HenSekChokuKyotuKasetuGaiLabelEx1"
        Me.HenSekChokuKyotuKasetuGaiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenSekChokuKyotuKasetuGaiLabelEx1.TabIndex = 35
        Me.HenSekChokuKyotuKasetuGaiLabelEx1.Text = "円"
        '
        'HenSekChokuShobunLabelEx1
        '
        Me.HenSekChokuShobunLabelEx1.AutoSize = True
        Me.HenSekChokuShobunLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenSekChokuShobunLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenSekChokuShobunLabelEx1.Location = New System.Drawing.Point(130, 76)
        Me.HenSekChokuShobunLabelEx1.Name = "HenSekChokuShobunLabelEx1"
        Me.HenSekChokuShobunLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenSekChokuShobunLabelEx1.TabIndex = 34
        Me.HenSekChokuShobunLabelEx1.Text = "円"
        '
        'HenSekChokuKouHiLabelEx1
        '
        Me.HenSekChokuKouHiLabelEx1.AutoSize = True
        Me.HenSekChokuKouHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenSekChokuKouHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenSekChokuKouHiLabelEx1.Location = New System.Drawing.Point(130, 54)
        Me.HenSekChokuKouHiLabelEx1.Name = "HenSekChokuKouHiLabelEx1"
        Me.HenSekChokuKouHiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenSekChokuKouHiLabelEx1.TabIndex = 33
        Me.HenSekChokuKouHiLabelEx1.Text = "円"
        '
        'HenSekChokuShikyuhinHiKanzaiTextBoxEx
        '
        Me.HenSekChokuShikyuhinHiKanzaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenSekChokuShikyuhinHiKanzaiTextBoxEx.CallNameLinkingLabel = "ChokuShikyuhinHiKanzaiLabelEx"
        Me.HenSekChokuShikyuhinHiKanzaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.ValueZero
        Me.HenSekChokuShikyuhinHiKanzaiTextBoxEx.DefaultValue = "0"
        Me.HenSekChokuShikyuhinHiKanzaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenSekChokuShikyuhinHiKanzaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Number
        Me.HenSekChokuShikyuhinHiKanzaiTextBoxEx.Location = New System.Drawing.Point(18, 271)
        Me.HenSekChokuShikyuhinHiKanzaiTextBoxEx.MaxLength = 12
        Me.HenSekChokuShikyuhinHiKanzaiTextBoxEx.Name = "HenSekChokuShikyuhinHiKanzaiTextBoxEx"
        Me.HenSekChokuShikyuhinHiKanzaiTextBoxEx.Required = True
        Me.HenSekChokuShikyuhinHiKanzaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenSekChokuShikyuhinHiKanzaiTextBoxEx.TabIndex = 32
        Me.HenSekChokuShikyuhinHiKanzaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenSekChokuShikyuhinHiKounyuTextBoxEx
        '
        Me.HenSekChokuShikyuhinHiKounyuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenSekChokuShikyuhinHiKounyuTextBoxEx.CallNameLinkingLabel = "ChokuShikyuhinHiKounyuLabelEx"
        Me.HenSekChokuShikyuhinHiKounyuTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.ValueZero
        Me.HenSekChokuShikyuhinHiKounyuTextBoxEx.DefaultValue = "0"
        Me.HenSekChokuShikyuhinHiKounyuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenSekChokuShikyuhinHiKounyuTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Number
        Me.HenSekChokuShikyuhinHiKounyuTextBoxEx.Location = New System.Drawing.Point(18, 249)
        Me.HenSekChokuShikyuhinHiKounyuTextBoxEx.MaxLength = 12
        Me.HenSekChokuShikyuhinHiKounyuTextBoxEx.Name = "HenSekChokuShikyuhinHiKounyuTextBoxEx"
        Me.HenSekChokuShikyuhinHiKounyuTextBoxEx.Required = True
        Me.HenSekChokuShikyuhinHiKounyuTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenSekChokuShikyuhinHiKounyuTextBoxEx.TabIndex = 31
        Me.HenSekChokuShikyuhinHiKounyuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenSekChokuShikyuhinHiTextBoxEx
        '
        Me.HenSekChokuShikyuhinHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenSekChokuShikyuhinHiTextBoxEx.CallNameLinkingLabel = "ChokuShikyuhinHiLabelEx"
        Me.HenSekChokuShikyuhinHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.ValueZero
        Me.HenSekChokuShikyuhinHiTextBoxEx.DefaultValue = "0"
        Me.HenSekChokuShikyuhinHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenSekChokuShikyuhinHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Number
        Me.HenSekChokuShikyuhinHiTextBoxEx.Location = New System.Drawing.Point(18, 227)
        Me.HenSekChokuShikyuhinHiTextBoxEx.MaxLength = 12
        Me.HenSekChokuShikyuhinHiTextBoxEx.Name = "HenSekChokuShikyuhinHiTextBoxEx"
        Me.HenSekChokuShikyuhinHiTextBoxEx.Required = True
        Me.HenSekChokuShikyuhinHiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenSekChokuShikyuhinHiTextBoxEx.TabIndex = 30
        Me.HenSekChokuShikyuhinHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenSekChokuMushoKashiKikaiHyoukaTextBoxEx
        '
        Me.HenSekChokuMushoKashiKikaiHyoukaTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenSekChokuMushoKashiKikaiHyoukaTextBoxEx.CallNameLinkingLabel = "ChokuMushoKashiKikaiHyoukaLabelEx"
        Me.HenSekChokuMushoKashiKikaiHyoukaTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.ValueZero
        Me.HenSekChokuMushoKashiKikaiHyoukaTextBoxEx.DefaultValue = "0"
        Me.HenSekChokuMushoKashiKikaiHyoukaTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenSekChokuMushoKashiKikaiHyoukaTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Number
        Me.HenSekChokuMushoKashiKikaiHyoukaTextBoxEx.Location = New System.Drawing.Point(18, 205)
        Me.HenSekChokuMushoKashiKikaiHyoukaTextBoxEx.MaxLength = 12
        Me.HenSekChokuMushoKashiKikaiHyoukaTextBoxEx.Name = "HenSekChokuMushoKashiKikaiHyoukaTextBoxEx"
        Me.HenSekChokuMushoKashiKikaiHyoukaTextBoxEx.Required = True
        Me.HenSekChokuMushoKashiKikaiHyoukaTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenSekChokuMushoKashiKikaiHyoukaTextBoxEx.TabIndex = 29
        Me.HenSekChokuMushoKashiKikaiHyoukaTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenSekChokuKanzaiHiTextBoxEx
        '
        Me.HenSekChokuKanzaiHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenSekChokuKanzaiHiTextBoxEx.CallNameLinkingLabel = "ChokuKanzaiHiLabelEx"
        Me.HenSekChokuKanzaiHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.ValueZero
        Me.HenSekChokuKanzaiHiTextBoxEx.DefaultValue = "0"
        Me.HenSekChokuKanzaiHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenSekChokuKanzaiHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Number
        Me.HenSekChokuKanzaiHiTextBoxEx.Location = New System.Drawing.Point(18, 183)
        Me.HenSekChokuKanzaiHiTextBoxEx.MaxLength = 12
        Me.HenSekChokuKanzaiHiTextBoxEx.Name = "HenSekChokuKanzaiHiTextBoxEx"
        Me.HenSekChokuKanzaiHiTextBoxEx.Required = True
        Me.HenSekChokuKanzaiHiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenSekChokuKanzaiHiTextBoxEx.TabIndex = 28
        Me.HenSekChokuKanzaiHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenSekChokuKeihiGaiTextBoxEx
        '
        Me.HenSekChokuKeihiGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenSekChokuKeihiGaiTextBoxEx.CallNameLinkingLabel = "ChokuKeihiGaiLabelEx"
        Me.HenSekChokuKeihiGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.ValueZero
        Me.HenSekChokuKeihiGaiTextBoxEx.DefaultValue = "0"
        Me.HenSekChokuKeihiGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenSekChokuKeihiGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Number
        Me.HenSekChokuKeihiGaiTextBoxEx.Location = New System.Drawing.Point(18, 161)
        Me.HenSekChokuKeihiGaiTextBoxEx.MaxLength = 12
        Me.HenSekChokuKeihiGaiTextBoxEx.Name = "HenSekChokuKeihiGaiTextBoxEx"
        Me.HenSekChokuKeihiGaiTextBoxEx.Required = True
        Me.HenSekChokuKeihiGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenSekChokuKeihiGaiTextBoxEx.TabIndex = 27
        Me.HenSekChokuKeihiGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenSekChokuKyotuGenbaGaiTextBoxEx
        '
        Me.HenSekChokuKyotuGenbaGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenSekChokuKyotuGenbaGaiTextBoxEx.CallNameLinkingLabel = "ChokuKyotuGenbaGaiLabelEx"
        Me.HenSekChokuKyotuGenbaGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.ValueZero
        Me.HenSekChokuKyotuGenbaGaiTextBoxEx.DefaultValue = "0"
        Me.HenSekChokuKyotuGenbaGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenSekChokuKyotuGenbaGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Number
        Me.HenSekChokuKyotuGenbaGaiTextBoxEx.Location = New System.Drawing.Point(18, 117)
        Me.HenSekChokuKyotuGenbaGaiTextBoxEx.MaxLength = 12
        Me.HenSekChokuKyotuGenbaGaiTextBoxEx.Name = "HenSekChokuKyotuGenbaGaiTextBoxEx"
        Me.HenSekChokuKyotuGenbaGaiTextBoxEx.Required = True
        Me.HenSekChokuKyotuGenbaGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenSekChokuKyotuGenbaGaiTextBoxEx.TabIndex = 25
        Me.HenSekChokuKyotuGenbaGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenSekChokuKyotuKasetuGaiTextBoxEx
        '
        Me.HenSekChokuKyotuKasetuGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenSekChokuKyotuKasetuGaiTextBoxEx.CallNameLinkingLabel = "ChokuKyotuKasetuGaiLabelEx"
        Me.HenSekChokuKyotuKasetuGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.ValueZero
        Me.HenSekChokuKyotuKasetuGaiTextBoxEx.DefaultValue = "0"
        Me.HenSekChokuKyotuKasetuGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenSekChokuKyotuKasetuGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Number
        Me.HenSekChokuKyotuKasetuGaiTextBoxEx.Location = New System.Drawing.Point(18, 95)
        Me.HenSekChokuKyotuKasetuGaiTextBoxEx.MaxLength = 12
        Me.HenSekChokuKyotuKasetuGaiTextBoxEx.Name = "HenSekChokuKyotuKasetuGaiTextBoxEx"
        Me.HenSekChokuKyotuKasetuGaiTextBoxEx.Required = True
        Me.HenSekChokuKyotuKasetuGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenSekChokuKyotuKasetuGaiTextBoxEx.TabIndex = 24
        Me.HenSekChokuKyotuKasetuGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenSekChokuShobunTextBoxEx
        '
        Me.HenSekChokuShobunTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenSekChokuShobunTextBoxEx.CallNameLinkingLabel = "ChokuShobunLabelEx"
        Me.HenSekChokuShobunTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.ValueZero
        Me.HenSekChokuShobunTextBoxEx.DefaultValue = "0"
        Me.HenSekChokuShobunTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenSekChokuShobunTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Number
        Me.HenSekChokuShobunTextBoxEx.Location = New System.Drawing.Point(18, 73)
        Me.HenSekChokuShobunTextBoxEx.MaxLength = 12
        Me.HenSekChokuShobunTextBoxEx.Name = "HenSekChokuShobunTextBoxEx"
        Me.HenSekChokuShobunTextBoxEx.Required = True
        Me.HenSekChokuShobunTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenSekChokuShobunTextBoxEx.TabIndex = 23
        Me.HenSekChokuShobunTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenSekChokuKouHiTextBoxEx
        '
        Me.HenSekChokuKouHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenSekChokuKouHiTextBoxEx.CallNameLinkingLabel = "ChokuKouHiLabelEx"
        Me.HenSekChokuKouHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.ValueZero
        Me.HenSekChokuKouHiTextBoxEx.DefaultValue = "0"
        Me.HenSekChokuKouHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenSekChokuKouHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Number
        Me.HenSekChokuKouHiTextBoxEx.Location = New System.Drawing.Point(18, 51)
        Me.HenSekChokuKouHiTextBoxEx.MaxLength = 12
        Me.HenSekChokuKouHiTextBoxEx.Name = "HenSekChokuKouHiTextBoxEx"
        Me.HenSekChokuKouHiTextBoxEx.Required = True
        Me.HenSekChokuKouHiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenSekChokuKouHiTextBoxEx.TabIndex = 22
        Me.HenSekChokuKouHiTextBoxEx.Text = "123456789012"
        Me.HenSekChokuKouHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenNewLabelEx
        '
        Me.HenNewLabelEx.AutoSize = True
        Me.HenNewLabelEx.BackColor = System.Drawing.SystemColors.Control
    End Sub

End Class
End Namespace
