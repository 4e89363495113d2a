Namespace Forms
Partial Class C0270Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    '''<summary>
    '''デザイナー サポートに必要なメソッドです。
    '''このメソッドの内容をコード エディターで変更しないでください。
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeOriginalExpenseLayout()
        '
        'NewJigyoGenIppanGaiTextBoxEx
        '
        Me.NewJigyoGenIppanGaiTextBoxEx.Location = New System.Drawing.Point(326, 316)
        Me.NewJigyoGenIppanGaiTextBoxEx.MaxLength = 12
        Me.NewJigyoGenIppanGaiTextBoxEx.Name = "NewJigyoGenIppanGaiTextBoxEx"
        Me.NewJigyoGenIppanGaiTextBoxEx.Required = True
        Me.NewJigyoGenIppanGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.NewJigyoGenIppanGaiTextBoxEx.TabIndex = 238
        Me.NewJigyoGenIppanGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NewJigyoSonshituBoushiShisetuHiLabelEx1
        '
        Me.NewJigyoSonshituBoushiShisetuHiLabelEx1.AutoSize = True
        Me.NewJigyoSonshituBoushiShisetuHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.NewJigyoSonshituBoushiShisetuHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NewJigyoSonshituBoushiShisetuHiLabelEx1.Location = New System.Drawing.Point(437, 297)
        Me.NewJigyoSonshituBoushiShisetuHiLabelEx1.Name = "NewJigyoSonshituBoushiShisetuHiLabelEx1"
        Me.NewJigyoSonshituBoushiShisetuHiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.NewJigyoSonshituBoushiShisetuHiLabelEx1.TabIndex = 292
        Me.NewJigyoSonshituBoushiShisetuHiLabelEx1.Text = "円"
        '
        'NewJigyoSonshituBoushiShisetuHiTextBoxEx
        '
        Me.NewJigyoSonshituBoushiShisetuHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.NewJigyoSonshituBoushiShisetuHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.All
        Me.NewJigyoSonshituBoushiShisetuHiTextBoxEx.DefaultValue = "0"
        Me.NewJigyoSonshituBoushiShisetuHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NewJigyoSonshituBoushiShisetuHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumberComma
        Me.NewJigyoSonshituBoushiShisetuHiTextBoxEx.Location = New System.Drawing.Point(326, 294)
        Me.NewJigyoSonshituBoushiShisetuHiTextBoxEx.MaxLength = 12
        Me.NewJigyoSonshituBoushiShisetuHiTextBoxEx.Name = "NewJigyoSonshituBoushiShisetuHiTextBoxEx"
        Me.NewJigyoSonshituBoushiShisetuHiTextBoxEx.Required = True
        Me.NewJigyoSonshituBoushiShisetuHiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.NewJigyoSonshituBoushiShisetuHiTextBoxEx.TabIndex = 237
        Me.NewJigyoSonshituBoushiShisetuHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FirstOtherIkkatuKeijyoLabelEx1
        '
        Me.FirstOtherIkkatuKeijyoLabelEx1.AutoSize = True
        Me.FirstOtherIkkatuKeijyoLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.FirstOtherIkkatuKeijyoLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FirstOtherIkkatuKeijyoLabelEx1.Location = New System.Drawing.Point(284, 495)
        Me.FirstOtherIkkatuKeijyoLabelEx1.Name = "FirstOtherIkkatuKeijyoLabelEx1"
        Me.FirstOtherIkkatuKeijyoLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.FirstOtherIkkatuKeijyoLabelEx1.TabIndex = 287
        Me.FirstOtherIkkatuKeijyoLabelEx1.Text = "円"
        '
        'FirstOtherShikyuHinHiOtherLabelEx1
        '
        Me.FirstOtherShikyuHinHiOtherLabelEx1.AutoSize = True
        Me.FirstOtherShikyuHinHiOtherLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.FirstOtherShikyuHinHiOtherLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FirstOtherShikyuHinHiOtherLabelEx1.Location = New System.Drawing.Point(284, 473)
        Me.FirstOtherShikyuHinHiOtherLabelEx1.Name = "FirstOtherShikyuHinHiOtherLabelEx1"
        Me.FirstOtherShikyuHinHiOtherLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.FirstOtherShikyuHinHiOtherLabelEx1.TabIndex = 286
        Me.FirstOtherShikyuHinHiOtherLabelEx1.Text = "円"
        '
        'FirstOtherKeihiGaiLabelEx1
        '
        Me.FirstOtherKeihiGaiLabelEx1.AutoSize = True
        Me.FirstOtherKeihiGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.FirstOtherKeihiGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FirstOtherKeihiGaiLabelEx1.Location = New System.Drawing.Point(284, 451)
        Me.FirstOtherKeihiGaiLabelEx1.Name = "FirstOtherKeihiGaiLabelEx1"
        Me.FirstOtherKeihiGaiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.FirstOtherKeihiGaiLabelEx1.TabIndex = 285
        Me.FirstOtherKeihiGaiLabelEx1.Text = "円"
        '
        'FirstOtherGenbaKanriHiLabelEx1
        '
        Me.FirstOtherGenbaKanriHiLabelEx1.AutoSize = True
        Me.FirstOtherGenbaKanriHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.FirstOtherGenbaKanriHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FirstOtherGenbaKanriHiLabelEx1.Location = New System.Drawing.Point(284, 429)
        Me.FirstOtherGenbaKanriHiLabelEx1.Name = "FirstOtherGenbaKanriHiLabelEx1"
        Me.FirstOtherGenbaKanriHiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.FirstOtherGenbaKanriHiLabelEx1.TabIndex = 284
        Me.FirstOtherGenbaKanriHiLabelEx1.Text = "円"
        '
        'FirstOtherShobunHiLabelEx1
        '
        Me.FirstOtherShobunHiLabelEx1.AutoSize = True
        Me.FirstOtherShobunHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.FirstOtherShobunHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FirstOtherShobunHiLabelEx1.Location = New System.Drawing.Point(284, 407)
        Me.FirstOtherShobunHiLabelEx1.Name = "FirstOtherShobunHiLabelEx1"
        Me.FirstOtherShobunHiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.FirstOtherShobunHiLabelEx1.TabIndex = 283
        Me.FirstOtherShobunHiLabelEx1.Text = "円"
        '
        'FirstOtherSummaryLabelEx1
        '
        Me.FirstOtherSummaryLabelEx1.AutoSize = True
        Me.FirstOtherSummaryLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.FirstOtherSummaryLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FirstOtherSummaryLabelEx1.Location = New System.Drawing.Point(284, 385)
        Me.FirstOtherSummaryLabelEx1.Name = "FirstOtherSummaryLabelEx1"
        Me.FirstOtherSummaryLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.FirstOtherSummaryLabelEx1.TabIndex = 282
        Me.FirstOtherSummaryLabelEx1.Text = "円"
        '
        'FirstOtherIkkatuKeijyoTextBoxEx
        '
        Me.FirstOtherIkkatuKeijyoTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.FirstOtherIkkatuKeijyoTextBoxEx.CallNameLinkingLabel = "OtherIkkatuKeijyoLabelEx"
        Me.FirstOtherIkkatuKeijyoTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.All
        Me.FirstOtherIkkatuKeijyoTextBoxEx.DefaultValue = "0"
        Me.FirstOtherIkkatuKeijyoTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FirstOtherIkkatuKeijyoTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumberComma
        Me.FirstOtherIkkatuKeijyoTextBoxEx.Location = New System.Drawing.Point(172, 492)
        Me.FirstOtherIkkatuKeijyoTextBoxEx.MaxLength = 12
        Me.FirstOtherIkkatuKeijyoTextBoxEx.Name = "FirstOtherIkkatuKeijyoTextBoxEx"
        Me.FirstOtherIkkatuKeijyoTextBoxEx.Required = True
        Me.FirstOtherIkkatuKeijyoTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.FirstOtherIkkatuKeijyoTextBoxEx.TabIndex = 224
        Me.FirstOtherIkkatuKeijyoTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FirstOtherShikyuHinHiOtherTextBoxEx
        '
        Me.FirstOtherShikyuHinHiOtherTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.FirstOtherShikyuHinHiOtherTextBoxEx.CallNameLinkingLabel = "OtherShikyuHinHiLabelEx"
        Me.FirstOtherShikyuHinHiOtherTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.All
        Me.FirstOtherShikyuHinHiOtherTextBoxEx.DefaultValue = "0"
        Me.FirstOtherShikyuHinHiOtherTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FirstOtherShikyuHinHiOtherTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumberComma
        Me.FirstOtherShikyuHinHiOtherTextBoxEx.Location = New System.Drawing.Point(172, 470)
        Me.FirstOtherShikyuHinHiOtherTextBoxEx.MaxLength = 12
        Me.FirstOtherShikyuHinHiOtherTextBoxEx.Name = "FirstOtherShikyuHinHiOtherTextBoxEx"
        Me.FirstOtherShikyuHinHiOtherTextBoxEx.Required = True
        Me.FirstOtherShikyuHinHiOtherTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.FirstOtherShikyuHinHiOtherTextBoxEx.TabIndex = 223
        Me.FirstOtherShikyuHinHiOtherTextBoxEx.Text = "123456789012"
        Me.FirstOtherShikyuHinHiOtherTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FirstOtherKeihiGaiTextBoxEx
        '
        Me.FirstOtherKeihiGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.FirstOtherKeihiGaiTextBoxEx.CallNameLinkingLabel = "OtherKeihiGaiLabelEx"
        Me.FirstOtherKeihiGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.All
        Me.FirstOtherKeihiGaiTextBoxEx.DefaultValue = "0"
        Me.FirstOtherKeihiGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FirstOtherKeihiGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumberComma
        Me.FirstOtherKeihiGaiTextBoxEx.Location = New System.Drawing.Point(172, 448)
        Me.FirstOtherKeihiGaiTextBoxEx.MaxLength = 12
        Me.FirstOtherKeihiGaiTextBoxEx.Name = "FirstOtherKeihiGaiTextBoxEx"
        Me.FirstOtherKeihiGaiTextBoxEx.Required = True
        Me.FirstOtherKeihiGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.FirstOtherKeihiGaiTextBoxEx.TabIndex = 222
        Me.FirstOtherKeihiGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FirstOtherGenbaKanriHiTextBoxEx
        '
        Me.FirstOtherGenbaKanriHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.FirstOtherGenbaKanriHiTextBoxEx.CallNameLinkingLabel = "OtherGenbaKanriHiLabelEx"
        Me.FirstOtherGenbaKanriHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.All
        Me.FirstOtherGenbaKanriHiTextBoxEx.DefaultValue = "0"
        Me.FirstOtherGenbaKanriHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FirstOtherGenbaKanriHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumberComma
        Me.FirstOtherGenbaKanriHiTextBoxEx.Location = New System.Drawing.Point(172, 426)
        Me.FirstOtherGenbaKanriHiTextBoxEx.MaxLength = 12
        Me.FirstOtherGenbaKanriHiTextBoxEx.Name = "FirstOtherGenbaKanriHiTextBoxEx"
        Me.FirstOtherGenbaKanriHiTextBoxEx.Required = True
        Me.FirstOtherGenbaKanriHiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.FirstOtherGenbaKanriHiTextBoxEx.TabIndex = 221
        Me.FirstOtherGenbaKanriHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FirstOtherShobunHiTextBoxEx
        '
        Me.FirstOtherShobunHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.FirstOtherShobunHiTextBoxEx.CallNameLinkingLabel = "OtherShobunHiLabelEx"
        Me.FirstOtherShobunHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.All
        Me.FirstOtherShobunHiTextBoxEx.DefaultValue = "0"
        Me.FirstOtherShobunHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FirstOtherShobunHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumberComma
        Me.FirstOtherShobunHiTextBoxEx.Location = New System.Drawing.Point(172, 404)
        Me.FirstOtherShobunHiTextBoxEx.MaxLength = 12
        Me.FirstOtherShobunHiTextBoxEx.Name = "FirstOtherShobunHiTextBoxEx"
        Me.FirstOtherShobunHiTextBoxEx.Required = True
        Me.FirstOtherShobunHiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.FirstOtherShobunHiTextBoxEx.TabIndex = 220
        Me.FirstOtherShobunHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FirstOtherSummaryTextBoxEx
        '
        Me.FirstOtherSummaryTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.FirstOtherSummaryTextBoxEx.CallNameLinkingLabel = "OtherSummaryLabelEx"
        Me.FirstOtherSummaryTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.All
        Me.FirstOtherSummaryTextBoxEx.DefaultValue = "0"
        Me.FirstOtherSummaryTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FirstOtherSummaryTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumberComma
        Me.FirstOtherSummaryTextBoxEx.Location = New System.Drawing.Point(172, 382)
        Me.FirstOtherSummaryTextBoxEx.MaxLength = 12
        Me.FirstOtherSummaryTextBoxEx.Name = "FirstOtherSummaryTextBoxEx"
        Me.FirstOtherSummaryTextBoxEx.Required = True
        Me.FirstOtherSummaryTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.FirstOtherSummaryTextBoxEx.TabIndex = 219
        Me.FirstOtherSummaryTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FirstJigyoSikyuLabelEx1
        '
        Me.FirstJigyoSikyuLabelEx1.AutoSize = True
        Me.FirstJigyoSikyuLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.FirstJigyoSikyuLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FirstJigyoSikyuLabelEx1.Location = New System.Drawing.Point(284, 363)
        Me.FirstJigyoSikyuLabelEx1.Name = "FirstJigyoSikyuLabelEx1"
        Me.FirstJigyoSikyuLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.FirstJigyoSikyuLabelEx1.TabIndex = 275
        Me.FirstJigyoSikyuLabelEx1.Text = "円"
        '
        'FirstJigyoSikyuTextBoxEx
        '
        Me.FirstJigyoSikyuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.FirstJigyoSikyuTextBoxEx.CallNameLinkingLabel = "JigyoSikyuLabelEx"
        Me.FirstJigyoSikyuTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.All
        Me.FirstJigyoSikyuTextBoxEx.DefaultValue = "0"
        Me.FirstJigyoSikyuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FirstJigyoSikyuTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumberComma
        Me.FirstJigyoSikyuTextBoxEx.Location = New System.Drawing.Point(172, 360)
        Me.FirstJigyoSikyuTextBoxEx.MaxLength = 12
        Me.FirstJigyoSikyuTextBoxEx.Name = "FirstJigyoSikyuTextBoxEx"
        Me.FirstJigyoSikyuTextBoxEx.Required = True
        Me.FirstJigyoSikyuTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.FirstJigyoSikyuTextBoxEx.TabIndex = 218
        Me.FirstJigyoSikyuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FirstJigyoKeihiGaiLabelEx1
        '
        Me.FirstJigyoKeihiGaiLabelEx1.AutoSize = True
        Me.FirstJigyoKeihiGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.FirstJigyoKeihiGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FirstJigyoKeihiGaiLabelEx1.Location = New System.Drawing.Point(284, 341)
        Me.FirstJigyoKeihiGaiLabelEx1.Name = "FirstJigyoKeihiGaiLabelEx1"
        Me.FirstJigyoKeihiGaiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.FirstJigyoKeihiGaiLabelEx1.TabIndex = 274
        Me.FirstJigyoKeihiGaiLabelEx1.Text = "円"
        '
        'FirstJigyoKeihiGaiTextBoxEx
        '
        Me.FirstJigyoKeihiGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.FirstJigyoKeihiGaiTextBoxEx.CallNameLinkingLabel = "JigyoKeihiGaiLabelEx"
        Me.FirstJigyoKeihiGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.All
        Me.FirstJigyoKeihiGaiTextBoxEx.DefaultValue = "0"
        Me.FirstJigyoKeihiGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FirstJigyoKeihiGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumberComma
        Me.FirstJigyoKeihiGaiTextBoxEx.Location = New System.Drawing.Point(172, 338)
        Me.FirstJigyoKeihiGaiTextBoxEx.MaxLength = 12
        Me.FirstJigyoKeihiGaiTextBoxEx.Name = "FirstJigyoKeihiGaiTextBoxEx"
        Me.FirstJigyoKeihiGaiTextBoxEx.Required = True
        Me.FirstJigyoKeihiGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.FirstJigyoKeihiGaiTextBoxEx.TabIndex = 217
        Me.FirstJigyoKeihiGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FirstJigyoGenIppanGaiLabelEx1
        '
        Me.FirstJigyoGenIppanGaiLabelEx1.AutoSize = True
        Me.FirstJigyoGenIppanGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.FirstJigyoGenIppanGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FirstJigyoGenIppanGaiLabelEx1.Location = New System.Drawing.Point(284, 319)
        Me.FirstJigyoGenIppanGaiLabelEx1.Name = "FirstJigyoGenIppanGaiLabelEx1"
        Me.FirstJigyoGenIppanGaiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.FirstJigyoGenIppanGaiLabelEx1.TabIndex = 273
        Me.FirstJigyoGenIppanGaiLabelEx1.Text = "円"
        '
        'FirstJigyoGenIppanGaiTextBoxEx
        '
        Me.FirstJigyoGenIppanGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.FirstJigyoGenIppanGaiTextBoxEx.CallNameLinkingLabel = "JigyoGenIppanGaiLabelEx"
        Me.FirstJigyoGenIppanGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.All
        Me.FirstJigyoGenIppanGaiTextBoxEx.DefaultValue = "0"
        Me.FirstJigyoGenIppanGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FirstJigyoGenIppanGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumberComma
        Me.FirstJigyoGenIppanGaiTextBoxEx.Location = New System.Drawing.Point(172, 316)
        Me.FirstJigyoGenIppanGaiTextBoxEx.MaxLength = 12
        Me.FirstJigyoGenIppanGaiTextBoxEx.Name = "FirstJigyoGenIppanGaiTextBoxEx"
        Me.FirstJigyoGenIppanGaiTextBoxEx.Required = True
        Me.FirstJigyoGenIppanGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.FirstJigyoGenIppanGaiTextBoxEx.TabIndex = 216
        Me.FirstJigyoGenIppanGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FirstJigyoSonshituBoushiShisetuHiLabelEx1
        '
        Me.FirstJigyoSonshituBoushiShisetuHiLabelEx1.AutoSize = True
        Me.FirstJigyoSonshituBoushiShisetuHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.FirstJigyoSonshituBoushiShisetuHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FirstJigyoSonshituBoushiShisetuHiLabelEx1.Location = New System.Drawing.Point(284, 297)
        Me.FirstJigyoSonshituBoushiShisetuHiLabelEx1.Name = "FirstJigyoSonshituBoushiShisetuHiLabelEx1"
        Me.FirstJigyoSonshituBoushiShisetuHiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.FirstJigyoSonshituBoushiShisetuHiLabelEx1.TabIndex = 272
        Me.FirstJigyoSonshituBoushiShisetuHiLabelEx1.Text = "円"
        '
        'FirstJigyoSonshituBoushiShisetuHiTextBoxEx
        '
        Me.FirstJigyoSonshituBoushiShisetuHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.FirstJigyoSonshituBoushiShisetuHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.All
        Me.FirstJigyoSonshituBoushiShisetuHiTextBoxEx.DefaultValue = "0"
        Me.FirstJigyoSonshituBoushiShisetuHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FirstJigyoSonshituBoushiShisetuHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumberComma
        Me.FirstJigyoSonshituBoushiShisetuHiTextBoxEx.Location = New System.Drawing.Point(172, 294)
        Me.FirstJigyoSonshituBoushiShisetuHiTextBoxEx.MaxLength = 12
        Me.FirstJigyoSonshituBoushiShisetuHiTextBoxEx.Name = "FirstJigyoSonshituBoushiShisetuHiTextBoxEx"
        Me.FirstJigyoSonshituBoushiShisetuHiTextBoxEx.Required = True
        Me.FirstJigyoSonshituBoushiShisetuHiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.FirstJigyoSonshituBoushiShisetuHiTextBoxEx.TabIndex = 215
        Me.FirstJigyoSonshituBoushiShisetuHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SekOtherIkkatuKeijyoLabelEx1
        '
        Me.SekOtherIkkatuKeijyoLabelEx1.AutoSize = True
        Me.SekOtherIkkatuKeijyoLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.SekOtherIkkatuKeijyoLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SekOtherIkkatuKeijyoLabelEx1.Location = New System.Drawing.Point(130, 495)
        Me.SekOtherIkkatuKeijyoLabelEx1.Name = "SekOtherIkkatuKeijyoLabelEx1"
        Me.SekOtherIkkatuKeijyoLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.SekOtherIkkatuKeijyoLabelEx1.TabIndex = 267
        Me.SekOtherIkkatuKeijyoLabelEx1.Text = "円"
        '
        'SekOtherShikyuHinHiLabelEx1
        '
        Me.SekOtherShikyuHinHiLabelEx1.AutoSize = True
        Me.SekOtherShikyuHinHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.SekOtherShikyuHinHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SekOtherShikyuHinHiLabelEx1.Location = New System.Drawing.Point(130, 473)
        Me.SekOtherShikyuHinHiLabelEx1.Name = "SekOtherShikyuHinHiLabelEx1"
        Me.SekOtherShikyuHinHiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.SekOtherShikyuHinHiLabelEx1.TabIndex = 266
        Me.SekOtherShikyuHinHiLabelEx1.Text = "円"
        '
        'SekOtherKeihiGaiLabelEx1
        '
        Me.SekOtherKeihiGaiLabelEx1.AutoSize = True
        Me.SekOtherKeihiGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.SekOtherKeihiGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SekOtherKeihiGaiLabelEx1.Location = New System.Drawing.Point(130, 451)
        Me.SekOtherKeihiGaiLabelEx1.Name = "SekOtherKeihiGaiLabelEx1"
        Me.SekOtherKeihiGaiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.SekOtherKeihiGaiLabelEx1.TabIndex = 265
        Me.SekOtherKeihiGaiLabelEx1.Text = "円"
        '
        'SekOtherGenbaKanriHiLabelEx1
        '
        Me.SekOtherGenbaKanriHiLabelEx1.AutoSize = True
        Me.SekOtherGenbaKanriHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.SekOtherGenbaKanriHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SekOtherGenbaKanriHiLabelEx1.Location = New System.Drawing.Point(130, 429)
        Me.SekOtherGenbaKanriHiLabelEx1.Name = "SekOtherGenbaKanriHiLabelEx1"
        Me.SekOtherGenbaKanriHiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.SekOtherGenbaKanriHiLabelEx1.TabIndex = 264
        Me.SekOtherGenbaKanriHiLabelEx1.Text = "円"
        '
        'SekOtherShobunHiLabelEx1
        '
        Me.SekOtherShobunHiLabelEx1.AutoSize = True
        Me.SekOtherShobunHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.SekOtherShobunHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SekOtherShobunHiLabelEx1.Location = New System.Drawing.Point(130, 407)
        Me.SekOtherShobunHiLabelEx1.Name = "SekOtherShobunHiLabelEx1"
        Me.SekOtherShobunHiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.SekOtherShobunHiLabelEx1.TabIndex = 263
        Me.SekOtherShobunHiLabelEx1.Text = "円"
        '
        'SekOtherSummaryLabelEx1
        '
        Me.SekOtherSummaryLabelEx1.AutoSize = True
        Me.SekOtherSummaryLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.SekOtherSummaryLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SekOtherSummaryLabelEx1.Location = New System.Drawing.Point(130, 385)
        Me.SekOtherSummaryLabelEx1.Name = "SekOtherSummaryLabelEx1"
        Me.SekOtherSummaryLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.SekOtherSummaryLabelEx1.TabIndex = 262
        Me.SekOtherSummaryLabelEx1.Text = "円"
        '
        'SekOtherIkkatuKeijyoTextBoxEx
        '
        Me.SekOtherIkkatuKeijyoTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.SekOtherIkkatuKeijyoTextBoxEx.CallNameLinkingLabel = "OtherIkkatuKeijyoLabelEx"
        Me.SekOtherIkkatuKeijyoTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.All
        Me.SekOtherIkkatuKeijyoTextBoxEx.DefaultValue = "0"
        Me.SekOtherIkkatuKeijyoTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SekOtherIkkatuKeijyoTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumberComma
        Me.SekOtherIkkatuKeijyoTextBoxEx.Location = New System.Drawing.Point(18, 492)
        Me.SekOtherIkkatuKeijyoTextBoxEx.MaxLength = 12
        Me.SekOtherIkkatuKeijyoTextBoxEx.Name = "SekOtherIkkatuKeijyoTextBoxEx"
        Me.SekOtherIkkatuKeijyoTextBoxEx.Required = True
        Me.SekOtherIkkatuKeijyoTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.SekOtherIkkatuKeijyoTextBoxEx.TabIndex = 202
        Me.SekOtherIkkatuKeijyoTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SekOtherShikyuHinHiOtherTextBoxEx
        '
        Me.SekOtherShikyuHinHiOtherTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.SekOtherShikyuHinHiOtherTextBoxEx.CallNameLinkingLabel = "OtherShikyuHinHiLabelEx"
        Me.SekOtherShikyuHinHiOtherTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.All
        Me.SekOtherShikyuHinHiOtherTextBoxEx.DefaultValue = "0"
        Me.SekOtherShikyuHinHiOtherTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SekOtherShikyuHinHiOtherTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumberComma
        Me.SekOtherShikyuHinHiOtherTextBoxEx.Location = New System.Drawing.Point(18, 470)
        Me.SekOtherShikyuHinHiOtherTextBoxEx.MaxLength = 12
        Me.SekOtherShikyuHinHiOtherTextBoxEx.Name = "SekOtherShikyuHinHiOtherTextBoxEx"
        Me.SekOtherShikyuHinHiOtherTextBoxEx.Required = True
        Me.SekOtherShikyuHinHiOtherTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.SekOtherShikyuHinHiOtherTextBoxEx.TabIndex = 201
        Me.SekOtherShikyuHinHiOtherTextBoxEx.Text = "123456789012"
        Me.SekOtherShikyuHinHiOtherTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SekOtherKeihiGaiTextBoxEx
        '
        Me.SekOtherKeihiGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.SekOtherKeihiGaiTextBoxEx.CallNameLinkingLabel = "OtherKeihiGaiLabelEx"
        Me.SekOtherKeihiGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.All
        Me.SekOtherKeihiGaiTextBoxEx.DefaultValue = "0"
        Me.SekOtherKeihiGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SekOtherKeihiGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumberComma
        Me.SekOtherKeihiGaiTextBoxEx.Location = New System.Drawing.Point(18, 448)
        Me.SekOtherKeihiGaiTextBoxEx.MaxLength = 12
        Me.SekOtherKeihiGaiTextBoxEx.Name = "SekOtherKeihiGaiTextBoxEx"
        Me.SekOtherKeihiGaiTextBoxEx.Required = True
        Me.SekOtherKeihiGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.SekOtherKeihiGaiTextBoxEx.TabIndex = 200
        Me.SekOtherKeihiGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SekOtherGenbaKanriHiTextBoxEx
        '
        Me.SekOtherGenbaKanriHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.SekOtherGenbaKanriHiTextBoxEx.CallNameLinkingLabel = "OtherGenbaKanriHiLabelEx"
        Me.SekOtherGenbaKanriHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.All
        Me.SekOtherGenbaKanriHiTextBoxEx.DefaultValue = "0"
        Me.SekOtherGenbaKanriHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SekOtherGenbaKanriHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumberComma
        Me.SekOtherGenbaKanriHiTextBoxEx.Location = New System.Drawing.Point(18, 426)
        Me.SekOtherGenbaKanriHiTextBoxEx.MaxLength = 12
        Me.SekOtherGenbaKanriHiTextBoxEx.Name = "SekOtherGenbaKanriHiTextBoxEx"
        Me.SekOtherGenbaKanriHiTextBoxEx.Required = True
        Me.SekOtherGenbaKanriHiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.SekOtherGenbaKanriHiTextBoxEx.TabIndex = 199
        Me.SekOtherGenbaKanriHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SekOtherShobunHiTextBoxEx
        '
        Me.SekOtherShobunHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.SekOtherShobunHiTextBoxEx.CallNameLinkingLabel = "OtherShobunHiLabelEx"
        Me.SekOtherShobunHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.All
        Me.SekOtherShobunHiTextBoxEx.DefaultValue = "0"
        Me.SekOtherShobunHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SekOtherShobunHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumberComma
        Me.SekOtherShobunHiTextBoxEx.Location = New System.Drawing.Point(18, 404)
        Me.SekOtherShobunHiTextBoxEx.MaxLength = 12
        Me.SekOtherShobunHiTextBoxEx.Name = "SekOtherShobunHiTextBoxEx"
        Me.SekOtherShobunHiTextBoxEx.Required = True
        Me.SekOtherShobunHiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.SekOtherShobunHiTextBoxEx.TabIndex = 198
        Me.SekOtherShobunHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SekOtherSummaryTextBoxEx
        '
        Me.SekOtherSummaryTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.SekOtherSummaryTextBoxEx.CallNameLinkingLabel = "OtherSummaryLabelEx"
        Me.SekOtherSummaryTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.All
        Me.SekOtherSummaryTextBoxEx.DefaultValue = "0"
        Me.SekOtherSummaryTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SekOtherSummaryTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumberComma
        Me.SekOtherSummaryTextBoxEx.Location = New System.Drawing.Point(18, 382)
        Me.SekOtherSummaryTextBoxEx.MaxLength = 12
        Me.SekOtherSummaryTextBoxEx.Name = "SekOtherSummaryTextBoxEx"
        Me.SekOtherSummaryTextBoxEx.Required = True
        Me.SekOtherSummaryTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.SekOtherSummaryTextBoxEx.TabIndex = 197
        Me.SekOtherSummaryTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SekJigyoSikyuLabelEx1
        '
        Me.SekJigyoSikyuLabelEx1.AutoSize = True
        Me.SekJigyoSikyuLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.SekJigyoSikyuLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SekJigyoSikyuLabelEx1.Location = New System.Drawing.Point(130, 363)
        Me.SekJigyoSikyuLabelEx1.Name = "SekJigyoSikyuLabelEx1"
        Me.SekJigyoSikyuLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.SekJigyoSikyuLabelEx1.TabIndex = 255
        Me.SekJigyoSikyuLabelEx1.Text = "円"
        '
        'SekJigyoSikyuTextBoxEx
        '
        Me.SekJigyoSikyuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.SekJigyoSikyuTextBoxEx.CallNameLinkingLabel = "JigyoSikyuLabelEx"
        Me.SekJigyoSikyuTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.All
        Me.SekJigyoSikyuTextBoxEx.DefaultValue = "0"
        Me.SekJigyoSikyuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SekJigyoSikyuTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumberComma
        Me.SekJigyoSikyuTextBoxEx.Location = New System.Drawing.Point(18, 360)
        Me.SekJigyoSikyuTextBoxEx.MaxLength = 12
        Me.SekJigyoSikyuTextBoxEx.Name = "SekJigyoSikyuTextBoxEx"
        Me.SekJigyoSikyuTextBoxEx.Required = True
        Me.SekJigyoSikyuTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.SekJigyoSikyuTextBoxEx.TabIndex = 196
        Me.SekJigyoSikyuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SekJigyoKeihiGaiLabelEx1
        '
        Me.SekJigyoKeihiGaiLabelEx1.AutoSize = True
        Me.SekJigyoKeihiGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.SekJigyoKeihiGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SekJigyoKeihiGaiLabelEx1.Location = New System.Drawing.Point(130, 341)
        Me.SekJigyoKeihiGaiLabelEx1.Name = "SekJigyoKeihiGaiLabelEx1"
        Me.SekJigyoKeihiGaiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.SekJigyoKeihiGaiLabelEx1.TabIndex = 254
        Me.SekJigyoKeihiGaiLabelEx1.Text = "円"
        '
        'SekJigyoKeihiGaiTextBoxEx
        '
        Me.SekJigyoKeihiGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.SekJigyoKeihiGaiTextBoxEx.CallNameLinkingLabel = "JigyoKeihiGaiLabelEx"
        Me.SekJigyoKeihiGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.All
        Me.SekJigyoKeihiGaiTextBoxEx.DefaultValue = "0"
        Me.SekJigyoKeihiGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SekJigyoKeihiGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumberComma
        Me.SekJigyoKeihiGaiTextBoxEx.Location = New System.Drawing.Point(18, 338)
        Me.SekJigyoKeihiGaiTextBoxEx.MaxLength = 12
        Me.SekJigyoKeihiGaiTextBoxEx.Name = "SekJigyoKeihiGaiTextBoxEx"
        Me.SekJigyoKeihiGaiTextBoxEx.Required = True
        Me.SekJigyoKeihiGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.SekJigyoKeihiGaiTextBoxEx.TabIndex = 195
        Me.SekJigyoKeihiGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SekJigyoGenIppanGaiLabelEx2
        '
        Me.SekJigyoGenIppanGaiLabelEx2.AutoSize = True
        Me.SekJigyoGenIppanGaiLabelEx2.BackColor = System.Drawing.SystemColors.Control
        Me.SekJigyoGenIppanGaiLabelEx2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SekJigyoGenIppanGaiLabelEx2.Location = New System.Drawing.Point(130, 319)
        Me.SekJigyoGenIppanGaiLabelEx2.Name = "SekJigyoGenIppanGaiLabelEx2"
        Me.SekJigyoGenIppanGaiLabelEx2.Size = New System.Drawing.Size(21, 13)
        Me.SekJigyoGenIppanGaiLabelEx2.TabIndex = 253
        Me.SekJigyoGenIppanGaiLabelEx2.Text = "円"
        '
        'SekJigyoGenIppanGaiTextBoxEx
        '
        Me.SekJigyoGenIppanGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.SekJigyoGenIppanGaiTextBoxEx.CallNameLinkingLabel = "JigyoGenIppanGaiLabelEx"
        Me.SekJigyoGenIppanGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.All
        Me.SekJigyoGenIppanGaiTextBoxEx.DefaultValue = "0"
        Me.SekJigyoGenIppanGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SekJigyoGenIppanGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumberComma
        Me.SekJigyoGenIppanGaiTextBoxEx.Location = New System.Drawing.Point(18, 316)
        Me.SekJigyoGenIppanGaiTextBoxEx.MaxLength = 12
        Me.SekJigyoGenIppanGaiTextBoxEx.Name = "SekJigyoGenIppanGaiTextBoxEx"
        Me.SekJigyoGenIppanGaiTextBoxEx.Required = True
        Me.SekJigyoGenIppanGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.SekJigyoGenIppanGaiTextBoxEx.TabIndex = 194
        Me.SekJigyoGenIppanGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SekJigyoSonshituBoushiShisetuHiLabelEx1
        '
        Me.SekJigyoSonshituBoushiShisetuHiLabelEx1.AutoSize = True
        Me.SekJigyoSonshituBoushiShisetuHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.SekJigyoSonshituBoushiShisetuHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SekJigyoSonshituBoushiShisetuHiLabelEx1.Location = New System.Drawing.Point(130, 297)
        Me.SekJigyoSonshituBoushiShisetuHiLabelEx1.Name = "SekJigyoSonshituBoushiShisetuHiLabelEx1"
        Me.SekJigyoSonshituBoushiShisetuHiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.SekJigyoSonshituBoushiShisetuHiLabelEx1.TabIndex = 252
        Me.SekJigyoSonshituBoushiShisetuHiLabelEx1.Text = "円"
        '
        'SekJigyoSonshituBoushiShisetuHiTextBoxEx
        '
        Me.SekJigyoSonshituBoushiShisetuHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.SekJigyoSonshituBoushiShisetuHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.All
        Me.SekJigyoSonshituBoushiShisetuHiTextBoxEx.DefaultValue = "0"
        Me.SekJigyoSonshituBoushiShisetuHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SekJigyoSonshituBoushiShisetuHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumberComma
        Me.SekJigyoSonshituBoushiShisetuHiTextBoxEx.Location = New System.Drawing.Point(18, 294)
        Me.SekJigyoSonshituBoushiShisetuHiTextBoxEx.MaxLength = 12
        Me.SekJigyoSonshituBoushiShisetuHiTextBoxEx.Name = "SekJigyoSonshituBoushiShisetuHiTextBoxEx"
        Me.SekJigyoSonshituBoushiShisetuHiTextBoxEx.Required = True
        Me.SekJigyoSonshituBoushiShisetuHiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.SekJigyoSonshituBoushiShisetuHiTextBoxEx.TabIndex = 193
        Me.SekJigyoSonshituBoushiShisetuHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NewChokuGenIppanGaiTextBoxEx
        '
        Me.NewChokuGenIppanGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.NewChokuGenIppanGaiTextBoxEx.CallNameLinkingLabel = "ChokuGenIppanGaiLabelEx"
        Me.NewChokuGenIppanGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.All
        Me.NewChokuGenIppanGaiTextBoxEx.DefaultValue = "0"
        Me.NewChokuGenIppanGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NewChokuGenIppanGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumberComma
        Me.NewChokuGenIppanGaiTextBoxEx.Location = New System.Drawing.Point(326, 139)
        Me.NewChokuGenIppanGaiTextBoxEx.MaxLength = 12
        Me.NewChokuGenIppanGaiTextBoxEx.Name = "NewChokuGenIppanGaiTextBoxEx"
        Me.NewChokuGenIppanGaiTextBoxEx.Required = True
        Me.NewChokuGenIppanGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.NewChokuGenIppanGaiTextBoxEx.TabIndex = 230
        Me.NewChokuGenIppanGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NewChokuShikyuhinHiHikariLabelEx1
        '
        Me.NewChokuShikyuhinHiHikariLabelEx1.AutoSize = True
        Me.NewChokuShikyuhinHiHikariLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.NewChokuShikyuhinHiHikariLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NewChokuShikyuhinHiHikariLabelEx1.Location = New System.Drawing.Point(438, 274)
        Me.NewChokuShikyuhinHiHikariLabelEx1.Name = "NewChokuShikyuhinHiHikariLabelEx1"
        Me.NewChokuShikyuhinHiHikariLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.NewChokuShikyuhinHiHikariLabelEx1.TabIndex = 247
        Me.NewChokuShikyuhinHiHikariLabelEx1.Text = "円"
        '
        'NewChokuShikyuhinHiKounyuLabelEx1
        '
        Me.NewChokuShikyuhinHiKounyuLabelEx1.AutoSize = True
        Me.NewChokuShikyuhinHiKounyuLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.NewChokuShikyuhinHiKounyuLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NewChokuShikyuhinHiKounyuLabelEx1.Location = New System.Drawing.Point(438, 252)
        Me.NewChokuShikyuhinHiKounyuLabelEx1.Name = "NewChokuShikyuhinHiKounyuLabelEx1"
        Me.NewChokuShikyuhinHiKounyuLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.NewChokuShikyuhinHiKounyuLabelEx1.TabIndex = 246
        Me.NewChokuShikyuhinHiKounyuLabelEx1.Text = "円"
        '
        'NewChokuShikyuhinHiLabelEx1
        '
        Me.NewChokuShikyuhinHiLabelEx1.AutoSize = True
        Me.NewChokuShikyuhinHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.NewChokuShikyuhinHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NewChokuShikyuhinHiLabelEx1.Location = New System.Drawing.Point(438, 231)
        Me.NewChokuShikyuhinHiLabelEx1.Name = "NewChokuShikyuhinHiLabelEx1"
        Me.NewChokuShikyuhinHiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.NewChokuShikyuhinHiLabelEx1.TabIndex = 245
        Me.NewChokuShikyuhinHiLabelEx1.Text = "円"
        '
        'NewChokuMushoKashiKikaiHyoukaLabelEx1
        '
        Me.NewChokuMushoKashiKikaiHyoukaLabelEx1.AutoSize = True
        Me.NewChokuMushoKashiKikaiHyoukaLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.NewChokuMushoKashiKikaiHyoukaLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NewChokuMushoKashiKikaiHyoukaLabelEx1.Location = New System.Drawing.Point(438, 208)
        Me.NewChokuMushoKashiKikaiHyoukaLabelEx1.Name = "NewChokuMushoKashiKikaiHyoukaLabelEx1"
        Me.NewChokuMushoKashiKikaiHyoukaLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.NewChokuMushoKashiKikaiHyoukaLabelEx1.TabIndex = 244
        Me.NewChokuMushoKashiKikaiHyoukaLabelEx1.Text = "円"
        '
        'NewChokuKanzaiHiLabelEx1
        '
        Me.NewChokuKanzaiHiLabelEx1.AutoSize = True
        Me.NewChokuKanzaiHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.NewChokuKanzaiHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NewChokuKanzaiHiLabelEx1.Location = New System.Drawing.Point(438, 186)
        Me.NewChokuKanzaiHiLabelEx1.Name = "NewChokuKanzaiHiLabelEx1"
        Me.NewChokuKanzaiHiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.NewChokuKanzaiHiLabelEx1.TabIndex = 243
        Me.NewChokuKanzaiHiLabelEx1.Text = "円"
        '
        'NewChokuKeihiGaiLabelEx1
        '
        Me.NewChokuKeihiGaiLabelEx1.AutoSize = True
        Me.NewChokuKeihiGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.NewChokuKeihiGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NewChokuKeihiGaiLabelEx1.Location = New System.Drawing.Point(438, 164)
        Me.NewChokuKeihiGaiLabelEx1.Name = "NewChokuKeihiGaiLabelEx1"
        Me.NewChokuKeihiGaiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.NewChokuKeihiGaiLabelEx1.TabIndex = 242
        Me.NewChokuKeihiGaiLabelEx1.Text = "円"
        '
        'NewChokuGenIppanGaiLabelEx1
        '
        Me.NewChokuGenIppanGaiLabelEx1.AutoSize = True
        Me.NewChokuGenIppanGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.NewChokuGenIppanGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NewChokuGenIppanGaiLabelEx1.Location = New System.Drawing.Point(438, 142)
        Me.NewChokuGenIppanGaiLabelEx1.Name = "NewChokuGenIppanGaiLabelEx1"
        Me.NewChokuGenIppanGaiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.NewChokuGenIppanGaiLabelEx1.TabIndex = 241
        Me.NewChokuGenIppanGaiLabelEx1.Text = "円"
        '
        'NewChokuKyotuGenbaGaiLabelEx1
        '
        Me.NewChokuKyotuGenbaGaiLabelEx1.AutoSize = True
        Me.NewChokuKyotuGenbaGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.NewChokuKyotuGenbaGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NewChokuKyotuGenbaGaiLabelEx1.Location = New System.Drawing.Point(438, 120)
        Me.NewChokuKyotuGenbaGaiLabelEx1.Name = "NewChokuKyotuGenbaGaiLabelEx1"
        Me.NewChokuKyotuGenbaGaiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.NewChokuKyotuGenbaGaiLabelEx1.TabIndex = 240
        Me.NewChokuKyotuGenbaGaiLabelEx1.Text = "円"
        '
        'NewChokuKyotuKasetuGaiLabelEx1
        '
        Me.NewChokuKyotuKasetuGaiLabelEx1.AutoSize = True
        Me.NewChokuKyotuKasetuGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.NewChokuKyotuKasetuGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NewChokuKyotuKasetuGaiLabelEx1.Location = New System.Drawing.Point(438, 97)
        Me.NewChokuKyotuKasetuGaiLabelEx1.Name = "NewChokuKyotuKasetuGaiLabelEx1"
        Me.NewChokuKyotuKasetuGaiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.NewChokuKyotuKasetuGaiLabelEx1.TabIndex = 239
        Me.NewChokuKyotuKasetuGaiLabelEx1.Text = "円"
        '
        'NewChokuShobunLabelEx1
        '
        Me.NewChokuShobunLabelEx1.AutoSize = True
        Me.NewChokuShobunLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.NewChokuShobunLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NewChokuShobunLabelEx1.Location = New System.Drawing.Point(438, 76)
        Me.NewChokuShobunLabelEx1.Name = "NewChokuShobunLabelEx1"
        Me.NewChokuShobunLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.NewChokuShobunLabelEx1.TabIndex = 238
        Me.NewChokuShobunLabelEx1.Text = "円"
        '
        'NewFirstChokuKouHiLabelEx1
        '
        Me.NewFirstChokuKouHiLabelEx1.AutoSize = True
        Me.NewFirstChokuKouHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
    End Sub

End Class
End Namespace
