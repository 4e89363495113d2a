Namespace Forms
Partial Class C0210Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeDirectCostAndHeaderComponents()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(C0210Form))
        Me.TyokuKojiGroupBox.Controls.Add(Me.TyokuKeihiGaiTextBoxEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.TyokuKeihiGaiLabelEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.Yen4LabelEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.Yen3LabelEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.Yen2LabelEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.Yen1LabelEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.TyokuKyotuGenGaiTextBoxEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.TyokuSyobunTextBoxEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.TyokuKyotuKaGaiTextBoxEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.TyokuKyotuGenGaiLabelEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.TyokuSyobunLabelEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.TyokuKyotuKaGaiLabelEx)
        Me.TyokuKojiGroupBox.Location = New System.Drawing.Point(320, 6)
        Me.TyokuKojiGroupBox.Name = "TyokuKojiGroupBox"
        Me.TyokuKojiGroupBox.Size = New System.Drawing.Size(906, 172)
        Me.TyokuKojiGroupBox.TabIndex = 1
        Me.TyokuKojiGroupBox.TabStop = False
        Me.TyokuKojiGroupBox.Text = "直接工事指定値"
        '
        'LabelEx11
        '
        Me.LabelEx11.AutoSize = True
        Me.LabelEx11.BackColor = System.Drawing.SystemColors.Control
        Me.LabelEx11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelEx11.Location = New System.Drawing.Point(394, 151)
        Me.LabelEx11.Name = "LabelEx11"
        Me.LabelEx11.Size = New System.Drawing.Size(26, 17)
        Me.LabelEx11.TabIndex = 17
        Me.LabelEx11.Text = "円"
        '
        'Yen8LabelEx
        '
        Me.Yen8LabelEx.AutoSize = True
        Me.Yen8LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen8LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen8LabelEx.Location = New System.Drawing.Point(838, 74)
        Me.Yen8LabelEx.Name = "Yen8LabelEx"
        Me.Yen8LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen8LabelEx.TabIndex = 30
        Me.Yen8LabelEx.Text = "円"
        '
        'TyokuSikyuTextBoxEx
        '
        Me.TyokuSikyuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.TyokuSikyuTextBoxEx.CallNameLinkingLabel = "TyokuSikyuLabelEx"
        Me.TyokuSikyuTextBoxEx.ClearType = Tortalix.Standard.Controls.[Definition].ClearTypes.None
        Me.TyokuSikyuTextBoxEx.DefaultValue = "0"
        Me.TyokuSikyuTextBoxEx.FieldName = "Supply"
        Me.TyokuSikyuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TyokuSikyuTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericOnly
        Me.TyokuSikyuTextBoxEx.Location = New System.Drawing.Point(674, 71)
        Me.TyokuSikyuTextBoxEx.MaxLength = 10
        Me.TyokuSikyuTextBoxEx.Name = "TyokuSikyuTextBoxEx"
        Me.TyokuSikyuTextBoxEx.Size = New System.Drawing.Size(158, 24)
        Me.TyokuSikyuTextBoxEx.TabIndex = 25
        Me.TyokuSikyuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TyokuSikyuTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Numeric
        '
        'TyokuSikyuLabelEx
        '
        Me.TyokuSikyuLabelEx.AutoSize = True
        Me.TyokuSikyuLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.TyokuSikyuLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TyokuSikyuLabelEx.Location = New System.Drawing.Point(454, 74)
        Me.TyokuSikyuLabelEx.Name = "TyokuSikyuLabelEx"
        Me.TyokuSikyuLabelEx.Size = New System.Drawing.Size(80, 17)
        Me.TyokuSikyuLabelEx.TabIndex = 20
        Me.TyokuSikyuLabelEx.Text = "支給品費"
        '
        'Yen5LabelEx
        '
        Me.Yen5LabelEx.AutoSize = True
        Me.Yen5LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen5LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen5LabelEx.Location = New System.Drawing.Point(394, 125)
        Me.Yen5LabelEx.Name = "Yen5LabelEx"
        Me.Yen5LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen5LabelEx.TabIndex = 16
        Me.Yen5LabelEx.Text = "円"
        '
        'TyokuGenIppanGaiLabelExTextBoxEx
        '
        Me.TyokuGenIppanGaiLabelExTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.TyokuGenIppanGaiLabelExTextBoxEx.ClearType = Tortalix.Standard.Controls.[Definition].ClearTypes.None
        Me.TyokuGenIppanGaiLabelExTextBoxEx.DefaultValue = "0"
        Me.TyokuGenIppanGaiLabelExTextBoxEx.FieldName = "GeneralManagementEx"
        Me.TyokuGenIppanGaiLabelExTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TyokuGenIppanGaiLabelExTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericOnly
        Me.TyokuGenIppanGaiLabelExTextBoxEx.Location = New System.Drawing.Point(231, 122)
        Me.TyokuGenIppanGaiLabelExTextBoxEx.MaxLength = 10
        Me.TyokuGenIppanGaiLabelExTextBoxEx.Name = "TyokuGenIppanGaiLabelExTextBoxEx"
        Me.TyokuGenIppanGaiLabelExTextBoxEx.Size = New System.Drawing.Size(158, 24)
        Me.TyokuGenIppanGaiLabelExTextBoxEx.TabIndex = 10
        Me.TyokuGenIppanGaiLabelExTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TyokuGenIppanGaiLabelExTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Numeric
        '
        'TyokuGenIppanGaiLabelEx
        '
        Me.TyokuGenIppanGaiLabelEx.AutoSize = True
        Me.TyokuGenIppanGaiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.TyokuGenIppanGaiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TyokuGenIppanGaiLabelEx.Location = New System.Drawing.Point(6, 125)
        Me.TyokuGenIppanGaiLabelEx.Name = "TyokuGenIppanGaiLabelEx"
        Me.TyokuGenIppanGaiLabelEx.Size = New System.Drawing.Size(260, 17)
        Me.TyokuGenIppanGaiLabelEx.TabIndex = 4
        Me.TyokuGenIppanGaiLabelEx.Text = "現場管理費・一般管理費対象外"
        '
        'TyokuMusyoTaiyoKikaiTextBoxEx
        '
        Me.TyokuMusyoTaiyoKikaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.TyokuMusyoTaiyoKikaiTextBoxEx.CallNameLinkingLabel = "TyokuMusyoTaiyoKikaiLabelEx"
        Me.TyokuMusyoTaiyoKikaiTextBoxEx.ClearType = Tortalix.Standard.Controls.[Definition].ClearTypes.None
        Me.TyokuMusyoTaiyoKikaiTextBoxEx.DefaultValue = "0"
        Me.TyokuMusyoTaiyoKikaiTextBoxEx.FieldName = "FreeLoanMachineValuation"
        Me.TyokuMusyoTaiyoKikaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TyokuMusyoTaiyoKikaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericOnly
        Me.TyokuMusyoTaiyoKikaiTextBoxEx.Location = New System.Drawing.Point(674, 45)
        Me.TyokuMusyoTaiyoKikaiTextBoxEx.MaxLength = 10
        Me.TyokuMusyoTaiyoKikaiTextBoxEx.Name = "TyokuMusyoTaiyoKikaiTextBoxEx"
        Me.TyokuMusyoTaiyoKikaiTextBoxEx.Size = New System.Drawing.Size(158, 24)
        Me.TyokuMusyoTaiyoKikaiTextBoxEx.TabIndex = 24
        Me.TyokuMusyoTaiyoKikaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TyokuMusyoTaiyoKikaiTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Numeric
        '
        'TyokuMusyoTaiyoKikaiLabelEx
        '
        Me.TyokuMusyoTaiyoKikaiLabelEx.AutoSize = True
        Me.TyokuMusyoTaiyoKikaiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.TyokuMusyoTaiyoKikaiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TyokuMusyoTaiyoKikaiLabelEx.Location = New System.Drawing.Point(454, 48)
        Me.TyokuMusyoTaiyoKikaiLabelEx.Name = "TyokuMusyoTaiyoKikaiLabelEx"
        Me.TyokuMusyoTaiyoKikaiLabelEx.Size = New System.Drawing.Size(170, 17)
        Me.TyokuMusyoTaiyoKikaiLabelEx.TabIndex = 19
        Me.TyokuMusyoTaiyoKikaiLabelEx.Text = "無償貸与機械評価額"
        '
        'TyokuAllTextBoxEx
        '
        Me.TyokuAllTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.TyokuAllTextBoxEx.CallNameLinkingLabel = "TyokuAllCLabelEx"
        Me.TyokuAllTextBoxEx.ClearType = Tortalix.Standard.Controls.[Definition].ClearTypes.None
        Me.TyokuAllTextBoxEx.DefaultValue = "0"
        Me.TyokuAllTextBoxEx.FieldName = "Standard"
        Me.TyokuAllTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TyokuAllTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericOnly
        Me.TyokuAllTextBoxEx.Location = New System.Drawing.Point(231, 18)
        Me.TyokuAllTextBoxEx.MaxLength = 10
        Me.TyokuAllTextBoxEx.Name = "TyokuAllTextBoxEx"
        Me.TyokuAllTextBoxEx.Size = New System.Drawing.Size(158, 24)
        Me.TyokuAllTextBoxEx.TabIndex = 6
        Me.TyokuAllTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TyokuAllTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Numeric
        '
        'TyokuAllCLabelEx
        '
        Me.TyokuAllCLabelEx.AutoSize = True
        Me.TyokuAllCLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.TyokuAllCLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TyokuAllCLabelEx.Location = New System.Drawing.Point(6, 22)
        Me.TyokuAllCLabelEx.Name = "TyokuAllCLabelEx"
        Me.TyokuAllCLabelEx.Size = New System.Drawing.Size(98, 17)
        Me.TyokuAllCLabelEx.TabIndex = 0
        Me.TyokuAllCLabelEx.Text = "全体直工費"
        '
        'Yen10LabelEx
        '
        Me.Yen10LabelEx.AutoSize = True
        Me.Yen10LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen10LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen10LabelEx.Location = New System.Drawing.Point(838, 126)
        Me.Yen10LabelEx.Name = "Yen10LabelEx"
        Me.Yen10LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen10LabelEx.TabIndex = 32
        Me.Yen10LabelEx.Text = "円"
        '
        'Yen9LabelEx
        '
        Me.Yen9LabelEx.AutoSize = True
        Me.Yen9LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen9LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen9LabelEx.Location = New System.Drawing.Point(838, 100)
        Me.Yen9LabelEx.Name = "Yen9LabelEx"
        Me.Yen9LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen9LabelEx.TabIndex = 31
        Me.Yen9LabelEx.Text = "円"
        '
        'Yen7LabelEx
        '
        Me.Yen7LabelEx.AutoSize = True
        Me.Yen7LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen7LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen7LabelEx.Location = New System.Drawing.Point(838, 48)
        Me.Yen7LabelEx.Name = "Yen7LabelEx"
        Me.Yen7LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen7LabelEx.TabIndex = 29
        Me.Yen7LabelEx.Text = "円"
        '
        'Yen6LabelEx
        '
        Me.Yen6LabelEx.AutoSize = True
        Me.Yen6LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen6LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen6LabelEx.Location = New System.Drawing.Point(838, 23)
        Me.Yen6LabelEx.Name = "Yen6LabelEx"
        Me.Yen6LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen6LabelEx.TabIndex = 28
        Me.Yen6LabelEx.Text = "円"
        '
        'TyokunSikyuHikariTextBoxEx
        '
        Me.TyokunSikyuHikariTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.TyokunSikyuHikariTextBoxEx.CallNameLinkingLabel = "TyokunSikyuHikariLabelEx"
        Me.TyokunSikyuHikariTextBoxEx.ClearType = Tortalix.Standard.Controls.[Definition].ClearTypes.None
        Me.TyokunSikyuHikariTextBoxEx.DefaultValue = "0"
        Me.TyokunSikyuHikariTextBoxEx.FieldName = "Supply3"
        Me.TyokunSikyuHikariTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TyokunSikyuHikariTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericOnly
        Me.TyokunSikyuHikariTextBoxEx.Location = New System.Drawing.Point(674, 123)
        Me.TyokunSikyuHikariTextBoxEx.MaxLength = 10
        Me.TyokunSikyuHikariTextBoxEx.Name = "TyokunSikyuHikariTextBoxEx"
        Me.TyokunSikyuHikariTextBoxEx.Size = New System.Drawing.Size(158, 24)
        Me.TyokunSikyuHikariTextBoxEx.TabIndex = 27
        Me.TyokunSikyuHikariTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TyokunSikyuHikariTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Numeric
        '
        'TyokuSikyuKetaTextBoxEx
        '
        Me.TyokuSikyuKetaTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.TyokuSikyuKetaTextBoxEx.CallNameLinkingLabel = "TyokuSikyuKetaLabelEx"
        Me.TyokuSikyuKetaTextBoxEx.ClearType = Tortalix.Standard.Controls.[Definition].ClearTypes.None
        Me.TyokuSikyuKetaTextBoxEx.DefaultValue = "0"
        Me.TyokuSikyuKetaTextBoxEx.FieldName = "Supply2"
        Me.TyokuSikyuKetaTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TyokuSikyuKetaTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericOnly
        Me.TyokuSikyuKetaTextBoxEx.Location = New System.Drawing.Point(674, 97)
        Me.TyokuSikyuKetaTextBoxEx.MaxLength = 10
        Me.TyokuSikyuKetaTextBoxEx.Name = "TyokuSikyuKetaTextBoxEx"
        Me.TyokuSikyuKetaTextBoxEx.Size = New System.Drawing.Size(158, 24)
        Me.TyokuSikyuKetaTextBoxEx.TabIndex = 26
        Me.TyokuSikyuKetaTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TyokuSikyuKetaTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Numeric
        '
        'TyokuKanzaiTextBoxEx
        '
        Me.TyokuKanzaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.TyokuKanzaiTextBoxEx.CallNameLinkingLabel = "TyokuKanzaiLabelEx"
        Me.TyokuKanzaiTextBoxEx.ClearType = Tortalix.Standard.Controls.[Definition].ClearTypes.None
        Me.TyokuKanzaiTextBoxEx.DefaultValue = "0"
        Me.TyokuKanzaiTextBoxEx.FieldName = "PipeMaterial"
        Me.TyokuKanzaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TyokuKanzaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericOnly
        Me.TyokuKanzaiTextBoxEx.Location = New System.Drawing.Point(674, 19)
        Me.TyokuKanzaiTextBoxEx.MaxLength = 10
        Me.TyokuKanzaiTextBoxEx.Name = "TyokuKanzaiTextBoxEx"
        Me.TyokuKanzaiTextBoxEx.Size = New System.Drawing.Size(158, 24)
        Me.TyokuKanzaiTextBoxEx.TabIndex = 23
        Me.TyokuKanzaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TyokuKanzaiTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Numeric
        '
        'TyokunSikyuHikariLabelEx
        '
        Me.TyokunSikyuHikariLabelEx.AutoSize = True
        Me.TyokunSikyuHikariLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.TyokunSikyuHikariLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TyokunSikyuHikariLabelEx.Location = New System.Drawing.Point(454, 126)
        Me.TyokunSikyuHikariLabelEx.Name = "TyokunSikyuHikariLabelEx"
        Me.TyokunSikyuHikariLabelEx.Size = New System.Drawing.Size(170, 17)
        Me.TyokunSikyuHikariLabelEx.TabIndex = 22
        Me.TyokunSikyuHikariLabelEx.Text = "支給品費（管材費）"
        '
        'TyokuSikyuKetaLabelEx
        '
        Me.TyokuSikyuKetaLabelEx.AutoSize = True
        Me.TyokuSikyuKetaLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.TyokuSikyuKetaLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TyokuSikyuKetaLabelEx.Location = New System.Drawing.Point(454, 100)
        Me.TyokuSikyuKetaLabelEx.Name = "TyokuSikyuKetaLabelEx"
        Me.TyokuSikyuKetaLabelEx.Size = New System.Drawing.Size(287, 17)
        Me.TyokuSikyuKetaLabelEx.TabIndex = 21
        Me.TyokuSikyuKetaLabelEx.Text = "支給品費（桁等・光ｹｰﾌﾞﾙ購入費）"
        '
        'TyokuKanzaiLabelEx
        '
        Me.TyokuKanzaiLabelEx.AutoSize = True
        Me.TyokuKanzaiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.TyokuKanzaiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TyokuKanzaiLabelEx.Location = New System.Drawing.Point(454, 23)
        Me.TyokuKanzaiLabelEx.Name = "TyokuKanzaiLabelEx"
        Me.TyokuKanzaiLabelEx.Size = New System.Drawing.Size(62, 17)
        Me.TyokuKanzaiLabelEx.TabIndex = 18
        Me.TyokuKanzaiLabelEx.Text = "管材費"
        '
        'TyokuKeihiGaiTextBoxEx
        '
        Me.TyokuKeihiGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.TyokuKeihiGaiTextBoxEx.CallNameLinkingLabel = "TyokuKeihiGaiLabelEx"
        Me.TyokuKeihiGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.[Definition].ClearTypes.None
        Me.TyokuKeihiGaiTextBoxEx.DefaultValue = "0"
        Me.TyokuKeihiGaiTextBoxEx.FieldName = "ExpensesEx"
        Me.TyokuKeihiGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TyokuKeihiGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericOnly
        Me.TyokuKeihiGaiTextBoxEx.Location = New System.Drawing.Point(231, 148)
        Me.TyokuKeihiGaiTextBoxEx.MaxLength = 10
        Me.TyokuKeihiGaiTextBoxEx.Name = "TyokuKeihiGaiTextBoxEx"
        Me.TyokuKeihiGaiTextBoxEx.Size = New System.Drawing.Size(158, 24)
        Me.TyokuKeihiGaiTextBoxEx.TabIndex = 11
        Me.TyokuKeihiGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TyokuKeihiGaiTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Numeric
        '
        'TyokuKeihiGaiLabelEx
        '
        Me.TyokuKeihiGaiLabelEx.AutoSize = True
        Me.TyokuKeihiGaiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.TyokuKeihiGaiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TyokuKeihiGaiLabelEx.Location = New System.Drawing.Point(7, 151)
        Me.TyokuKeihiGaiLabelEx.Name = "TyokuKeihiGaiLabelEx"
        Me.TyokuKeihiGaiLabelEx.Size = New System.Drawing.Size(98, 17)
        Me.TyokuKeihiGaiLabelEx.TabIndex = 5
        Me.TyokuKeihiGaiLabelEx.Text = "経費対象外"
        '
        'Yen4LabelEx
        '
        Me.Yen4LabelEx.AutoSize = True
        Me.Yen4LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen4LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen4LabelEx.Location = New System.Drawing.Point(394, 99)
        Me.Yen4LabelEx.Name = "Yen4LabelEx"
        Me.Yen4LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen4LabelEx.TabIndex = 15
        Me.Yen4LabelEx.Text = "円"
        '
        'Yen3LabelEx
        '
        Me.Yen3LabelEx.AutoSize = True
        Me.Yen3LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen3LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen3LabelEx.Location = New System.Drawing.Point(394, 73)
        Me.Yen3LabelEx.Name = "Yen3LabelEx"
        Me.Yen3LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen3LabelEx.TabIndex = 14
        Me.Yen3LabelEx.Text = "円"
        '
        'Yen2LabelEx
        '
        Me.Yen2LabelEx.AutoSize = True
        Me.Yen2LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen2LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen2LabelEx.Location = New System.Drawing.Point(394, 47)
        Me.Yen2LabelEx.Name = "Yen2LabelEx"
        Me.Yen2LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen2LabelEx.TabIndex = 13
        Me.Yen2LabelEx.Text = "円"
        '
        'Yen1LabelEx
        '
        Me.Yen1LabelEx.AutoSize = True
        Me.Yen1LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen1LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen1LabelEx.Location = New System.Drawing.Point(394, 22)
        Me.Yen1LabelEx.Name = "Yen1LabelEx"
        Me.Yen1LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen1LabelEx.TabIndex = 12
        Me.Yen1LabelEx.Text = "円"
        '
        'TyokuKyotuGenGaiTextBoxEx
        '
        Me.TyokuKyotuGenGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.TyokuKyotuGenGaiTextBoxEx.CallNameLinkingLabel = "TyokuKyotuGenGaiLabelEx"
        Me.TyokuKyotuGenGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.[Definition].ClearTypes.None
        Me.TyokuKyotuGenGaiTextBoxEx.DefaultValue = "0"
        Me.TyokuKyotuGenGaiTextBoxEx.FieldName = "FieldManagementEx"
        Me.TyokuKyotuGenGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TyokuKyotuGenGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericOnly
        Me.TyokuKyotuGenGaiTextBoxEx.Location = New System.Drawing.Point(231, 96)
        Me.TyokuKyotuGenGaiTextBoxEx.MaxLength = 10
        Me.TyokuKyotuGenGaiTextBoxEx.Name = "TyokuKyotuGenGaiTextBoxEx"
        Me.TyokuKyotuGenGaiTextBoxEx.Size = New System.Drawing.Size(158, 24)
        Me.TyokuKyotuGenGaiTextBoxEx.TabIndex = 9
        Me.TyokuKyotuGenGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TyokuKyotuGenGaiTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Numeric
        '
        'TyokuSyobunTextBoxEx
        '
        Me.TyokuSyobunTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.TyokuSyobunTextBoxEx.CallNameLinkingLabel = "TyokuSyobunLabelEx"
        Me.TyokuSyobunTextBoxEx.ClearType = Tortalix.Standard.Controls.[Definition].ClearTypes.None
        Me.TyokuSyobunTextBoxEx.DefaultValue = "0"
        Me.TyokuSyobunTextBoxEx.FieldName = "DisposalEtc"
        Me.TyokuSyobunTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TyokuSyobunTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericOnly
        Me.TyokuSyobunTextBoxEx.Location = New System.Drawing.Point(230, 44)
        Me.TyokuSyobunTextBoxEx.MaxLength = 10
        Me.TyokuSyobunTextBoxEx.Name = "TyokuSyobunTextBoxEx"
        Me.TyokuSyobunTextBoxEx.Size = New System.Drawing.Size(158, 24)
        Me.TyokuSyobunTextBoxEx.TabIndex = 7
        Me.TyokuSyobunTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TyokuSyobunTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Numeric
        '
        'TyokuKyotuKaGaiTextBoxEx
        '
        Me.TyokuKyotuKaGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.TyokuKyotuKaGaiTextBoxEx.CallNameLinkingLabel = "TyokuKyotuKaGaiLabelEx"
        Me.TyokuKyotuKaGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.[Definition].ClearTypes.None
        Me.TyokuKyotuKaGaiTextBoxEx.DefaultValue = "0"
        Me.TyokuKyotuKaGaiTextBoxEx.FieldName = "CommonTemporaryEx"
        Me.TyokuKyotuKaGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TyokuKyotuKaGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericOnly
        Me.TyokuKyotuKaGaiTextBoxEx.Location = New System.Drawing.Point(231, 70)
        Me.TyokuKyotuKaGaiTextBoxEx.MaxLength = 10
        Me.TyokuKyotuKaGaiTextBoxEx.Name = "TyokuKyotuKaGaiTextBoxEx"
        Me.TyokuKyotuKaGaiTextBoxEx.Size = New System.Drawing.Size(158, 24)
        Me.TyokuKyotuKaGaiTextBoxEx.TabIndex = 8
        Me.TyokuKyotuKaGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TyokuKyotuKaGaiTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Numeric
        '
        'TyokuKyotuGenGaiLabelEx
        '
        Me.TyokuKyotuGenGaiLabelEx.AutoSize = True
        Me.TyokuKyotuGenGaiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.TyokuKyotuGenGaiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TyokuKyotuGenGaiLabelEx.Location = New System.Drawing.Point(7, 99)
        Me.TyokuKyotuGenGaiLabelEx.Name = "TyokuKyotuGenGaiLabelEx"
        Me.TyokuKyotuGenGaiLabelEx.Size = New System.Drawing.Size(242, 17)
        Me.TyokuKyotuGenGaiLabelEx.TabIndex = 3
        Me.TyokuKyotuGenGaiLabelEx.Text = "共通仮設・現場管理費対象外"
        '
        'TyokuSyobunLabelEx
        '
        Me.TyokuSyobunLabelEx.AutoSize = True
        Me.TyokuSyobunLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.TyokuSyobunLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TyokuSyobunLabelEx.Location = New System.Drawing.Point(6, 47)
        Me.TyokuSyobunLabelEx.Name = "TyokuSyobunLabelEx"
        Me.TyokuSyobunLabelEx.Size = New System.Drawing.Size(62, 17)
        Me.TyokuSyobunLabelEx.TabIndex = 1
        Me.TyokuSyobunLabelEx.Text = "処分費"
        '
        'TyokuKyotuKaGaiLabelEx
        '
        Me.TyokuKyotuKaGaiLabelEx.AutoSize = True
        Me.TyokuKyotuKaGaiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.TyokuKyotuKaGaiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TyokuKyotuKaGaiLabelEx.Location = New System.Drawing.Point(6, 73)
        Me.TyokuKyotuKaGaiLabelEx.Name = "TyokuKyotuKaGaiLabelEx"
        Me.TyokuKyotuKaGaiLabelEx.Size = New System.Drawing.Size(152, 17)
        Me.TyokuKyotuKaGaiLabelEx.TabIndex = 2
        Me.TyokuKyotuKaGaiLabelEx.Text = "共通仮設費対象外"
        '
        'KosyuDataGridViewEx
        '
        Me.KosyuDataGridViewEx.AllowUserToAddRows = False
        Me.KosyuDataGridViewEx.AllowUserToDeleteRows = False
        Me.KosyuDataGridViewEx.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.KosyuDataGridViewEx.BackgroundColor = System.Drawing.SystemColors.AppWorkspace
        Me.KosyuDataGridViewEx.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.KosyuDataGridViewEx.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CodeColumn, Me.KosyuNameColumn})
        Me.KosyuDataGridViewEx.Location = New System.Drawing.Point(6, 6)
        Me.KosyuDataGridViewEx.Name = "KosyuDataGridViewEx"
        Me.KosyuDataGridViewEx.ReadOnly = True
        Me.KosyuDataGridViewEx.RowHeadersWidth = 51
        Me.KosyuDataGridViewEx.RowTemplate.Height = 21
        Me.KosyuDataGridViewEx.Size = New System.Drawing.Size(308, 564)
        Me.KosyuDataGridViewEx.TabIndex = 0
        '
        'CodeColumn
        '
        Me.CodeColumn.DataPropertyName = "division_number"
        Me.CodeColumn.HeaderText = "コード"
        Me.CodeColumn.MinimumWidth = 6
        Me.CodeColumn.Name = "CodeColumn"
        Me.CodeColumn.ReadOnly = True
        Me.CodeColumn.Width = 70
        '
        'KosyuNameColumn
        '
        Me.KosyuNameColumn.DataPropertyName = "division_name"
        Me.KosyuNameColumn.HeaderText = "工種名"
        Me.KosyuNameColumn.MinimumWidth = 6
        Me.KosyuNameColumn.Name = "KosyuNameColumn"
        Me.KosyuNameColumn.ReadOnly = True
        Me.KosyuNameColumn.Width = 190
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HeaderPanel.Controls.Add(Me.ReferenceButton)
        Me.HeaderPanel.Controls.Add(Me.CloseButton)
        Me.HeaderPanel.Controls.Add(Me.PrintButton)
        Me.HeaderPanel.Controls.Add(Me.DelButton)
        Me.HeaderPanel.Controls.Add(Me.SaveButton)
        Me.HeaderPanel.Controls.Add(Me.RefButton)
        Me.HeaderPanel.Controls.Add(Me.NewButton)
        Me.HeaderPanel.Location = New System.Drawing.Point(0, 0)
        Me.HeaderPanel.Name = "HeaderPanel"
        Me.HeaderPanel.Size = New System.Drawing.Size(1264, 45)
        Me.HeaderPanel.TabIndex = 0
        '
        'ReferenceButton
        '
        Me.ReferenceButton.Image = CType(resources.GetObject("ReferenceButton.Image"), System.Drawing.Image)
        Me.ReferenceButton.Location = New System.Drawing.Point(14, 3)
        Me.ReferenceButton.Name = "ReferenceButton"
        Me.ReferenceButton.Size = New System.Drawing.Size(125, 39)
        Me.ReferenceButton.TabIndex = 0
        Me.ReferenceButton.Text = "ヘルプ"
        Me.ReferenceButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ReferenceButton.UseVisualStyleBackColor = True
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.Image = CType(resources.GetObject("CloseButton.Image"), System.Drawing.Image)
        Me.CloseButton.Location = New System.Drawing.Point(1125, 3)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(125, 39)
        Me.CloseButton.TabIndex = 6
        Me.CloseButton.Text = "閉じる"
        Me.CloseButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CloseButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'PrintButton
        '
        Me.PrintButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrintButton.Image = CType(resources.GetObject("PrintButton.Image"), System.Drawing.Image)
        Me.PrintButton.Location = New System.Drawing.Point(936, 3)
        Me.PrintButton.Name = "PrintButton"
        Me.PrintButton.Size = New System.Drawing.Size(125, 39)
        Me.PrintButton.TabIndex = 5
        Me.PrintButton.Text = "印刷"
        Me.PrintButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PrintButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.PrintButton.UseVisualStyleBackColor = True
        '
        'DelButton
        '
        Me.DelButton.Location = New System.Drawing.Point(538, 3)
        Me.DelButton.Name = "DelButton"
        Me.DelButton.Size = New System.Drawing.Size(125, 39)
        Me.DelButton.TabIndex = 4
        Me.DelButton.Text = "工事削除"
        Me.DelButton.UseVisualStyleBackColor = True
        '
        'SaveButton
        '
        Me.SaveButton.Image = CType(resources.GetObject("SaveButton.Image"), System.Drawing.Image)
        Me.SaveButton.Location = New System.Drawing.Point(407, 3)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Size = New System.Drawing.Size(125, 39)
        Me.SaveButton.TabIndex = 3
        Me.SaveButton.Text = "工事保存"
        Me.SaveButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SaveButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'RefButton
        '
        Me.RefButton.Location = New System.Drawing.Point(276, 3)
        Me.RefButton.Name = "RefButton"
        Me.RefButton.Size = New System.Drawing.Size(125, 39)
        Me.RefButton.TabIndex = 2
        Me.RefButton.Text = "参照"
        Me.RefButton.UseVisualStyleBackColor = True
        Me.RefButton.Visible = False
        '
        'NewButton
        '
        Me.NewButton.Image = CType(resources.GetObject("NewButton.Image"), System.Drawing.Image)
        Me.NewButton.Location = New System.Drawing.Point(145, 3)
        Me.NewButton.Name = "NewButton"
        Me.NewButton.Size = New System.Drawing.Size(125, 39)
        Me.NewButton.TabIndex = 1
        Me.NewButton.Text = "新規"
        Me.NewButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.NewButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.NewButton.UseVisualStyleBackColor = True
        Me.NewButton.Visible = False
        '
        'C0210Form
        '
        Me.ClientSize = New System.Drawing.Size(1264, 681)
        Me.Controls.Add(Me.MeisaiTabControl)
        Me.Controls.Add(Me.HeaderPanel)
        Me.DatabaseConnectionName = "local"
        Me.Name = "C0210Form"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Evdadex - [ {0} ] 内訳明細入力画面"
        Me.Controls.SetChildIndex(Me.HeaderPanel, 0)
        Me.Controls.SetChildIndex(Me.MeisaiTabControl, 0)
        Me.MeisaiTabControl.ResumeLayout(False)
        Me.HyodaiTabPage.ResumeLayout(False)
        Me.HyodaiTabPage.PerformLayout()
        Me.ImageUpGroupBox.ResumeLayout(False)
        Me.ImageUpGroupBox.PerformLayout()
        Me.PrintDetailGroupBox.ResumeLayout(False)
        Me.PrintDetailGroupBox.PerformLayout()
        Me.MarumeGroupBox.ResumeLayout(False)
        Me.MarumeGroupBox.PerformLayout()
        CType(Me.KojiDataGridViewEx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UtiwakeTabPage.ResumeLayout(False)
        CType(Me.UtiwakeDataGridViewEx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.KyotuTumiGroupBox.ResumeLayout(False)
        Me.OtherGroupBox.ResumeLayout(False)
        Me.OtherGroupBox.PerformLayout()
        Me.SonbouSisetuGroupBox.ResumeLayout(False)
        Me.SonbouSisetuGroupBox.PerformLayout()
        Me.TyokuKojiGroupBox.ResumeLayout(False)
        Me.TyokuKojiGroupBox.PerformLayout()
        CType(Me.KosyuDataGridViewEx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
