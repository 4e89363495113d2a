Namespace Forms
Partial Public Class C0270Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    '注意: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeHeaderAndChangeGroupLayout()
        Me.CloseButton.Location = New System.Drawing.Point(1127, 3)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(125, 39)
        Me.CloseButton.TabIndex = 4
        Me.CloseButton.Text = "閉じる"
        Me.CloseButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CloseButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'PrintHyosiButton
        '
        Me.PrintHyosiButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrintHyosiButton.Location = New System.Drawing.Point(792, 3)
        Me.PrintHyosiButton.Name = "PrintHyosiButton"
        Me.PrintHyosiButton.Size = New System.Drawing.Size(125, 39)
        Me.PrintHyosiButton.TabIndex = 2
        Me.PrintHyosiButton.Text = "変更表紙印刷"
        Me.PrintHyosiButton.UseVisualStyleBackColor = True
        '
        'NewButton
        '
        Me.NewButton.Image = My.Resources.Resources.document_new
        Me.NewButton.Location = New System.Drawing.Point(143, 3)
        Me.NewButton.Name = "NewButton"
        Me.NewButton.Size = New System.Drawing.Size(125, 39)
        Me.NewButton.TabIndex = 1
        Me.NewButton.Text = "新規"
        Me.NewButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.NewButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.NewButton.UseVisualStyleBackColor = True
        '
        'PrintUtiwakeButton
        '
        Me.PrintUtiwakeButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrintUtiwakeButton.Location = New System.Drawing.Point(923, 3)
        Me.PrintUtiwakeButton.Name = "PrintUtiwakeButton"
        Me.PrintUtiwakeButton.Size = New System.Drawing.Size(125, 39)
        Me.PrintUtiwakeButton.TabIndex = 3
        Me.PrintUtiwakeButton.Text = "変更内訳印刷"
        Me.PrintUtiwakeButton.UseVisualStyleBackColor = True
        '
        'LabelEx1
        '
        Me.LabelEx1.AutoSize = True
        Me.LabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.LabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelEx1.Location = New System.Drawing.Point(147, 63)
        Me.LabelEx1.Name = "LabelEx1"
        Me.LabelEx1.Size = New System.Drawing.Size(0, 13)
        Me.LabelEx1.TabIndex = 2
        '
        'KojiNbrLabelEx1
        '
        Me.KojiNbrLabelEx1.AutoSize = True
        Me.KojiNbrLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.KojiNbrLabelEx1.FieldName = "kouji_nbr"
        Me.KojiNbrLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KojiNbrLabelEx1.Location = New System.Drawing.Point(81, 63)
        Me.KojiNbrLabelEx1.Name = "KojiNbrLabelEx1"
        Me.KojiNbrLabelEx1.Size = New System.Drawing.Size(42, 13)
        Me.KojiNbrLabelEx1.TabIndex = 1
        Me.KojiNbrLabelEx1.Text = "00001"
        '
        'KousyuComboBoxEx
        '
        Me.KousyuComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.KousyuComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.KousyuComboBoxEx.DropDownWidth = 125
        Me.KousyuComboBoxEx.FieldName = "kousyu"
        Me.KousyuComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KousyuComboBoxEx.FormattingEnabled = True
        Me.KousyuComboBoxEx.Location = New System.Drawing.Point(203, 60)
        Me.KousyuComboBoxEx.Name = "KousyuComboBoxEx"
        Me.KousyuComboBoxEx.Size = New System.Drawing.Size(159, 21)
        Me.KousyuComboBoxEx.TabIndex = 3
        '
        'KousyuLabelEx
        '
        Me.KousyuLabelEx.AutoSize = True
        Me.KousyuLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KousyuLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KousyuLabelEx.Location = New System.Drawing.Point(148, 63)
        Me.KousyuLabelEx.Name = "KousyuLabelEx"
        Me.KousyuLabelEx.Size = New System.Drawing.Size(49, 13)
        Me.KousyuLabelEx.TabIndex = 2
        Me.KousyuLabelEx.Text = "工種名"
        '
        'AreaLabelEx
        '
        Me.AreaLabelEx.AutoSize = True
        Me.AreaLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.AreaLabelEx.FieldName = "tiku_name"
        Me.AreaLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AreaLabelEx.Location = New System.Drawing.Point(452, 63)
        Me.AreaLabelEx.Name = "AreaLabelEx"
        Me.AreaLabelEx.Size = New System.Drawing.Size(119, 13)
        Me.AreaLabelEx.TabIndex = 5
        Me.AreaLabelEx.Text = "北薩②（宮之城）"
        '
        'AreaLabelEx1
        '
        Me.AreaLabelEx1.AutoSize = True
        Me.AreaLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.AreaLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AreaLabelEx1.Location = New System.Drawing.Point(408, 63)
        Me.AreaLabelEx1.Name = "AreaLabelEx1"
        Me.AreaLabelEx1.Size = New System.Drawing.Size(35, 13)
        Me.AreaLabelEx1.TabIndex = 4
        Me.AreaLabelEx1.Text = "地区"
        '
        'TousyoRakusatuRitsuTextBoxEx
        '
        Me.TousyoRakusatuRitsuTextBoxEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TousyoRakusatuRitsuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.TousyoRakusatuRitsuTextBoxEx.CallNameLinkingLabel = "TousyoRakusatuRituLabelEx"
        Me.TousyoRakusatuRitsuTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Zero
        Me.TousyoRakusatuRitsuTextBoxEx.DecimalPlacesDigits = 10
        Me.TousyoRakusatuRitsuTextBoxEx.DefaultValue = "0"
        Me.TousyoRakusatuRitsuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TousyoRakusatuRitsuTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericSign
        Me.TousyoRakusatuRitsuTextBoxEx.IntegerPartDigits = 1
        Me.TousyoRakusatuRitsuTextBoxEx.Location = New System.Drawing.Point(723, 142)
        Me.TousyoRakusatuRitsuTextBoxEx.Name = "TousyoRakusatuRitsuTextBoxEx"
        Me.TousyoRakusatuRitsuTextBoxEx.Size = New System.Drawing.Size(140, 20)
        Me.TousyoRakusatuRitsuTextBoxEx.TabIndex = 31
        Me.TousyoRakusatuRitsuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TousyoRakusatuRitsuTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.IntegerDot
        Me.TousyoRakusatuRitsuTextBoxEx.Visible = False
        '
        'TousyoRakusatuRituLabelEx
        '
        Me.TousyoRakusatuRituLabelEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TousyoRakusatuRituLabelEx.AutoSize = True
        Me.TousyoRakusatuRituLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.TousyoRakusatuRituLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TousyoRakusatuRituLabelEx.Location = New System.Drawing.Point(692, 126)
        Me.TousyoRakusatuRituLabelEx.Name = "TousyoRakusatuRituLabelEx"
        Me.TousyoRakusatuRituLabelEx.Size = New System.Drawing.Size(77, 13)
        Me.TousyoRakusatuRituLabelEx.TabIndex = 30
        Me.TousyoRakusatuRituLabelEx.Text = "当初落札率"
        Me.TousyoRakusatuRituLabelEx.Visible = False
        '
        'DaiLabelEx2
        '
        Me.DaiLabelEx2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DaiLabelEx2.AutoSize = True
        Me.DaiLabelEx2.BackColor = System.Drawing.SystemColors.Control
        Me.DaiLabelEx2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DaiLabelEx2.Location = New System.Drawing.Point(692, 63)
        Me.DaiLabelEx2.Name = "DaiLabelEx2"
        Me.DaiLabelEx2.Size = New System.Drawing.Size(21, 13)
        Me.DaiLabelEx2.TabIndex = 25
        Me.DaiLabelEx2.Text = "第"
        '
        'KaisuLabelEx
        '
        Me.KaisuLabelEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KaisuLabelEx.AutoSize = True
        Me.KaisuLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KaisuLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KaisuLabelEx.Location = New System.Drawing.Point(819, 63)
        Me.KaisuLabelEx.Name = "KaisuLabelEx"
        Me.KaisuLabelEx.Size = New System.Drawing.Size(49, 13)
        Me.KaisuLabelEx.TabIndex = 27
        Me.KaisuLabelEx.Text = "回変更"
        '
        'EffectDateLabelEx1
        '
        Me.EffectDateLabelEx1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EffectDateLabelEx1.AutoSize = True
        Me.EffectDateLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.EffectDateLabelEx1.FieldName = "j_tan_tek_ymd"
        Me.EffectDateLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.EffectDateLabelEx1.Location = New System.Drawing.Point(1103, 63)
        Me.EffectDateLabelEx1.Name = "EffectDateLabelEx1"
        Me.EffectDateLabelEx1.Size = New System.Drawing.Size(119, 13)
        Me.EffectDateLabelEx1.TabIndex = 37
        Me.EffectDateLabelEx1.Text = "平成29年04月01日"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.AutoScroll = True
        Me.Panel1.Controls.Add(Me.HenkoGroupBox)
        Me.Panel1.Controls.Add(Me.TitleGroupBox)
        Me.Panel1.Controls.Add(Me.FirstGroupBox)
        Me.Panel1.Location = New System.Drawing.Point(12, 180)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1240, 470)
        Me.Panel1.TabIndex = 43
        '
        'HenkoGroupBox
        '
        Me.HenkoGroupBox.Controls.Add(Me.HenNewOtherIkkatuKeijyoLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewOtherShikyuHinHiOtherLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewOtherKeihiGaiLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewOtherGenbaKanriHiLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewOtherShobunHiLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewOtherSummaryLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewOtherIkkatuKeijyoTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewOtherShikyuHinHiOtherTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewOtherKeihiGaiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewOtherGenbaKanriHiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewOtherShobunHiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewOtherSummaryTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewJigyoSikyuLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewJigyoSikyuTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewJigyoKeihiGaiLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewJigyoKeihiGaiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewJigyoGenIppanGaiLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewJigyoGenIppanGaiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewJigyoSonshituBoushiShisetuHiLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewJigyoSonshituBoushiShisetuHiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstOtherIkkatuKeijyoLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstOtherShikyuHinHiOtherLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstOtherKeihiGaiLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstOtherGenbaKanriHiLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstOtherShobunHiLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstOtherSummaryLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstOtherIkkatuKeijyoTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstOtherShikyuHinHiOtherTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstOtherKeihiGaiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstOtherGenbaKanriHiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstOtherShobunHiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstOtherSummaryTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstJigyoSikyuLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstJigyoSikyuTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstJigyoKeihiGaiLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstJigyoKeihiGaiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstJigyoGenIppanGaiLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstJigyoGenIppanGaiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstJigyoSonshituBoushiShisetuHiLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstJigyoSonshituBoushiShisetuHiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekOtherIkkatuKeijyoLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekOtherShikyuHinHiLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekOtherKeihiGaiLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekOtherGenbaKanriHiLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekOtherShobunHiLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekOtherSummaryLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekOtherIkkatuKeijyoTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekOtherShikyuHinHiOtherTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekOtherKeihiGaiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekOtherGenbaKanriHiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekOtherShobunHiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekOtherSummaryTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekJigyoSikyuLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekJigyoSikyuTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekJigyoKeihiGaiLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekJigyoKeihiGaiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekJigyoGenIppanGaiLabelEx2)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekJigyoGenIppanGaiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekJigyoSonshituBoushiShisetuHiLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekJigyoSonshituBoushiShisetuHiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewChokuGenIppanGaiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewChokuShikyuhinHiHikariLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewChokuShikyuhinHiKounyuLabelEx1LabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewChokuShikyuhinHiLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewChokuMushoKashiKikaiHyoukaLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewChokuKanzaiHiTextBoxEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewChokuKeihiGaiLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewChokuGenIppanGaiLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewChokuKyotuGenbaGaiLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewChokuKyotuKasetuGaiLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewChokuShobunLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewChokuKouHiLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewChokuShikyuhinHiKanzaiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewChokuShikyuhinHiKounyuTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewChokuShikyuhinHiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewChokuMushoKashiKikaiHyoukaTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewChokuKanzaiHiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewChokuKeihiGaiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewChokuKyotuGenbaGaiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewChokuKyotuKasetuGaiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewChokuShobunTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewChokuKouHiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstChokuGenIppanGaiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstChokuShikyuhinHiHikariLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstChokuShikyuhinHiKounyuLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstChokuShikyuhinHiLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstChokuMushoKashiKikaiHyoukaLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstChokuKanzaiHiLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstChokuKeihiGaiLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstChokuGenIppanGaiLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstChokuKyotuGenbaGaiLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstChokuKyotuKasetuGaiLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstChokuShobunLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstChokuKouHiLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstChokuShikyuhinHiKanzaiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstChokuShikyuhinHiKounyuTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstChokuShikyuhinHiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstChokuMushoKashiKikaiHyoukaTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstChokuKanzaiHiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstChokuKeihiGaiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstChokuKyotuGenbaGaiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstChokuKyotuKasetuGaiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstChokuShobunTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstChokuKouHiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekChokuGenIppanGaiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekChokuShikyuhinHiHikariLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekChokuShikyuhinHiDenryokuLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekChokuShikyuhinHiKounyuLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekChokuShikyuhinHiLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekChokuMushoKashiKikaiHyoukaLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekChokuKanzaiHiLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekChokuKeihiGaiLabelEx11)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekChokuKyotuGenbaGaiLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekChokuKyotuKasetuGaiLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekChokuShobunLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekChokuKouHiLabelEx1)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekChokuShikyuhinHiKanzaiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekChokuShikyuhinHiKounyuTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekChokuShikyuhinHiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekChokuMushoKashiKikaiHyoukaTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekChokuKanzaiHiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekChokuKeihiGaiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekChokuKyotuGenbaGaiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekChokuKyotuKasetuGaiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekChokuShobunTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekChokuKouHiTextBoxEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenNewLabelEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenFirstLabelEx)
        Me.HenkoGroupBox.Controls.Add(Me.HenSekLabelEx)
        Me.HenkoGroupBox.Location = New System.Drawing.Point(760, 9)
        Me.HenkoGroupBox.Name = "HenkoGroupBox"
        Me.HenkoGroupBox.Size = New System.Drawing.Size(470, 525)
        Me.HenkoGroupBox.TabIndex = 2
        Me.HenkoGroupBox.TabStop = False
        Me.HenkoGroupBox.Text = "第１回変更金額（補正済）"
        '
        'HenNewOtherIkkatuKeijyoLabelEx1
        '
        Me.HenNewOtherIkkatuKeijyoLabelEx1.AutoSize = True
        Me.HenNewOtherIkkatuKeijyoLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenNewOtherIkkatuKeijyoLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenNewOtherIkkatuKeijyoLabelEx1.Location = New System.Drawing.Point(438, 495)
        Me.HenNewOtherIkkatuKeijyoLabelEx1.Name = "HenNewOtherIkkatuKeijyoLabelEx1"
        Me.HenNewOtherIkkatuKeijyoLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenNewOtherIkkatuKeijyoLabelEx1.TabIndex = 147
        Me.HenNewOtherIkkatuKeijyoLabelEx1.Text = "円"
        '
        'HenNewOtherShikyuHinHiOtherLabelEx1
        '
        Me.HenNewOtherShikyuHinHiOtherLabelEx1.AutoSize = True
        Me.HenNewOtherShikyuHinHiOtherLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenNewOtherShikyuHinHiOtherLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenNewOtherShikyuHinHiOtherLabelEx1.Location = New System.Drawing.Point(438, 473)
        Me.HenNewOtherShikyuHinHiOtherLabelEx1.Name = "HenNewOtherShikyuHinHiOtherLabelEx1"
        Me.HenNewOtherShikyuHinHiOtherLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenNewOtherShikyuHinHiOtherLabelEx1.TabIndex = 146
        Me.HenNewOtherShikyuHinHiOtherLabelEx1.Text = "円"
        '
        'HenNewOtherKeihiGaiLabelEx1
        '
        Me.HenNewOtherKeihiGaiLabelEx1.AutoSize = True
        Me.HenNewOtherKeihiGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenNewOtherKeihiGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenNewOtherKeihiGaiLabelEx1.Location = New System.Drawing.Point(438, 451)
        Me.HenNewOtherKeihiGaiLabelEx1.Name = "HenNewOtherKeihiGaiLabelEx1"
        Me.HenNewOtherKeihiGaiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenNewOtherKeihiGaiLabelEx1.TabIndex = 145
        Me.HenNewOtherKeihiGaiLabelEx1.Text = "円"
        '
        'HenNewOtherGenbaKanriHiLabelEx1
        '
        Me.HenNewOtherGenbaKanriHiLabelEx1.AutoSize = True
        Me.HenNewOtherGenbaKanriHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenNewOtherGenbaKanriHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenNewOtherGenbaKanriHiLabelEx1.Location = New System.Drawing.Point(438, 429)
        Me.HenNewOtherGenbaKanriHiLabelEx1.Name = "HenNewOtherGenbaKanriHiLabelEx1"
        Me.HenNewOtherGenbaKanriHiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenNewOtherGenbaKanriHiLabelEx1.TabIndex = 144
        Me.HenNewOtherGenbaKanriHiLabelEx1.Text = "円"
        '
        'HenNewOtherShobunHiLabelEx1
        '
        Me.HenNewOtherShobunHiLabelEx1.AutoSize = True
        Me.HenNewOtherShobunHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenNewOtherShobunHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenNewOtherShobunHiLabelEx1.Location = New System.Drawing.Point(438, 407)
        Me.HenNewOtherShobunHiLabelEx1.Name = "HenNewOtherShobunHiLabelEx1"
        Me.HenNewOtherShobunHiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenNewOtherShobunHiLabelEx1.TabIndex = 143
        Me.HenNewOtherShobunHiLabelEx1.Text = "円"
        '
        'HenNewOtherSummaryLabelEx1
        '
        Me.HenNewOtherSummaryLabelEx1.AutoSize = True
        Me.HenNewOtherSummaryLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenNewOtherSummaryLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenNewOtherSummaryLabelEx1.Location = New System.Drawing.Point(438, 385)
        Me.HenNewOtherSummaryLabelEx1.Name = "HenNewOtherSummaryLabelEx1"
        Me.HenNewOtherSummaryLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenNewOtherSummaryLabelEx1.TabIndex = 142
        Me.HenNewOtherSummaryLabelEx1.Text = "円"
        '
        'HenNewOtherIkkatuKeijyoTextBoxEx
        '
        Me.HenNewOtherIkkatuKeijyoTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenNewOtherIkkatuKeijyoTextBoxEx.CallNameLinkingLabel = "OtherIkkatuKeijyoLabelEx"
        Me.HenNewOtherIkkatuKeijyoTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Zero
        Me.HenNewOtherIkkatuKeijyoTextBoxEx.DefaultValue = "0"
        Me.HenNewOtherIkkatuKeijyoTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenNewOtherIkkatuKeijyoTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericComma
        Me.HenNewOtherIkkatuKeijyoTextBoxEx.Location = New System.Drawing.Point(326, 492)
        Me.HenNewOtherIkkatuKeijyoTextBoxEx.MaxLength = 12
        Me.HenNewOtherIkkatuKeijyoTextBoxEx.Name = "HenNewOtherIkkatuKeijyoTextBoxEx"
        Me.HenNewOtherIkkatuKeijyoTextBoxEx.Required = True
        Me.HenNewOtherIkkatuKeijyoTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenNewOtherIkkatuKeijyoTextBoxEx.TabIndex = 86
        Me.HenNewOtherIkkatuKeijyoTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenNewOtherShikyuHinHiOtherTextBoxEx
        '
        Me.HenNewOtherShikyuHinHiOtherTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenNewOtherShikyuHinHiOtherTextBoxEx.CallNameLinkingLabel = "OtherShikyuHinHiLabelEx"
        Me.HenNewOtherShikyuHinHiOtherTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Zero
        Me.HenNewOtherShikyuHinHiOtherTextBoxEx.DefaultValue = "0"
        Me.HenNewOtherShikyuHinHiOtherTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenNewOtherShikyuHinHiOtherTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericComma
        Me.HenNewOtherShikyuHinHiOtherTextBoxEx.Location = New System.Drawing.Point(326, 470)
        Me.HenNewOtherShikyuHinHiOtherTextBoxEx.MaxLength = 12
        Me.HenNewOtherShikyuHinHiOtherTextBoxEx.Name = "HenNewOtherShikyuHinHiOtherTextBoxEx"
        Me.HenNewOtherShikyuHinHiOtherTextBoxEx.Required = True
        Me.HenNewOtherShikyuHinHiOtherTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenNewOtherShikyuHinHiOtherTextBoxEx.TabIndex = 85
        Me.HenNewOtherShikyuHinHiOtherTextBoxEx.Text = "123456789012"
        Me.HenNewOtherShikyuHinHiOtherTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenNewOtherKeihiGaiTextBoxEx
        '
        Me.HenNewOtherKeihiGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenNewOtherKeihiGaiTextBoxEx.CallNameLinkingLabel = "OtherKeihiGaiLabelEx"
        Me.HenNewOtherKeihiGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Zero
        Me.HenNewOtherKeihiGaiTextBoxEx.DefaultValue = "0"
        Me.HenNewOtherKeihiGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenNewOtherKeihiGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericComma
        Me.HenNewOtherKeihiGaiTextBoxEx.Location = New System.Drawing.Point(326, 448)
        Me.HenNewOtherKeihiGaiTextBoxEx.MaxLength = 12
        Me.HenNewOtherKeihiGaiTextBoxEx.Name = "HenNewOtherKeihiGaiTextBoxEx"
        Me.HenNewOtherKeihiGaiTextBoxEx.Required = True
        Me.HenNewOtherKeihiGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenNewOtherKeihiGaiTextBoxEx.TabIndex = 84
        Me.HenNewOtherKeihiGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenNewOtherGenbaKanriHiTextBoxEx
        '
        Me.HenNewOtherGenbaKanriHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenNewOtherGenbaKanriHiTextBoxEx.CallNameLinkingLabel = "OtherGenbaKanriHiLabelEx"
        Me.HenNewOtherGenbaKanriHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Zero
        Me.HenNewOtherGenbaKanriHiTextBoxEx.DefaultValue = "0"
        Me.HenNewOtherGenbaKanriHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenNewOtherGenbaKanriHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericComma
        Me.HenNewOtherGenbaKanriHiTextBoxEx.Location = New System.Drawing.Point(326, 426)
        Me.HenNewOtherGenbaKanriHiTextBoxEx.MaxLength = 12
        Me.HenNewOtherGenbaKanriHiTextBoxEx.Name = "HenNewOtherGenbaKanriHiTextBoxEx"
        Me.HenNewOtherGenbaKanriHiTextBoxEx.Required = True
        Me.HenNewOtherGenbaKanriHiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenNewOtherGenbaKanriHiTextBoxEx.TabIndex = 83
        Me.HenNewOtherGenbaKanriHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenNewOtherShobunHiTextBoxEx
        '
        Me.HenNewOtherShobunHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenNewOtherShobunHiTextBoxEx.CallNameLinkingLabel = "OtherShobunHiLabelEx"
        Me.HenNewOtherShobunHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Zero
        Me.HenNewOtherShobunHiTextBoxEx.DefaultValue = "0"
        Me.HenNewOtherShobunHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenNewOtherShobunHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericComma
        Me.HenNewOtherShobunHiTextBoxEx.Location = New System.Drawing.Point(326, 404)
        Me.HenNewOtherShobunHiTextBoxEx.MaxLength = 12
        Me.HenNewOtherShobunHiTextBoxEx.Name = "HenNewOtherShobunHiTextBoxEx"
        Me.HenNewOtherShobunHiTextBoxEx.Required = True
        Me.HenNewOtherShobunHiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenNewOtherShobunHiTextBoxEx.TabIndex = 82
        Me.HenNewOtherShobunHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenNewOtherSummaryTextBoxEx
        '
        Me.HenNewOtherSummaryTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenNewOtherSummaryTextBoxEx.CallNameLinkingLabel = "OtherSummaryLabelEx"
        Me.HenNewOtherSummaryTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Zero
        Me.HenNewOtherSummaryTextBoxEx.DefaultValue = "0"
        Me.HenNewOtherSummaryTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenNewOtherSummaryTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericComma
        Me.HenNewOtherSummaryTextBoxEx.Location = New System.Drawing.Point(326, 382)
        Me.HenNewOtherSummaryTextBoxEx.MaxLength = 12
        Me.HenNewOtherSummaryTextBoxEx.Name = "HenNewOtherSummaryTextBoxEx"
        Me.HenNewOtherSummaryTextBoxEx.Required = True
        Me.HenNewOtherSummaryTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenNewOtherSummaryTextBoxEx.TabIndex = 81
        Me.HenNewOtherSummaryTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenNewJigyoSikyuLabelEx1
        '
        Me.HenNewJigyoSikyuLabelEx1.AutoSize = True
        Me.HenNewJigyoSikyuLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenNewJigyoSikyuLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenNewJigyoSikyuLabelEx1.Location = New System.Drawing.Point(437, 363)
        Me.HenNewJigyoSikyuLabelEx1.Name = "HenNewJigyoSikyuLabelEx1"
        Me.HenNewJigyoSikyuLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenNewJigyoSikyuLabelEx1.TabIndex = 135
        Me.HenNewJigyoSikyuLabelEx1.Text = "円"
        '
        'HenNewJigyoSikyuTextBoxEx
        '
        Me.HenNewJigyoSikyuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenNewJigyoSikyuTextBoxEx.CallNameLinkingLabel = "JigyoSikyuLabelEx"
        Me.HenNewJigyoSikyuTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Zero
        Me.HenNewJigyoSikyuTextBoxEx.DefaultValue = "0"
        Me.HenNewJigyoSikyuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenNewJigyoSikyuTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericComma
        Me.HenNewJigyoSikyuTextBoxEx.Location = New System.Drawing.Point(326, 360)
        Me.HenNewJigyoSikyuTextBoxEx.MaxLength = 12
        Me.HenNewJigyoSikyuTextBoxEx.Name = "HenNewJigyoSikyuTextBoxEx"
        Me.HenNewJigyoSikyuTextBoxEx.Required = True
        Me.HenNewJigyoSikyuTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenNewJigyoSikyuTextBoxEx.TabIndex = 80
        Me.HenNewJigyoSikyuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenNewJigyoKeihiGaiLabelEx1
        '
        Me.HenNewJigyoKeihiGaiLabelEx1.AutoSize = True
        Me.HenNewJigyoKeihiGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenNewJigyoKeihiGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenNewJigyoKeihiGaiLabelEx1.Location = New System.Drawing.Point(437, 341)
        Me.HenNewJigyoKeihiGaiLabelEx1.Name = "HenNewJigyoKeihiGaiLabelEx1"
        Me.HenNewJigyoKeihiGaiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenNewJigyoKeihiGaiLabelEx1.TabIndex = 134
        Me.HenNewJigyoKeihiGaiLabelEx1.Text = "円"
        '
        'HenNewJigyoKeihiGaiTextBoxEx
        '
        Me.HenNewJigyoKeihiGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenNewJigyoKeihiGaiTextBoxEx.CallNameLinkingLabel = "JigyoKeihiGaiLabelEx"
        Me.HenNewJigyoKeihiGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Zero
        Me.HenNewJigyoKeihiGaiTextBoxEx.DefaultValue = "0"
        Me.HenNewJigyoKeihiGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenNewJigyoKeihiGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericComma
        Me.HenNewJigyoKeihiGaiTextBoxEx.Location = New System.Drawing.Point(326, 338)
        Me.HenNewJigyoKeihiGaiTextBoxEx.MaxLength = 12
        Me.HenNewJigyoKeihiGaiTextBoxEx.Name = "HenNewJigyoKeihiGaiTextBoxEx"
        Me.HenNewJigyoKeihiGaiTextBoxEx.Required = True
        Me.HenNewJigyoKeihiGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenNewJigyoKeihiGaiTextBoxEx.TabIndex = 79
        Me.HenNewJigyoKeihiGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenNewJigyoGenIppanGaiLabelEx1
        '
        Me.HenNewJigyoGenIppanGaiLabelEx1.AutoSize = True
        Me.HenNewJigyoGenIppanGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenNewJigyoGenIppanGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenNewJigyoGenIppanGaiLabelEx1.Location = New System.Drawing.Point(437, 319)
        Me.HenNewJigyoGenIppanGaiLabelEx1.Name = "HenNewJigyoGenIppanGaiLabelEx1"
        Me.HenNewJigyoGenIppanGaiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenNewJigyoGenIppanGaiLabelEx1.TabIndex = 133
        Me.HenNewJigyoGenIppanGaiLabelEx1.Text = "円"
        '
        'HenNewJigyoGenIppanGaiTextBoxEx
        '
        Me.HenNewJigyoGenIppanGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenNewJigyoGenIppanGaiTextBoxEx.CallNameLinkingLabel = "JigyoGenIppanGaiLabelEx"
        Me.HenNewJigyoGenIppanGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Zero
        Me.HenNewJigyoGenIppanGaiTextBoxEx.DefaultValue = "0"
        Me.HenNewJigyoGenIppanGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenNewJigyoGenIppanGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericComma
        Me.HenNewJigyoGenIppanGaiTextBoxEx.Location = New System.Drawing.Point(326, 316)
        Me.HenNewJigyoGenIppanGaiTextBoxEx.MaxLength = 12
        Me.HenNewJigyoGenIppanGaiTextBoxEx.Name = "HenNewJigyoGenIppanGaiTextBoxEx"
        Me.HenNewJigyoGenIppanGaiTextBoxEx.Required = True
        Me.HenNewJigyoGenIppanGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenNewJigyoGenIppanGaiTextBoxEx.TabIndex = 78
        Me.HenNewJigyoGenIppanGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenNewJigyoSonshituBoushiShisetuHiLabelEx1
        '
        Me.HenNewJigyoSonshituBoushiShisetuHiLabelEx1.AutoSize = True
        Me.HenNewJigyoSonshituBoushiShisetuHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenNewJigyoSonshituBoushiShisetuHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenNewJigyoSonshituBoushiShisetuHiLabelEx1.Location = New System.Drawing.Point(437, 297)
        Me.HenNewJigyoSonshituBoushiShisetuHiLabelEx1.Name = "HenNewJigyoSonshituBoushiShisetuHiLabelEx1"
        Me.HenNewJigyoSonshituBoushiShisetuHiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenNewJigyoSonshituBoushiShisetuHiLabelEx1.TabIndex = 132
        Me.HenNewJigyoSonshituBoushiShisetuHiLabelEx1.Text = "円"
        '
        'HenNewJigyoSonshituBoushiShisetuHiTextBoxEx
        '
        Me.HenNewJigyoSonshituBoushiShisetuHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenNewJigyoSonshituBoushiShisetuHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Zero
        Me.HenNewJigyoSonshituBoushiShisetuHiTextBoxEx.DefaultValue = "0"
        Me.HenNewJigyoSonshituBoushiShisetuHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenNewJigyoSonshituBoushiShisetuHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericComma
        Me.HenNewJigyoSonshituBoushiShisetuHiTextBoxEx.Location = New System.Drawing.Point(326, 294)
        Me.HenNewJigyoSonshituBoushiShisetuHiTextBoxEx.MaxLength = 12
        Me.HenNewJigyoSonshituBoushiShisetuHiTextBoxEx.Name = "HenNewJigyoSonshituBoushiShisetuHiTextBoxEx"
        Me.HenNewJigyoSonshituBoushiShisetuHiTextBoxEx.Required = True
        Me.HenNewJigyoSonshituBoushiShisetuHiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenNewJigyoSonshituBoushiShisetuHiTextBoxEx.TabIndex = 77
        Me.HenNewJigyoSonshituBoushiShisetuHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenFirstOtherIkkatuKeijyoLabelEx1
        '
        Me.HenFirstOtherIkkatuKeijyoLabelEx1.AutoSize = True
        Me.HenFirstOtherIkkatuKeijyoLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenFirstOtherIkkatuKeijyoLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenFirstOtherIkkatuKeijyoLabelEx1.Location = New System.Drawing.Point(284, 495)
        Me.HenFirstOtherIkkatuKeijyoLabelEx1.Name = "HenFirstOtherIkkatuKeijyoLabelEx1"
        Me.HenFirstOtherIkkatuKeijyoLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenFirstOtherIkkatuKeijyoLabelEx1.TabIndex = 127
        Me.HenFirstOtherIkkatuKeijyoLabelEx1.Text = "円"
        '
        'HenFirstOtherShikyuHinHiOtherLabelEx1
        '
        Me.HenFirstOtherShikyuHinHiOtherLabelEx1.AutoSize = True
        Me.HenFirstOtherShikyuHinHiOtherLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenFirstOtherShikyuHinHiOtherLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenFirstOtherShikyuHinHiOtherLabelEx1.Location = New System.Drawing.Point(284, 473)
        Me.HenFirstOtherShikyuHinHiOtherLabelEx1.Name = "HenFirstOtherShikyuHinHiOtherLabelEx1"
        Me.HenFirstOtherShikyuHinHiOtherLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenFirstOtherShikyuHinHiOtherLabelEx1.TabIndex = 126
        Me.HenFirstOtherShikyuHinHiOtherLabelEx1.Text = "円"
        '
        'HenFirstOtherKeihiGaiLabelEx1
        '
        Me.HenFirstOtherKeihiGaiLabelEx1.AutoSize = True
        Me.HenFirstOtherKeihiGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenFirstOtherKeihiGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenFirstOtherKeihiGaiLabelEx1.Location = New System.Drawing.Point(284, 451)
        Me.HenFirstOtherKeihiGaiLabelEx1.Name = "HenFirstOtherKeihiGaiLabelEx1"
        Me.HenFirstOtherKeihiGaiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenFirstOtherKeihiGaiLabelEx1.TabIndex = 125
        Me.HenFirstOtherKeihiGaiLabelEx1.Text = "円"
        '
        'HenFirstOtherGenbaKanriHiLabelEx1
        '
        Me.HenFirstOtherGenbaKanriHiLabelEx1.AutoSize = True
        Me.HenFirstOtherGenbaKanriHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenFirstOtherGenbaKanriHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenFirstOtherGenbaKanriHiLabelEx1.Location = New System.Drawing.Point(284, 429)
        Me.HenFirstOtherGenbaKanriHiLabelEx1.Name = "HenFirstOtherGenbaKanriHiLabelEx1"
        Me.HenFirstOtherGenbaKanriHiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenFirstOtherGenbaKanriHiLabelEx1.TabIndex = 124
        Me.HenFirstOtherGenbaKanriHiLabelEx1.Text = "円"
        '
        'HenFirstOtherShobunHiLabelEx1
        '
        Me.HenFirstOtherShobunHiLabelEx1.AutoSize = True
        Me.HenFirstOtherShobunHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenFirstOtherShobunHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenFirstOtherShobunHiLabelEx1.Location = New System.Drawing.Point(284, 407)
        Me.HenFirstOtherShobunHiLabelEx1.Name = "HenFirstOtherShobunHiLabelEx1"
        Me.HenFirstOtherShobunHiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenFirstOtherShobunHiLabelEx1.TabIndex = 123
        Me.HenFirstOtherShobunHiLabelEx1.Text = "円"
        '
        'HenFirstOtherSummaryLabelEx1
        '
        Me.HenFirstOtherSummaryLabelEx1.AutoSize = True
        Me.HenFirstOtherSummaryLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HenFirstOtherSummaryLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenFirstOtherSummaryLabelEx1.Location = New System.Drawing.Point(284, 385)
        Me.HenFirstOtherSummaryLabelEx1.Name = "HenFirstOtherSummaryLabelEx1"
        Me.HenFirstOtherSummaryLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HenFirstOtherSummaryLabelEx1.TabIndex = 122
        Me.HenFirstOtherSummaryLabelEx1.Text = "円"
        '
        'HenFirstOtherIkkatuKeijyoTextBoxEx
        '
        Me.HenFirstOtherIkkatuKeijyoTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenFirstOtherIkkatuKeijyoTextBoxEx.CallNameLinkingLabel = "OtherIkkatuKeijyoLabelEx"
        Me.HenFirstOtherIkkatuKeijyoTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Zero
        Me.HenFirstOtherIkkatuKeijyoTextBoxEx.DefaultValue = "0"
        Me.HenFirstOtherIkkatuKeijyoTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenFirstOtherIkkatuKeijyoTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericComma
        Me.HenFirstOtherIkkatuKeijyoTextBoxEx.Location = New System.Drawing.Point(172, 492)
        Me.HenFirstOtherIkkatuKeijyoTextBoxEx.MaxLength = 12
        Me.HenFirstOtherIkkatuKeijyoTextBoxEx.Name = "HenFirstOtherIkkatuKeijyoTextBoxEx"
        Me.HenFirstOtherIkkatuKeijyoTextBoxEx.Required = True
        Me.HenFirstOtherIkkatuKeijyoTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.HenFirstOtherIkkatuKeijyoTextBoxEx.TabIndex = 64
        Me.HenFirstOtherIkkatuKeijyoTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HenFirstOtherShikyuHinHiOtherTextBoxEx
        '
        Me.HenFirstOtherShikyuHinHiOtherTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HenFirstOtherShikyuHinHiOtherTextBoxEx.CallNameLinkingLabel = "OtherShikyuHinHiLabelEx"
        Me.HenFirstOtherShikyuHinHiOtherTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Zero
        Me.HenFirstOtherShikyuHinHiOtherTextBoxEx.DefaultValue = "0"
        Me.HenFirstOtherShikyuHinHiOtherTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HenFirstOtherShikyuHinHiOtherTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericComma

    End Sub

End Class
End Namespace
