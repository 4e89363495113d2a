Namespace Forms
Partial Public Class C0270Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    '注意: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使用して変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeChangeExpenseLayout()
        '
        'HenFirstOtherShikyuHinHiOtherTextBoxEx
        '
        Me.HenFirstOtherShikyuHinHiOtherTextBoxEx.Location = New System.Drawing.Point(172, 470)
        Me.HenFirstOtherShikyuHinHiOtherTextBoxEx.MaxLength = 12
        Me.HenFirstOtherShikyuHinHiOtherTextBoxEx.Name = "HenFirstOtherShikyuHinHiOtherTextBoxEx"
        Me.HenFirstOtherShikyuHinHiOtherTextBoxEx.Required = True
        Me.HenFirstOtherShikyuHinHiOtherTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenFirstOtherShikyuHinHiOtherTextBoxEx.TabIndex = 63
        Me.HenFirstOtherShikyuHinHiOtherTextBoxEx.Text = "123456789012"
        Me.HenFirstOtherShikyuHinHiOtherTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenFirstOtherKeihiGaiTextBoxEx
        '
        Me.HenFirstOtherKeihiGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenFirstOtherKeihiGaiTextBoxEx.CallNameLinkingLabel = "OtherKeihiGaiLabelEx"
        Me.HenFirstOtherKeihiGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.OnDispose
        Me.HenFirstOtherKeihiGaiTextBoxEx.DefaultValue = "0"
        Me.HenFirstOtherKeihiGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenFirstOtherKeihiGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.HenFirstOtherKeihiGaiTextBoxEx.Location = New System.Drawing.Point(172, 448)
        Me.HenFirstOtherKeihiGaiTextBoxEx.MaxLength = 12
        Me.HenFirstOtherKeihiGaiTextBoxEx.Name = "HenFirstOtherKeihiGaiTextBoxEx"
        Me.HenFirstOtherKeihiGaiTextBoxEx.Required = True
        Me.HenFirstOtherKeihiGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenFirstOtherKeihiGaiTextBoxEx.TabIndex = 62
        Me.HenFirstOtherKeihiGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenFirstOtherGenbaKanriHiTextBoxEx
        '
        Me.HenFirstOtherGenbaKanriHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenFirstOtherGenbaKanriHiTextBoxEx.CallNameLinkingLabel = "OtherGenbaKanriHiLabelEx"
        Me.HenFirstOtherGenbaKanriHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.OnDispose
        Me.HenFirstOtherGenbaKanriHiTextBoxEx.DefaultValue = "0"
        Me.HenFirstOtherGenbaKanriHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenFirstOtherGenbaKanriHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.HenFirstOtherGenbaKanriHiTextBoxEx.Location = New System.Drawing.Point(172, 426)
        Me.HenFirstOtherGenbaKanriHiTextBoxEx.MaxLength = 12
        Me.HenFirstOtherGenbaKanriHiTextBoxEx.Name = "HenFirstOtherGenbaKanriHiTextBoxEx"
        Me.HenFirstOtherGenbaKanriHiTextBoxEx.Required = True
        Me.HenFirstOtherGenbaKanriHiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenFirstOtherGenbaKanriHiTextBoxEx.TabIndex = 61
        Me.HenFirstOtherGenbaKanriHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenFirstOtherShobunHiTextBoxEx
        '
        Me.HenFirstOtherShobunHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenFirstOtherShobunHiTextBoxEx.CallNameLinkingLabel = "OtherShobunHiLabelEx"
        Me.HenFirstOtherShobunHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.OnDispose
        Me.HenFirstOtherShobunHiTextBoxEx.DefaultValue = "0"
        Me.HenFirstOtherShobunHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenFirstOtherShobunHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.HenFirstOtherShobunHiTextBoxEx.Location = New System.Drawing.Point(172, 404)
        Me.HenFirstOtherShobunHiTextBoxEx.MaxLength = 12
        Me.HenFirstOtherShobunHiTextBoxEx.Name = "HenFirstOtherShobunHiTextBoxEx"
        Me.HenFirstOtherShobunHiTextBoxEx.Required = True
        Me.HenFirstOtherShobunHiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenFirstOtherShobunHiTextBoxEx.TabIndex = 60
        Me.HenFirstOtherShobunHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenFirstOtherSummaryTextBoxEx
        '
        Me.HenFirstOtherSummaryTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenFirstOtherSummaryTextBoxEx.CallNameLinkingLabel = "OtherSummaryLabelEx"
        Me.HenFirstOtherSummaryTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.OnDispose
        Me.HenFirstOtherSummaryTextBoxEx.DefaultValue = "0"
        Me.HenFirstOtherSummaryTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenFirstOtherSummaryTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.HenFirstOtherSummaryTextBoxEx.Location = New System.Drawing.Point(172, 382)
        Me.HenFirstOtherSummaryTextBoxEx.MaxLength = 12
        Me.HenFirstOtherSummaryTextBoxEx.Name = "HenFirstOtherSummaryTextBoxEx"
        Me.HenFirstOtherSummaryTextBoxEx.Required = True
        Me.HenFirstOtherSummaryTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenFirstOtherSummaryTextBoxEx.TabIndex = 59
        Me.HenFirstOtherSummaryTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenFirstJigyoSikyuLabelEx1
        '
        Me.HenFirstJigyoSikyuLabelEx1.AutoSize = True
        Me.HenFirstJigyoSikyuLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenFirstJigyoSikyuLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenFirstJigyoSikyuLabelEx1.Location = New System.Drawing.Point(284, 363)
        Me.HenFirstJigyoSikyuLabelEx1.Name = "HenFirstJigyoSikyuLabelEx1"
        Me.HenFirstJigyoSikyuLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenFirstJigyoSikyuLabelEx1.TabIndex = 115
        Me.HenFirstJigyoSikyuLabelEx1.Text = "円"
        '
        'HenFirstJigyoSikyuTextBoxEx
        '
        Me.HenFirstJigyoSikyuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenFirstJigyoSikyuTextBoxEx.CallNameLinkingLabel = "JigyoSikyuLabelEx"
        Me.HenFirstJigyoSikyuTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.OnDispose
        Me.HenFirstJigyoSikyuTextBoxEx.DefaultValue = "0"
        Me.HenFirstJigyoSikyuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenFirstJigyoSikyuTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.HenFirstJigyoSikyuTextBoxEx.Location = New System.Drawing.Point(172, 360)
        Me.HenFirstJigyoSikyuTextBoxEx.MaxLength = 12
        Me.HenFirstJigyoSikyuTextBoxEx.Name = "HenFirstJigyoSikyuTextBoxEx"
        Me.HenFirstJigyoSikyuTextBoxEx.Required = True
        Me.HenFirstJigyoSikyuTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenFirstJigyoSikyuTextBoxEx.TabIndex = 58
        Me.HenFirstJigyoSikyuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenFirstJigyoKeihiGaiLabelEx1
        '
        Me.HenFirstJigyoKeihiGaiLabelEx1.AutoSize = True
        Me.HenFirstJigyoKeihiGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenFirstJigyoKeihiGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenFirstJigyoKeihiGaiLabelEx1.Location = New System.Drawing.Point(284, 341)
        Me.HenFirstJigyoKeihiGaiLabelEx1.Name = "HenFirstJigyoKeihiGaiLabelEx1"
        Me.HenFirstJigyoKeihiGaiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenFirstJigyoKeihiGaiLabelEx1.TabIndex = 114
        Me.HenFirstJigyoKeihiGaiLabelEx1.Text = "円"
        '
        'HenFirstJigyoKeihiGaiTextBoxEx
        '
        Me.HenFirstJigyoKeihiGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenFirstJigyoKeihiGaiTextBoxEx.CallNameLinkingLabel = "JigyoKeihiGaiLabelEx"
        Me.HenFirstJigyoKeihiGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.OnDispose
        Me.HenFirstJigyoKeihiGaiTextBoxEx.DefaultValue = "0"
        Me.HenFirstJigyoKeihiGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenFirstJigyoKeihiGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.HenFirstJigyoKeihiGaiTextBoxEx.Location = New System.Drawing.Point(172, 338)
        Me.HenFirstJigyoKeihiGaiTextBoxEx.MaxLength = 12
        Me.HenFirstJigyoKeihiGaiTextBoxEx.Name = "HenFirstJigyoKeihiGaiTextBoxEx"
        Me.HenFirstJigyoKeihiGaiTextBoxEx.Required = True
        Me.HenFirstJigyoKeihiGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenFirstJigyoKeihiGaiTextBoxEx.TabIndex = 57
        Me.HenFirstJigyoKeihiGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenFirstJigyoGenIppanGaiLabelEx1
        '
        Me.HenFirstJigyoGenIppanGaiLabelEx1.AutoSize = True
        Me.HenFirstJigyoGenIppanGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenFirstJigyoGenIppanGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenFirstJigyoGenIppanGaiLabelEx1.Location = New System.Drawing.Point(284, 319)
        Me.HenFirstJigyoGenIppanGaiLabelEx1.Name = "HenFirstJigyoGenIppanGaiLabelEx1"
        Me.HenFirstJigyoGenIppanGaiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenFirstJigyoGenIppanGaiLabelEx1.TabIndex = 113
        Me.HenFirstJigyoGenIppanGaiLabelEx1.Text = "円"
        '
        'HenFirstJigyoGenIppanGaiTextBoxEx
        '
        Me.HenFirstJigyoGenIppanGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenFirstJigyoGenIppanGaiTextBoxEx.CallNameLinkingLabel = "JigyoGenIppanGaiLabelEx"
        Me.HenFirstJigyoGenIppanGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.OnDispose
        Me.HenFirstJigyoGenIppanGaiTextBoxEx.DefaultValue = "0"
        Me.HenFirstJigyoGenIppanGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenFirstJigyoGenIppanGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.HenFirstJigyoGenIppanGaiTextBoxEx.Location = New System.Drawing.Point(172, 316)
        Me.HenFirstJigyoGenIppanGaiTextBoxEx.MaxLength = 12
        Me.HenFirstJigyoGenIppanGaiTextBoxEx.Name = "HenFirstJigyoGenIppanGaiTextBoxEx"
        Me.HenFirstJigyoGenIppanGaiTextBoxEx.Required = True
        Me.HenFirstJigyoGenIppanGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenFirstJigyoGenIppanGaiTextBoxEx.TabIndex = 56
        Me.HenFirstJigyoGenIppanGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenFirstJigyoSonshituBoushiShisetuHiLabelEx1
        '
        Me.HenFirstJigyoSonshituBoushiShisetuHiLabelEx1.AutoSize = True
        Me.HenFirstJigyoSonshituBoushiShisetuHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenFirstJigyoSonshituBoushiShisetuHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenFirstJigyoSonshituBoushiShisetuHiLabelEx1.Location = New System.Drawing.Point(284, 297)
        Me.HenFirstJigyoSonshituBoushiShisetuHiLabelEx1.Name = "HenFirstJigyoSonshituBoushiShisetuHiLabelEx1"
        Me.HenFirstJigyoSonshituBoushiShisetuHiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenFirstJigyoSonshituBoushiShisetuHiLabelEx1.TabIndex = 112
        Me.HenFirstJigyoSonshituBoushiShisetuHiLabelEx1.Text = "円"
        '
        'HenFirstJigyoSonshituBoushiShisetuHiTextBoxEx
        '
        Me.HenFirstJigyoSonshituBoushiShisetuHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenFirstJigyoSonshituBoushiShisetuHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.OnDispose
        Me.HenFirstJigyoSonshituBoushiShisetuHiTextBoxEx.DefaultValue = "0"
        Me.HenFirstJigyoSonshituBoushiShisetuHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenFirstJigyoSonshituBoushiShisetuHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.HenFirstJigyoSonshituBoushiShisetuHiTextBoxEx.Location = New System.Drawing.Point(172, 294)
        Me.HenFirstJigyoSonshituBoushiShisetuHiTextBoxEx.MaxLength = 12
        Me.HenFirstJigyoSonshituBoushiShisetuHiTextBoxEx.Name = "HenFirstJigyoSonshituBoushiShisetuHiTextBoxEx"
        Me.HenFirstJigyoSonshituBoushiShisetuHiTextBoxEx.Required = True
        Me.HenFirstJigyoSonshituBoushiShisetuHiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenFirstJigyoSonshituBoushiShisetuHiTextBoxEx.TabIndex = 55
        Me.HenFirstJigyoSonshituBoushiShisetuHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenSekOtherIkkatuKeijyoLabelEx1
        '
        Me.HenSekOtherIkkatuKeijyoLabelEx1.AutoSize = True
        Me.HenSekOtherIkkatuKeijyoLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenSekOtherIkkatuKeijyoLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenSekOtherIkkatuKeijyoLabelEx1.Location = New System.Drawing.Point(130, 495)
        Me.HenSekOtherIkkatuKeijyoLabelEx1.Name = "HenSekOtherIkkatuKeijyoLabelEx1"
        Me.HenSekOtherIkkatuKeijyoLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenSekOtherIkkatuKeijyoLabelEx1.TabIndex = 107
        Me.HenSekOtherIkkatuKeijyoLabelEx1.Text = "円"
        '
        'HenSekOtherShikyuHinHiLabelEx1
        '
        Me.HenSekOtherShikyuHinHiLabelEx1.AutoSize = True
        Me.HenSekOtherShikyuHinHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenSekOtherShikyuHinHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenSekOtherShikyuHinHiLabelEx1.Location = New System.Drawing.Point(130, 473)
        Me.HenSekOtherShikyuHinHiLabelEx1.Name = "HenSekOtherShikyuHinHiLabelEx1"
        Me.HenSekOtherShikyuHinHiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenSekOtherShikyuHinHiLabelEx1.TabIndex = 106
        Me.HenSekOtherShikyuHinHiLabelEx1.Text = "円"
        '
        'HenSekOtherKeihiGaiLabelEx1
        '
        Me.HenSekOtherKeihiGaiLabelEx1.AutoSize = True
        Me.HenSekOtherKeihiGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenSekOtherKeihiGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenSekOtherKeihiGaiLabelEx1.Location = New System.Drawing.Point(130, 451)
        Me.HenSekOtherKeihiGaiLabelEx1.Name = "HenSekOtherKeihiGaiLabelEx1"
        Me.HenSekOtherKeihiGaiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenSekOtherKeihiGaiLabelEx1.TabIndex = 105
        Me.HenSekOtherKeihiGaiLabelEx1.Text = "円"
        '
        'HenSekOtherGenbaKanriHiLabelEx1
        '
        Me.HenSekOtherGenbaKanriHiLabelEx1.AutoSize = True
        Me.HenSekOtherGenbaKanriHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenSekOtherGenbaKanriHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenSekOtherGenbaKanriHiLabelEx1.Location = New System.Drawing.Point(130, 429)
        Me.HenSekOtherGenbaKanriHiLabelEx1.Name = "HenSekOtherGenbaKanriHiLabelEx1"
        Me.HenSekOtherGenbaKanriHiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenSekOtherGenbaKanriHiLabelEx1.TabIndex = 104
        Me.HenSekOtherGenbaKanriHiLabelEx1.Text = "円"
        '
        'HenSekOtherShobunHiLabelEx1
        '
        Me.HenSekOtherShobunHiLabelEx1.AutoSize = True
        Me.HenSekOtherShobunHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenSekOtherShobunHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenSekOtherShobunHiLabelEx1.Location = New System.Drawing.Point(130, 407)
        Me.HenSekOtherShobunHiLabelEx1.Name = "HenSekOtherShobunHiLabelEx1"
        Me.HenSekOtherShobunHiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenSekOtherShobunHiLabelEx1.TabIndex = 103
        Me.HenSekOtherShobunHiLabelEx1.Text = "円"
        '
        'HenSekOtherSummaryLabelEx1
        '
        Me.HenSekOtherSummaryLabelEx1.AutoSize = True
        Me.HenSekOtherSummaryLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenSekOtherSummaryLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenSekOtherSummaryLabelEx1.Location = New System.Drawing.Point(130, 385)
        Me.HenSekOtherSummaryLabelEx1.Name = "HenSekOtherSummaryLabelEx1"
        Me.HenSekOtherSummaryLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenSekOtherSummaryLabelEx1.TabIndex = 102
        Me.HenSekOtherSummaryLabelEx1.Text = "円"
        '
        'HenSekOtherIkkatuKeijyoTextBoxEx
        '
        Me.HenSekOtherIkkatuKeijyoTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenSekOtherIkkatuKeijyoTextBoxEx.CallNameLinkingLabel = "OtherIkkatuKeijyoLabelEx"
        Me.HenSekOtherIkkatuKeijyoTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.OnDispose
        Me.HenSekOtherIkkatuKeijyoTextBoxEx.DefaultValue = "0"
        Me.HenSekOtherIkkatuKeijyoTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenSekOtherIkkatuKeijyoTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.HenSekOtherIkkatuKeijyoTextBoxEx.Location = New System.Drawing.Point(18, 492)
        Me.HenSekOtherIkkatuKeijyoTextBoxEx.MaxLength = 12
        Me.HenSekOtherIkkatuKeijyoTextBoxEx.Name = "HenSekOtherIkkatuKeijyoTextBoxEx"
        Me.HenSekOtherIkkatuKeijyoTextBoxEx.Required = True
        Me.HenSekOtherIkkatuKeijyoTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenSekOtherIkkatuKeijyoTextBoxEx.TabIndex = 42
        Me.HenSekOtherIkkatuKeijyoTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenSekOtherShikyuHinHiOtherTextBoxEx
        '
        Me.HenSekOtherShikyuHinHiOtherTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenSekOtherShikyuHinHiOtherTextBoxEx.CallNameLinkingLabel = "OtherShikyuHinHiLabelEx"
        Me.HenSekOtherShikyuHinHiOtherTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.OnDispose
        Me.HenSekOtherShikyuHinHiOtherTextBoxEx.DefaultValue = "0"
        Me.HenSekOtherShikyuHinHiOtherTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenSekOtherShikyuHinHiOtherTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.HenSekOtherShikyuHinHiOtherTextBoxEx.Location = New System.Drawing.Point(18, 470)
        Me.HenSekOtherShikyuHinHiOtherTextBoxEx.MaxLength = 12
        Me.HenSekOtherShikyuHinHiOtherTextBoxEx.Name = "HenSekOtherShikyuHinHiOtherTextBoxEx"
        Me.HenSekOtherShikyuHinHiOtherTextBoxEx.Required = True
        Me.HenSekOtherShikyuHinHiOtherTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenSekOtherShikyuHinHiOtherTextBoxEx.TabIndex = 41
        Me.HenSekOtherShikyuHinHiOtherTextBoxEx.Text = "123456789012"
        Me.HenSekOtherShikyuHinHiOtherTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenSekOtherKeihiGaiTextBoxEx
        '
        Me.HenSekOtherKeihiGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenSekOtherKeihiGaiTextBoxEx.CallNameLinkingLabel = "OtherKeihiGaiLabelEx"
        Me.HenSekOtherKeihiGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.OnDispose
        Me.HenSekOtherKeihiGaiTextBoxEx.DefaultValue = "0"
        Me.HenSekOtherKeihiGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenSekOtherKeihiGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.HenSekOtherKeihiGaiTextBoxEx.Location = New System.Drawing.Point(18, 448)
        Me.HenSekOtherKeihiGaiTextBoxEx.MaxLength = 12
        Me.HenSekOtherKeihiGaiTextBoxEx.Name = "HenSekOtherKeihiGaiTextBoxEx"
        Me.HenSekOtherKeihiGaiTextBoxEx.Required = True
        Me.HenSekOtherKeihiGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenSekOtherKeihiGaiTextBoxEx.TabIndex = 40
        Me.HenSekOtherKeihiGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenSekOtherGenbaKanriHiTextBoxEx
        '
        Me.HenSekOtherGenbaKanriHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenSekOtherGenbaKanriHiTextBoxEx.CallNameLinkingLabel = "OtherGenbaKanriHiLabelEx"
        Me.HenSekOtherGenbaKanriHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.OnDispose
        Me.HenSekOtherGenbaKanriHiTextBoxEx.DefaultValue = "0"
        Me.HenSekOtherGenbaKanriHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenSekOtherGenbaKanriHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.HenSekOtherGenbaKanriHiTextBoxEx.Location = New System.Drawing.Point(18, 426)
        Me.HenSekOtherGenbaKanriHiTextBoxEx.MaxLength = 12
        Me.HenSekOtherGenbaKanriHiTextBoxEx.Name = "HenSekOtherGenbaKanriHiTextBoxEx"
        Me.HenSekOtherGenbaKanriHiTextBoxEx.Required = True
        Me.HenSekOtherGenbaKanriHiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenSekOtherGenbaKanriHiTextBoxEx.TabIndex = 39
        Me.HenSekOtherGenbaKanriHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenSekOtherShobunHiTextBoxEx
        '
        Me.HenSekOtherShobunHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenSekOtherShobunHiTextBoxEx.CallNameLinkingLabel = "OtherShobunHiLabelEx"
        Me.HenSekOtherShobunHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.OnDispose
        Me.HenSekOtherShobunHiTextBoxEx.DefaultValue = "0"
        Me.HenSekOtherShobunHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenSekOtherShobunHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.HenSekOtherShobunHiTextBoxEx.Location = New System.Drawing.Point(18, 404)
        Me.HenSekOtherShobunHiTextBoxEx.MaxLength = 12
        Me.HenSekOtherShobunHiTextBoxEx.Name = "HenSekOtherShobunHiTextBoxEx"
        Me.HenSekOtherShobunHiTextBoxEx.Required = True
        Me.HenSekOtherShobunHiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenSekOtherShobunHiTextBoxEx.TabIndex = 38
        Me.HenSekOtherShobunHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenSekOtherSummaryTextBoxEx
        '
        Me.HenSekOtherSummaryTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenSekOtherSummaryTextBoxEx.CallNameLinkingLabel = "OtherSummaryLabelEx"
        Me.HenSekOtherSummaryTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.OnDispose
        Me.HenSekOtherSummaryTextBoxEx.DefaultValue = "0"
        Me.HenSekOtherSummaryTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenSekOtherSummaryTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.HenSekOtherSummaryTextBoxEx.Location = New System.Drawing.Point(18, 382)
        Me.HenSekOtherSummaryTextBoxEx.MaxLength = 12
        Me.HenSekOtherSummaryTextBoxEx.Name = "HenSekOtherSummaryTextBoxEx"
        Me.HenSekOtherSummaryTextBoxEx.Required = True
        Me.HenSekOtherSummaryTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenSekOtherSummaryTextBoxEx.TabIndex = 37
        Me.HenSekOtherSummaryTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenSekJigyoSikyuLabelEx1
        '
        Me.HenSekJigyoSikyuLabelEx1.AutoSize = True
        Me.HenSekJigyoSikyuLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenSekJigyoSikyuLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenSekJigyoSikyuLabelEx1.Location = New System.Drawing.Point(130, 363)
        Me.HenSekJigyoSikyuLabelEx1.Name = "HenSekJigyoSikyuLabelEx1"
        Me.HenSekJigyoSikyuLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenSekJigyoSikyuLabelEx1.TabIndex = 95
        Me.HenSekJigyoSikyuLabelEx1.Text = "円"
        '
        'HenSekJigyoSikyuTextBoxEx
        '
        Me.HenSekJigyoSikyuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenSekJigyoSikyuTextBoxEx.CallNameLinkingLabel = "JigyoSikyuLabelEx"
        Me.HenSekJigyoSikyuTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.OnDispose
        Me.HenSekJigyoSikyuTextBoxEx.DefaultValue = "0"
        Me.HenSekJigyoSikyuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenSekJigyoSikyuTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.HenSekJigyoSikyuTextBoxEx.Location = New System.Drawing.Point(18, 360)
        Me.HenSekJigyoSikyuTextBoxEx.MaxLength = 12
        Me.HenSekJigyoSikyuTextBoxEx.Name = "HenSekJigyoSikyuTextBoxEx"
        Me.HenSekJigyoSikyuTextBoxEx.Required = True
        Me.HenSekJigyoSikyuTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenSekJigyoSikyuTextBoxEx.TabIndex = 36
        Me.HenSekJigyoSikyuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenSekJigyoKeihiGaiLabelEx1
        '
        Me.HenSekJigyoKeihiGaiLabelEx1.AutoSize = True
        Me.HenSekJigyoKeihiGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenSekJigyoKeihiGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenSekJigyoKeihiGaiLabelEx1.Location = New System.Drawing.Point(130, 341)
        Me.HenSekJigyoKeihiGaiLabelEx1.Name = "HenSekJigyoKeihiGaiLabelEx1"
        Me.HenSekJigyoKeihiGaiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenSekJigyoKeihiGaiLabelEx1.TabIndex = 94
        Me.HenSekJigyoKeihiGaiLabelEx1.Text = "円"
        '
        'HenSekJigyoKeihiGaiTextBoxEx
        '
        Me.HenSekJigyoKeihiGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenSekJigyoKeihiGaiTextBoxEx.CallNameLinkingLabel = "JigyoKeihiGaiLabelEx"
        Me.HenSekJigyoKeihiGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.OnDispose
        Me.HenSekJigyoKeihiGaiTextBoxEx.DefaultValue = "0"
        Me.HenSekJigyoKeihiGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenSekJigyoKeihiGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.HenSekJigyoKeihiGaiTextBoxEx.Location = New System.Drawing.Point(18, 338)
        Me.HenSekJigyoKeihiGaiTextBoxEx.MaxLength = 12
        Me.HenSekJigyoKeihiGaiTextBoxEx.Name = "HenSekJigyoKeihiGaiTextBoxEx"
        Me.HenSekJigyoKeihiGaiTextBoxEx.Required = True
        Me.HenSekJigyoKeihiGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenSekJigyoKeihiGaiTextBoxEx.TabIndex = 35
        Me.HenSekJigyoKeihiGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenSekJigyoGenIppanGaiLabelEx2
        '
        Me.HenSekJigyoGenIppanGaiLabelEx2.AutoSize = True
        Me.HenSekJigyoGenIppanGaiLabelEx2.BackColor = System.Drawing.SystemColors.Control
        Me.HenSekJigyoGenIppanGaiLabelEx2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenSekJigyoGenIppanGaiLabelEx2.Location = New System.Drawing.Point(130, 319)
        Me.HenSekJigyoGenIppanGaiLabelEx2.Name = "HenSekJigyoGenIppanGaiLabelEx2"
        Me.HenSekJigyoGenIppanGaiLabelEx2.Size = New System.Drawing.Size(21, 13)
        Me.HenSekJigyoGenIppanGaiLabelEx2.TabIndex = 93
        Me.HenSekJigyoGenIppanGaiLabelEx2.Text = "円"
        '
        'HenSekJigyoGenIppanGaiTextBoxEx
        '
        Me.HenSekJigyoGenIppanGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenSekJigyoGenIppanGaiTextBoxEx.CallNameLinkingLabel = "JigyoGenIppanGaiLabelEx"
        Me.HenSekJigyoGenIppanGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.OnDispose
        Me.HenSekJigyoGenIppanGaiTextBoxEx.DefaultValue = "0"
        Me.HenSekJigyoGenIppanGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenSekJigyoGenIppanGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.HenSekJigyoGenIppanGaiTextBoxEx.Location = New System.Drawing.Point(18, 316)
        Me.HenSekJigyoGenIppanGaiTextBoxEx.MaxLength = 12
        Me.HenSekJigyoGenIppanGaiTextBoxEx.Name = "HenSekJigyoGenIppanGaiTextBoxEx"
        Me.HenSekJigyoGenIppanGaiTextBoxEx.Required = True
        Me.HenSekJigyoGenIppanGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenSekJigyoGenIppanGaiTextBoxEx.TabIndex = 34
        Me.HenSekJigyoGenIppanGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenSekJigyoSonshituBoushiShisetuHiLabelEx1
        '
        Me.HenSekJigyoSonshituBoushiShisetuHiLabelEx1.AutoSize = True
        Me.HenSekJigyoSonshituBoushiShisetuHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenSekJigyoSonshituBoushiShisetuHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenSekJigyoSonshituBoushiShisetuHiLabelEx1.Location = New System.Drawing.Point(130, 297)
        Me.HenSekJigyoSonshituBoushiShisetuHiLabelEx1.Name = "HenSekJigyoSonshituBoushiShisetuHiLabelEx1"
        Me.HenSekJigyoSonshituBoushiShisetuHiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenSekJigyoSonshituBoushiShisetuHiLabelEx1.TabIndex = 92
        Me.HenSekJigyoSonshituBoushiShisetuHiLabelEx1.Text = "円"
        '
        'HenSekJigyoSonshituBoushiShisetuHiTextBoxEx
        '
        Me.HenSekJigyoSonshituBoushiShisetuHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenSekJigyoSonshituBoushiShisetuHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.OnDispose
        Me.HenSekJigyoSonshituBoushiShisetuHiTextBoxEx.DefaultValue = "0"
        Me.HenSekJigyoSonshituBoushiShisetuHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenSekJigyoSonshituBoushiShisetuHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.HenSekJigyoSonshituBoushiShisetuHiTextBoxEx.Location = New System.Drawing.Point(18, 294)
        Me.HenSekJigyoSonshituBoushiShisetuHiTextBoxEx.MaxLength = 12
        Me.HenSekJigyoSonshituBoushiShisetuHiTextBoxEx.Name = "HenSekJigyoSonshituBoushiShisetuHiTextBoxEx"
        Me.HenSekJigyoSonshituBoushiShisetuHiTextBoxEx.Required = True
        Me.HenSekJigyoSonshituBoushiShisetuHiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenSekJigyoSonshituBoushiShisetuHiTextBoxEx.TabIndex = 33
        Me.HenSekJigyoSonshituBoushiShisetuHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenNewChokuGenIppanGaiTextBoxEx
        '
        Me.HenNewChokuGenIppanGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenNewChokuGenIppanGaiTextBoxEx.CallNameLinkingLabel = "ChokuGenIppanGaiLabelEx"
        Me.HenNewChokuGenIppanGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.OnDispose
        Me.HenNewChokuGenIppanGaiTextBoxEx.DefaultValue = "0"
        Me.HenNewChokuGenIppanGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenNewChokuGenIppanGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.HenNewChokuGenIppanGaiTextBoxEx.Location = New System.Drawing.Point(326, 139)
        Me.HenNewChokuGenIppanGaiTextBoxEx.MaxLength = 12
        Me.HenNewChokuGenIppanGaiTextBoxEx.Name = "HenNewChokuGenIppanGaiTextBoxEx"
        Me.HenNewChokuGenIppanGaiTextBoxEx.Required = True
        Me.HenNewChokuGenIppanGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenNewChokuGenIppanGaiTextBoxEx.TabIndex = 70
        Me.HenNewChokuGenIppanGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenNewChokuShikyuhinHiHikariLabelEx1
        '
        Me.HenNewChokuShikyuhinHiHikariLabelEx1.AutoSize = True
        Me.HenNewChokuShikyuhinHiHikariLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenNewChokuShikyuhinHiHikariLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenNewChokuShikyuhinHiHikariLabelEx1.Location = New System.Drawing.Point(438, 274)
        Me.HenNewChokuShikyuhinHiHikariLabelEx1.Name = "HenNewChokuShikyuhinHiHikariLabelEx1"
        Me.HenNewChokuShikyuhinHiHikariLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenNewChokuShikyuhinHiHikariLabelEx1.TabIndex = 87
        Me.HenNewChokuShikyuhinHiHikariLabelEx1.Text = "円"
        '
        'HenNewChokuShikyuhinHiKounyuLabelEx1LabelEx1
        '
        Me.HenNewChokuShikyuhinHiKounyuLabelEx1LabelEx1.AutoSize = True
        Me.HenNewChokuShikyuhinHiKounyuLabelEx1LabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenNewChokuShikyuhinHiKounyuLabelEx1LabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenNewChokuShikyuhinHiKounyuLabelEx1LabelEx1.Location = New System.Drawing.Point(438, 252)
        Me.HenNewChokuShikyuhinHiKounyuLabelEx1LabelEx1.Name = "HenNewChokuShikyuhinHiKounyuLabelEx1LabelEx1"
        Me.HenNewChokuShikyuhinHiKounyuLabelEx1LabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenNewChokuShikyuhinHiKounyuLabelEx1LabelEx1.TabIndex = 86
        Me.HenNewChokuShikyuhinHiKounyuLabelEx1LabelEx1.Text = "円"
        '
        'HenNewChokuShikyuhinHiLabelEx1
        '
        Me.HenNewChokuShikyuhinHiLabelEx1.AutoSize = True
        Me.HenNewChokuShikyuhinHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenNewChokuShikyuhinHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenNewChokuShikyuhinHiLabelEx1.Location = New System.Drawing.Point(438, 231)
        Me.HenNewChokuShikyuhinHiLabelEx1.Name = "HenNewChokuShikyuhinHiLabelEx1"
        Me.HenNewChokuShikyuhinHiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenNewChokuShikyuhinHiLabelEx1.TabIndex = 85
        Me.HenNewChokuShikyuhinHiLabelEx1.Text = "円"
        '
        'HenNewChokuMushoKashiKikaiHyoukaLabelEx1
        '
        Me.HenNewChokuMushoKashiKikaiHyoukaLabelEx1.AutoSize = True
        Me.HenNewChokuMushoKashiKikaiHyoukaLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenNewChokuMushoKashiKikaiHyoukaLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenNewChokuMushoKashiKikaiHyoukaLabelEx1.Location = New System.Drawing.Point(438, 208)
        Me.HenNewChokuMushoKashiKikaiHyoukaLabelEx1.Name = "HenNewChokuMushoKashiKikaiHyoukaLabelEx1"
        Me.HenNewChokuMushoKashiKikaiHyoukaLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenNewChokuMushoKashiKikaiHyoukaLabelEx1.TabIndex = 84
        Me.HenNewChokuMushoKashiKikaiHyoukaLabelEx1.Text = "円"
        '
        'HenNewChokuKanzaiHiTextBoxEx1
        '
        Me.HenNewChokuKanzaiHiTextBoxEx1.AutoSize = True
        Me.HenNewChokuKanzaiHiTextBoxEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenNewChokuKanzaiHiTextBoxEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenNewChokuKanzaiHiTextBoxEx1.Location = New System.Drawing.Point(438, 186)
        Me.HenNewChokuKanzaiHiTextBoxEx1.Name = "HenNewChokuKanzaiHiTextBoxEx1"
        Me.HenNewChokuKanzaiHiTextBoxEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenNewChokuKanzaiHiTextBoxEx1.TabIndex = 83
        Me.HenNewChokuKanzaiHiTextBoxEx1.Text = "円"
        '
        'HenNewChokuKeihiGaiLabelEx1
        '
        Me.HenNewChokuKeihiGaiLabelEx1.AutoSize = True
        Me.HenNewChokuKeihiGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenNewChokuKeihiGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenNewChokuKeihiGaiLabelEx1.Location = New System.Drawing.Point(438, 164)
        Me.HenNewChokuKeihiGaiLabelEx1.Name = "HenNewChokuKeihiGaiLabelEx1"
        Me.HenNewChokuKeihiGaiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenNewChokuKeihiGaiLabelEx1.TabIndex = 82
        Me.HenNewChokuKeihiGaiLabelEx1.Text = "円"
        '
        'HenNewChokuGenIppanGaiLabelEx1
        '
        Me.HenNewChokuGenIppanGaiLabelEx1.AutoSize = True
        Me.HenNewChokuGenIppanGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenNewChokuGenIppanGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenNewChokuGenIppanGaiLabelEx1.Location = New System.Drawing.Point(438, 142)
        Me.HenNewChokuGenIppanGaiLabelEx1.Name = "HenNewChokuGenIppanGaiLabelEx1"
        Me.HenNewChokuGenIppanGaiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenNewChokuGenIppanGaiLabelEx1.TabIndex = 81
        Me.HenNewChokuGenIppanGaiLabelEx1.Text = "円"
        '
        'HenNewChokuKyotuGenbaGaiLabelEx1
        '
        Me.HenNewChokuKyotuGenbaGaiLabelEx1.AutoSize = True
        Me.HenNewChokuKyotuGenbaGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenNewChokuKyotuGenbaGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenNewChokuKyotuGenbaGaiLabelEx1.Location = New System.Drawing.Point(438, 120)
        Me.HenNewChokuKyotuGenbaGaiLabelEx1.Name = "HenNewChokuKyotuGenbaGaiLabelEx1"
        Me.HenNewChokuKyotuGenbaGaiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenNewChokuKyotuGenbaGaiLabelEx1.TabIndex = 80
        Me.HenNewChokuKyotuGenbaGaiLabelEx1.Text = "円"
        '
        'HenNewChokuKyotuKasetuGaiLabelEx1
        '
        Me.HenNewChokuKyotuKasetuGaiLabelEx1.AutoSize = True
        Me.HenNewChokuKyotuKasetuGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenNewChokuKyotuKasetuGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenNewChokuKyotuKasetuGaiLabelEx1.Location = New System.Drawing.Point(438, 97)
        Me.HenNewChokuKyotuKasetuGaiLabelEx1.Name = "HenNewChokuKyotuKasetuGaiLabelEx1"
        Me.HenNewChokuKyotuKasetuGaiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenNewChokuKyotuKasetuGaiLabelEx1.TabIndex = 79
        Me.HenNewChokuKyotuKasetuGaiLabelEx1.Text = "円"
        '
        'HenNewChokuShobunLabelEx1
        '
        Me.HenNewChokuShobunLabelEx1.AutoSize = True
        Me.HenNewChokuShobunLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenNewChokuShobunLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenNewChokuShobunLabelEx1.Location = New System.Drawing.Point(438, 76)
        Me.HenNewChokuShobunLabelEx1.Name = "HenNewChokuShobunLabelEx1"
        Me.HenNewChokuShobunLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenNewChokuShobunLabelEx1.TabIndex = 78
        Me.HenNewChokuShobunLabelEx1.Text = "円"
        '
        'HenNewChokuKouHiLabelEx1
        '
        Me.HenNewChokuKouHiLabelEx1.AutoSize = True
        Me.HenNewChokuKouHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenNewChokuKouHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenNewChokuKouHiLabelEx1.Location = New System.Drawing.Point(438, 54)
        Me.HenNewChokuKouHiLabelEx1.Name = "HenNewChokuKouHiLabelEx1"
        Me.HenNewChokuKouHiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenNewChokuKouHiLabelEx1.TabIndex = 77
        Me.HenNewChokuKouHiLabelEx1.Text = "円"
        '
        'HenNewChokuShikyuhinHiKanzaiTextBoxEx
        '
        Me.HenNewChokuShikyuhinHiKanzaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenNewChokuShikyuhinHiKanzaiTextBoxEx.CallNameLinkingLabel = "ChokuShikyuhinHiKanzaiLabelEx"
        Me.HenNewChokuShikyuhinHiKanzaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.OnDispose
        Me.HenNewChokuShikyuhinHiKanzaiTextBoxEx.DefaultValue = "0"
        Me.HenNewChokuShikyuhinHiKanzaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenNewChokuShikyuhinHiKanzaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.HenNewChokuShikyuhinHiKanzaiTextBoxEx.Location = New System.Drawing.Point(326, 271)
        Me.HenNewChokuShikyuhinHiKanzaiTextBoxEx.MaxLength = 12
        Me.HenNewChokuShikyuhinHiKanzaiTextBoxEx.Name = "HenNewChokuShikyuhinHiKanzaiTextBoxEx"
        Me.HenNewChokuShikyuhinHiKanzaiTextBoxEx.Required = True
        Me.HenNewChokuShikyuhinHiKanzaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenNewChokuShikyuhinHiKanzaiTextBoxEx.TabIndex = 76
        Me.HenNewChokuShikyuhinHiKanzaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenNewChokuShikyuhinHiKounyuTextBoxEx
        '
        Me.HenNewChokuShikyuhinHiKounyuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenNewChokuShikyuhinHiKounyuTextBoxEx.CallNameLinkingLabel = "ChokuShikyuhinHiKounyuLabelEx"
        Me.HenNewChokuShikyuhinHiKounyuTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.OnDispose
        Me.HenNewChokuShikyuhinHiKounyuTextBoxEx.DefaultValue = "0"
        Me.HenNewChokuShikyuhinHiKounyuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenNewChokuShikyuhinHiKounyuTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.HenNewChokuShikyuhinHiKounyuTextBoxEx.Location = New System.Drawing.Point(326, 249)
        Me.HenNewChokuShikyuhinHiKounyuTextBoxEx.MaxLength = 12
        Me.HenNewChokuShikyuhinHiKounyuTextBoxEx.Name = "HenNewChokuShikyuhinHiKounyuTextBoxEx"
        Me.HenNewChokuShikyuhinHiKounyuTextBoxEx.Required = True
        Me.HenNewChokuShikyuhinHiKounyuTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenNewChokuShikyuhinHiKounyuTextBoxEx.TabIndex = 75
        Me.HenNewChokuShikyuhinHiKounyuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenNewChokuShikyuhinHiTextBoxEx
        '
        Me.HenNewChokuShikyuhinHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenNewChokuShikyuhinHiTextBoxEx.CallNameLinkingLabel = "ChokuShikyuhinHiLabelEx"
        Me.HenNewChokuShikyuhinHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.OnDispose
        Me.HenNewChokuShikyuhinHiTextBoxEx.DefaultValue = "0"
        Me.HenNewChokuShikyuhinHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenNewChokuShikyuhinHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.HenNewChokuShikyuhinHiTextBoxEx.Location = New System.Drawing.Point(326, 227)
        Me.HenNewChokuShikyuhinHiTextBoxEx.MaxLength = 12
        Me.HenNewChokuShikyuhinHiTextBoxEx.Name = "HenNewChokuShikyuhinHiTextBoxEx"
        Me.HenNewChokuShikyuhinHiTextBoxEx.Required = True
        Me.HenNewChokuShikyuhinHiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenNewChokuShikyuhinHiTextBoxEx.TabIndex = 74
        Me.HenNewChokuShikyuhinHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenNewChokuMushoKashiKikaiHyoukaTextBoxEx
        '
        Me.HenNewChokuMushoKashiKikaiHyoukaTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenNewChokuMushoKashiKikaiHyoukaTextBoxEx.CallNameLinkingLabel = "ChokuMushoKashiKikaiHyoukaLabelEx"
        Me.HenNewChokuMushoKashiKikaiHyoukaTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.OnDispose
        Me.HenNewChokuMushoKashiKikaiHyoukaTextBoxEx.DefaultValue = "0"
        Me.HenNewChokuMushoKashiKikaiHyoukaTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenNewChokuMushoKashiKikaiHyoukaTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.HenNewChokuMushoKashiKikaiHyoukaTextBoxEx.Location = New System.Drawing.Point(326, 205)
        Me.HenNewChokuMushoKashiKikaiHyoukaTextBoxEx.MaxLength = 12
        Me.HenNewChokuMushoKashiKikaiHyoukaTextBoxEx.Name = "HenNewChokuMushoKashiKikaiHyoukaTextBoxEx"
        Me.HenNewChokuMushoKashiKikaiHyoukaTextBoxEx.Required = True
        Me.HenNewChokuMushoKashiKikaiHyoukaTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenNewChokuMushoKashiKikaiHyoukaTextBoxEx.TabIndex = 73
        Me.HenNewChokuMushoKashiKikaiHyoukaTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenNewChokuKanzaiHiTextBoxEx
        '
        Me.HenNewChokuKanzaiHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenNewChokuKanzaiHiTextBoxEx.CallNameLinkingLabel = "ChokuKanzaiHiLabelEx"
        Me.HenNewChokuKanzaiHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.OnDispose
        Me.HenNewChokuKanzaiHiTextBoxEx.DefaultValue = "0"
        Me.HenNewChokuKanzaiHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenNewChokuKanzaiHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.HenNewChokuKanzaiHiTextBoxEx.Location = New System.Drawing.Point(326, 183)
        Me.HenNewChokuKanzaiHiTextBoxEx.MaxLength = 12
        Me.HenNewChokuKanzaiHiTextBoxEx.Name = "HenNewChokuKanzaiHiTextBoxEx"
        Me.HenNewChokuKanzaiHiTextBoxEx.Required = True
        Me.HenNewChokuKanzaiHiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenNewChokuKanzaiHiTextBoxEx.TabIndex = 72
        Me.HenNewChokuKanzaiHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenNewChokuKeihiGaiTextBoxEx
        '
        Me.HenNewChokuKeihiGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenNewChokuKeihiGaiTextBoxEx.CallNameLinkingLabel = "ChokuKeihiGaiLabelEx"
        Me.HenNewChokuKeihiGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.OnDispose
        Me.HenNewChokuKeihiGaiTextBoxEx.DefaultValue = "0"
        Me.HenNewChokuKeihiGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenNewChokuKeihiGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Num
        Me.HenNewChokuKeihiGaiTextBoxEx.Location = New System.Drawing.Point(326, 161)
    End Sub
End Class
End Namespace
