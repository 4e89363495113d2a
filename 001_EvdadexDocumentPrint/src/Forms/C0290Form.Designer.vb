Namespace Forms
Partial Class C0290Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm


    ''' <summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.DayOffPanel = New System.Windows.Forms.Panel()
        Me.DayOffHenComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        Me.DayOffTouComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        Me.DayOffLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.Hen1LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.Tou1LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.OldIppanCheckBoxEx = New Tortalix.Standard.Controls.CheckBoxEx()
        Me.CheckPriceCorrectionPanel = New System.Windows.Forms.Panel()
        Me.CpcEconomyLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.CpcEconomyTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.CpcIkkatuLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.CpcLumpSumTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.CpcIppanLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.CpcIppanTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.CpcGenbaLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.CpcGenbaTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.CpcKasetuLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.CpcKasetuTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.CpcChokuLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.CpcChokuTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.CpcEconomyLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.CpcGItakuLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.CpcIppanLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.CpcGenbaLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.CpcKasetuLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.CpcChokuLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.CheckPriceCorrectionLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.GppeiPanel = New System.Windows.Forms.Panel()
        Me.KyoutuKasetuGroupBox = New System.Windows.Forms.GroupBox()
        Me.OtherGroupBox = New System.Windows.Forms.GroupBox()
        Me.OtherIkkatuKeijyoLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.OtherShikyuHinHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.OtherKeihiGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.OtherGenbaKanriHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.OtherShobunHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.OtherSummaryLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.OtherIkkatuKeijyoTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.OtherShikyuHinHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.OtherKeihiGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.OtherGenbaKanriHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.OtherShobunHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.OtherSummaryTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.OtherIkkatuKeijyoLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.OtherShikyuHinHiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.OtherKeihiGaiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.OtherGenbaKanriHiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.OtherShobunHiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.OtherSummaryLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.JigyoGroupBox = New System.Windows.Forms.GroupBox()
        Me.JigyoSikyuLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.JigyoSikyuTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.JigyoSikyuLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.JigyoKeihiGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.JigyoKeihiGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.JigyoKeihiGaiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.JigyoGenIppanGaiLabelEx2 = New Tortalix.Standard.Controls.LabelEx()
        Me.JigyoGenIppanGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.JigyoGenIppanGaiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.JigyoSonshituBoushiShisetuHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.JigyoSonshituBoushiShisetuHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.JigyoSonshituBoushiShisetuHiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.ChokuKouHiGroupBox = New System.Windows.Forms.GroupBox()
        Me.ChokuGenIppanGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.ChokuGenIppanGaiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.ChokuShikyuhinHiKanzaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.ChokuShikyuhinHiDenryokuLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.ChokuShikyuhinHiKounyuLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.ChokuShikyuhinHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.ChokuMushoKashiKikaiHyoukaLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.ChokuKanzaiHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.ChokuKeihiGaiLabelEx11 = New Tortalix.Standard.Controls.LabelEx()
        Me.ChokuKyotuGenbaGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.ChokuKyotuKasetuGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.ChokuShobunLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.ChokuKouHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.ChokuShikyuhinHiKanzaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.ChokuShikyuhinHiKounyuTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.ChokuShikyuhinHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.ChokuMushoKashiKikaiHyoukaTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.ChokuKanzaiHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.ChokuKeihiGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.ChokuKyotuGenbaGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.ChokuKyotuKasetuGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.ChokuShobunTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.ChokuKouHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.ChokuShikyuhinHiKanzaiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.ChokuShikyuhinHiKounyuLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.ChokuShikyuhinHiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.ChokuMushoKashiKikaiHyoukaLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.ChokuKanzaiHiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.ChokuKeihiGaiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.ChokuKyotuGenbaGaiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.ChokuKyotuKasetuGaiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.ChokuShobunLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.ChokuKouHiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.ImageUpLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.AreaCorrectionLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.KosyuLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.PrintGroupBox = New System.Windows.Forms.GroupBox()
        Me.TypeOfWorkComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        Me.TypeOfWorkLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.NyusatuYMDDateTimePickerEx = New Tortalix.Standard.Controls.DateTimePickerEx()
        Me.NyusatuYMDLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.DaihyoKatagakiComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        Me.FormatPanel = New System.Windows.Forms.Panel()
        Me.FormatRadioButtonEx1 = New Tortalix.Standard.Controls.RadioButtonEx()
        Me.FormatRadioButtonEx2 = New Tortalix.Standard.Controls.RadioButtonEx()
        Me.DispKuraiComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        Me.TankaRateTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.OwnerNameTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.TraderAdrsTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.TraderNameTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.DispKuraiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.TankaRateLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.OwnerNameLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.TraderAdrsLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.TraderNameLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.KeisyoComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        Me.Atena1ComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        Me.Atena0ComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        Me.Atena1LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.Atena0LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.FormatLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.KeihiHoseiGroupBox = New System.Windows.Forms.GroupBox()
        Me.LabelEx3 = New Tortalix.Standard.Controls.LabelEx()
        Me.LabelEx2 = New Tortalix.Standard.Controls.LabelEx()
        Me.KeihiHoseiKojiPriceHenTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.KeihiHoseiIppanHenTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.KeihiHoseiKojiPriceTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.KeihiHoseiIppanTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.KeihiHoseiKojiPriceLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.KeihiHoseiIppanLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.KoukuDataGridViewEx = New Tortalix.Standard.Controls.DataGridViewEx()
        Me.Kouku1Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Kouku2Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Kouku3Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Kouku4Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Kouku5Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Kouku6Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Kouku7Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Kouku8Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Kouku9Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Kouku10Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.KojiPanel2 = New System.Windows.Forms.Panel()
        Me.LabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.PriceRoundUpCheckBoxEx1 = New Tortalix.Standard.Controls.CheckBoxEx()
        Me.TeichoHeightTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.TeichoHeightLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HosyoComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        Me.HosyoLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.BeforPayLateLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.BeforPayRateTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.BeforPayRateLabelEx2 = New Tortalix.Standard.Controls.LabelEx()
        Me.JikiHoseiLabelEx2 = New Tortalix.Standard.Controls.LabelEx()
        Me.JikiHoseiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.JikiHoseiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.KojiPanel1 = New System.Windows.Forms.Panel()
        Me.UnitPriceAppYmdLabelEx4 = New Tortalix.Standard.Controls.LabelEx()
        Me.HatKikanComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        Me.UnitPriceAppYmdLabelEx2 = New Tortalix.Standard.Controls.LabelEx()
        Me.KojiNameTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.KojiNbrLabelEx2 = New Tortalix.Standard.Controls.LabelEx()
        Me.KojiNbrLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.KojiNameLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.OrderOrganLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.KojiPlaceLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.ConsumptionTaxLabelEx2 = New Tortalix.Standard.Controls.LabelEx()
        Me.ConsumptionTaxTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.ConsumptionTaxLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.KojiPlaceTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.UnitPriceAppYmdLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.FirstOrChangeComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.UchiwakePButton = New System.Windows.Forms.Button()
        Me.UchiwakeCButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.StandardPriceButton = New System.Windows.Forms.Button()
        Me.StandardPrintButton = New System.Windows.Forms.Button()
        Me.KojiSelectButton = New System.Windows.Forms.Button()
        Me.NewButton = New System.Windows.Forms.Button()
        Me.ReferenceButton = New System.Windows.Forms.Button()
        Me.TyokkinRakusatuRitTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.TyokkinRakusatuRituLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.KaisuTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.KaisuLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.DaiLabelEx2 = New Tortalix.Standard.Controls.LabelEx()
        Me.DayOffPanel.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.CheckPriceCorrectionPanel.SuspendLayout()
        Me.GppeiPanel.SuspendLayout()
        Me.KyoutuKasetuGroupBox.SuspendLayout()
        Me.OtherGroupBox.SuspendLayout()
        Me.JigyoGroupBox.SuspendLayout()
        Me.ChokuKouHiGroupBox.SuspendLayout()
        Me.PrintGroupBox.SuspendLayout()
        Me.FormatPanel.SuspendLayout()
        Me.KeihiHoseiGroupBox.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.KoukuDataGridViewEx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KojiPanel2.SuspendLayout()
        Me.KojiPanel1.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'DayOffPanel
        '
        Me.DayOffPanel.Controls.Add(Me.DayOffHenComboBoxEx)
        Me.DayOffPanel.Controls.Add(Me.DayOffTouComboBoxEx)
        Me.DayOffPanel.Controls.Add(Me.DayOffLabelEx)
        Me.DayOffPanel.Controls.Add(Me.Hen1LabelEx)
        Me.DayOffPanel.Controls.Add(Me.Tou1LabelEx)
        Me.DayOffPanel.Location = New System.Drawing.Point(520, 155)
        Me.DayOffPanel.Name = "DayOffPanel"
        Me.DayOffPanel.Size = New System.Drawing.Size(447, 46)
        Me.DayOffPanel.TabIndex = 7
        '
        'DayOffHenComboBoxEx
        '
        Me.DayOffHenComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.DayOffHenComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DayOffHenComboBoxEx.FieldName = "shukyu_flag2"
        Me.DayOffHenComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DayOffHenComboBoxEx.FormattingEnabled = True
        Me.DayOffHenComboBoxEx.Location = New System.Drawing.Point(286, 20)
        Me.DayOffHenComboBoxEx.Name = "DayOffHenComboBoxEx"
        Me.DayOffHenComboBoxEx.Size = New System.Drawing.Size(144, 28)
        Me.DayOffHenComboBoxEx.TabIndex = 5
        '
        'DayOffTouComboBoxEx
        '
        Me.DayOffTouComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.DayOffTouComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DayOffTouComboBoxEx.FieldName = "shukyu_flag"
        Me.DayOffTouComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DayOffTouComboBoxEx.FormattingEnabled = True
        Me.DayOffTouComboBoxEx.Location = New System.Drawing.Point(135, 20)
        Me.DayOffTouComboBoxEx.Name = "DayOffTouComboBoxEx"
        Me.DayOffTouComboBoxEx.Size = New System.Drawing.Size(144, 28)
        Me.DayOffTouComboBoxEx.TabIndex = 4
        '
        'DayOffLabelEx
        '
        Me.DayOffLabelEx.AutoSize = True
        Me.DayOffLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.DayOffLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DayOffLabelEx.Location = New System.Drawing.Point(8, 23)
        Me.DayOffLabelEx.Name = "DayOffLabelEx"
        Me.DayOffLabelEx.Size = New System.Drawing.Size(169, 20)
        Me.DayOffLabelEx.TabIndex = 1
        Me.DayOffLabelEx.Text = "週休２日制の補正"
        '
        'Hen1LabelEx
        '
        Me.Hen1LabelEx.AutoSize = True
        Me.Hen1LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Hen1LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Hen1LabelEx.Location = New System.Drawing.Point(339, 4)
        Me.Hen1LabelEx.Name = "Hen1LabelEx"
        Me.Hen1LabelEx.Size = New System.Drawing.Size(49, 20)
        Me.Hen1LabelEx.TabIndex = 3
        Me.Hen1LabelEx.Text = "変更"
        '
        'Tou1LabelEx
        '
        Me.Tou1LabelEx.AutoSize = True
        Me.Tou1LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Tou1LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Tou1LabelEx.Location = New System.Drawing.Point(191, 4)
        Me.Tou1LabelEx.Name = "Tou1LabelEx"
        Me.Tou1LabelEx.Size = New System.Drawing.Size(49, 20)
        Me.Tou1LabelEx.TabIndex = 2
        Me.Tou1LabelEx.Text = "当初"
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(7, 184)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1250, 471)
        Me.TabControl1.TabIndex = 8
        '
        'TabPage1
        '
        Me.TabPage1.AutoScroll = True
        Me.TabPage1.Controls.Add(Me.OldIppanCheckBoxEx)
        Me.TabPage1.Controls.Add(Me.CheckPriceCorrectionPanel)
        Me.TabPage1.Controls.Add(Me.GppeiPanel)
        Me.TabPage1.Controls.Add(Me.PrintGroupBox)
        Me.TabPage1.Controls.Add(Me.KeihiHoseiGroupBox)
        Me.TabPage1.Location = New System.Drawing.Point(4, 30)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1242, 437)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "合併工事費"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'OldIppanCheckBoxEx
        '
        Me.OldIppanCheckBoxEx.AutoSize = True
        Me.OldIppanCheckBoxEx.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.OldIppanCheckBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.OldIppanCheckBoxEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OldIppanCheckBoxEx.Location = New System.Drawing.Point(466, 29)
        Me.OldIppanCheckBoxEx.MinimumSize = New System.Drawing.Size(13, 13)
        Me.OldIppanCheckBoxEx.Name = "OldIppanCheckBoxEx"
        Me.OldIppanCheckBoxEx.Size = New System.Drawing.Size(170, 17)
        Me.OldIppanCheckBoxEx.TabIndex = 10
        Me.OldIppanCheckBoxEx.Text = "旧一般管理費の考え方"
        Me.OldIppanCheckBoxEx.Visible = False
        '
        'CheckPriceCorrectionPanel
        '
        Me.CheckPriceCorrectionPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CheckPriceCorrectionPanel.Controls.Add(Me.CpcEconomyLabelEx1)
        Me.CheckPriceCorrectionPanel.Controls.Add(Me.CpcEconomyTextBoxEx)
        Me.CheckPriceCorrectionPanel.Controls.Add(Me.CpcIkkatuLabelEx1)
        Me.CheckPriceCorrectionPanel.Controls.Add(Me.CpcLumpSumTextBoxEx)
        Me.CheckPriceCorrectionPanel.Controls.Add(Me.CpcIppanLabelEx1)
        Me.CheckPriceCorrectionPanel.Controls.Add(Me.CpcIppanTextBoxEx)
        Me.CheckPriceCorrectionPanel.Controls.Add(Me.CpcGenbaLabelEx1)
        Me.CheckPriceCorrectionPanel.Controls.Add(Me.CpcGenbaTextBoxEx)
        Me.CheckPriceCorrectionPanel.Controls.Add(Me.CpcKasetuLabelEx1)
        Me.CheckPriceCorrectionPanel.Controls.Add(Me.CpcKasetuTextBoxEx)
        Me.CheckPriceCorrectionPanel.Controls.Add(Me.CpcChokuLabelEx1)
        Me.CheckPriceCorrectionPanel.Controls.Add(Me.CpcChokuTextBoxEx)
        Me.CheckPriceCorrectionPanel.Controls.Add(Me.CpcEconomyLabelEx)
        Me.CheckPriceCorrectionPanel.Controls.Add(Me.CpcGItakuLabelEx)
        Me.CheckPriceCorrectionPanel.Controls.Add(Me.CpcIppanLabelEx)
        Me.CheckPriceCorrectionPanel.Controls.Add(Me.CpcGenbaLabelEx)
        Me.CheckPriceCorrectionPanel.Controls.Add(Me.CpcKasetuLabelEx)
        Me.CheckPriceCorrectionPanel.Controls.Add(Me.CpcChokuLabelEx)
        Me.CheckPriceCorrectionPanel.Controls.Add(Me.CheckPriceCorrectionLabelEx)
        Me.CheckPriceCorrectionPanel.Location = New System.Drawing.Point(807, 7)
        Me.CheckPriceCorrectionPanel.Name = "CheckPriceCorrectionPanel"
        Me.CheckPriceCorrectionPanel.Size = New System.Drawing.Size(318, 177)
        Me.CheckPriceCorrectionPanel.TabIndex = 2
        Me.CheckPriceCorrectionPanel.Visible = False
        '
        'CpcEconomyLabelEx1
        '
        Me.CpcEconomyLabelEx1.AutoSize = True
        Me.CpcEconomyLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.CpcEconomyLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CpcEconomyLabelEx1.Location = New System.Drawing.Point(282, 146)
        Me.CpcEconomyLabelEx1.Name = "CpcEconomyLabelEx1"
        Me.CpcEconomyLabelEx1.Size = New System.Drawing.Size(19, 20)
        Me.CpcEconomyLabelEx1.TabIndex = 18
        Me.CpcEconomyLabelEx1.Text = "%"
        '
        'CpcEconomyTextBoxEx
        '
        Me.CpcEconomyTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.CpcEconomyTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Ymd
        Me.CpcEconomyTextBoxEx.DefaultValue = "0"
        Me.CpcEconomyTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CpcEconomyTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Numeric
        Me.CpcEconomyTextBoxEx.Location = New System.Drawing.Point(171, 143)
        Me.CpcEconomyTextBoxEx.MaxLength = 3
        Me.CpcEconomyTextBoxEx.Name = "CpcEconomyTextBoxEx"
        Me.CpcEconomyTextBoxEx.Size = New System.Drawing.Size(105, 27)
        Me.CpcEconomyTextBoxEx.TabIndex = 12
        Me.CpcEconomyTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CpcIkkatuLabelEx1
        '
        Me.CpcIkkatuLabelEx1.AutoSize = True
        Me.CpcIkkatuLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.CpcIkkatuLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CpcIkkatuLabelEx1.Location = New System.Drawing.Point(282, 122)
        Me.CpcIkkatuLabelEx1.Name = "CpcIkkatuLabelEx1"
        Me.CpcIkkatuLabelEx1.Size = New System.Drawing.Size(19, 20)
        Me.CpcIkkatuLabelEx1.TabIndex = 17
        Me.CpcIkkatuLabelEx1.Text = "%"
        '
        'CpcLumpSumTextBoxEx
        '
        Me.CpcLumpSumTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.CpcLumpSumTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Ymd
        Me.CpcLumpSumTextBoxEx.DefaultValue = "0"
        Me.CpcLumpSumTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CpcLumpSumTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Numeric
        Me.CpcLumpSumTextBoxEx.Location = New System.Drawing.Point(171, 119)
        Me.CpcLumpSumTextBoxEx.MaxLength = 3
        Me.CpcLumpSumTextBoxEx.Name = "CpcLumpSumTextBoxEx"
        Me.CpcLumpSumTextBoxEx.Size = New System.Drawing.Size(105, 27)
        Me.CpcLumpSumTextBoxEx.TabIndex = 11
        Me.CpcLumpSumTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CpcIppanLabelEx1
        '
        Me.CpcIppanLabelEx1.AutoSize = True
        Me.CpcIppanLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.CpcIppanLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CpcIppanLabelEx1.Location = New System.Drawing.Point(282, 98)
        Me.CpcIppanLabelEx1.Name = "CpcIppanLabelEx1"
        Me.CpcIppanLabelEx1.Size = New System.Drawing.Size(19, 20)
        Me.CpcIppanLabelEx1.TabIndex = 16
        Me.CpcIppanLabelEx1.Text = "%"
        '
        'CpcIppanTextBoxEx
        '
        Me.CpcIppanTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.CpcIppanTextBoxEx.CallNameLinkingLabel = "CpcIppanLabelEx"
        Me.CpcIppanTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CpcIppanTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Numeric
        Me.CpcIppanTextBoxEx.Location = New System.Drawing.Point(171, 95)
        Me.CpcIppanTextBoxEx.MaxLength = 3
        Me.CpcIppanTextBoxEx.Name = "CpcIppanTextBoxEx"
        Me.CpcIppanTextBoxEx.Required = True
        Me.CpcIppanTextBoxEx.Size = New System.Drawing.Size(105, 27)
        Me.CpcIppanTextBoxEx.TabIndex = 10
        Me.CpcIppanTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CpcGenbaLabelEx1
        '
        Me.CpcGenbaLabelEx1.AutoSize = True
        Me.CpcGenbaLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.CpcGenbaLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CpcGenbaLabelEx1.Location = New System.Drawing.Point(282, 74)
        Me.CpcGenbaLabelEx1.Name = "CpcGenbaLabelEx1"
        Me.CpcGenbaLabelEx1.Size = New System.Drawing.Size(19, 20)
        Me.CpcGenbaLabelEx1.TabIndex = 15
        Me.CpcGenbaLabelEx1.Text = "%"
        '
        'CpcGenbaTextBoxEx
        '
        Me.CpcGenbaTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.CpcGenbaTextBoxEx.CallNameLinkingLabel = "CpcGenbaLabelEx"
        Me.CpcGenbaTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CpcGenbaTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Numeric
        Me.CpcGenbaTextBoxEx.Location = New System.Drawing.Point(171, 71)
        Me.CpcGenbaTextBoxEx.MaxLength = 3
        Me.CpcGenbaTextBoxEx.Name = "CpcGenbaTextBoxEx"
        Me.CpcGenbaTextBoxEx.Required = True
        Me.CpcGenbaTextBoxEx.Size = New System.Drawing.Size(105, 27)
        Me.CpcGenbaTextBoxEx.TabIndex = 9
        Me.CpcGenbaTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CpcKasetuLabelEx1
        '
        Me.CpcKasetuLabelEx1.AutoSize = True
        Me.CpcKasetuLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.CpcKasetuLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CpcKasetuLabelEx1.Location = New System.Drawing.Point(282, 50)
        Me.CpcKasetuLabelEx1.Name = "CpcKasetuLabelEx1"
        Me.CpcKasetuLabelEx1.Size = New System.Drawing.Size(19, 20)
        Me.CpcKasetuLabelEx1.TabIndex = 14
        Me.CpcKasetuLabelEx1.Text = "%"
        '
        'CpcKasetuTextBoxEx
        '
        Me.CpcKasetuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.CpcKasetuTextBoxEx.CallNameLinkingLabel = "CpcKasetuLabelEx"
        Me.CpcKasetuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CpcKasetuTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Numeric
        Me.CpcKasetuTextBoxEx.Location = New System.Drawing.Point(171, 47)
        Me.CpcKasetuTextBoxEx.MaxLength = 3
        Me.CpcKasetuTextBoxEx.Name = "CpcKasetuTextBoxEx"
        Me.CpcKasetuTextBoxEx.Required = True
        Me.CpcKasetuTextBoxEx.Size = New System.Drawing.Size(105, 27)
        Me.CpcKasetuTextBoxEx.TabIndex = 8
        Me.CpcKasetuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CpcChokuLabelEx1
        '
        Me.CpcChokuLabelEx1.AutoSize = True
        Me.CpcChokuLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.CpcChokuLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CpcChokuLabelEx1.Location = New System.Drawing.Point(282, 26)
        Me.CpcChokuLabelEx1.Name = "CpcChokuLabelEx1"
        Me.CpcChokuLabelEx1.Size = New System.Drawing.Size(19, 20)
        Me.CpcChokuLabelEx1.TabIndex = 13
        Me.CpcChokuLabelEx1.Text = "%"
        '
        'CpcChokuTextBoxEx
        '
        Me.CpcChokuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.CpcChokuTextBoxEx.CallNameLinkingLabel = "CpcChokuLabelEx"
        Me.CpcChokuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CpcChokuTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Numeric
        Me.CpcChokuTextBoxEx.Location = New System.Drawing.Point(171, 23)
        Me.CpcChokuTextBoxEx.MaxLength = 3
        Me.CpcChokuTextBoxEx.Name = "CpcChokuTextBoxEx"
        Me.CpcChokuTextBoxEx.Required = True
        Me.CpcChokuTextBoxEx.Size = New System.Drawing.Size(105, 27)
        Me.CpcChokuTextBoxEx.TabIndex = 7
        Me.CpcChokuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CpcEconomyLabelEx
        '
        Me.CpcEconomyLabelEx.AutoSize = True
        Me.CpcEconomyLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.CpcEconomyLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CpcEconomyLabelEx.Location = New System.Drawing.Point(32, 146)
        Me.CpcEconomyLabelEx.Name = "CpcEconomyLabelEx"
        Me.CpcEconomyLabelEx.Size = New System.Drawing.Size(109, 20)
        Me.CpcEconomyLabelEx.TabIndex = 6
        Me.CpcEconomyLabelEx.Text = "経済対策費"
        '
        'CpcGItakuLabelEx
        '
        Me.CpcGItakuLabelEx.AutoSize = True
        Me.CpcGItakuLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.CpcGItakuLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CpcGItakuLabelEx.Location = New System.Drawing.Point(32, 122)
        Me.CpcGItakuLabelEx.Name = "CpcGItakuLabelEx"
        Me.CpcGItakuLabelEx.Size = New System.Drawing.Size(129, 20)
        Me.CpcGItakuLabelEx.TabIndex = 5
        Me.CpcGItakuLabelEx.Text = "一括計上価格"
        '
        'CpcIppanLabelEx
        '
        Me.CpcIppanLabelEx.AutoSize = True
        Me.CpcIppanLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.CpcIppanLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CpcIppanLabelEx.Location = New System.Drawing.Point(32, 98)
        Me.CpcIppanLabelEx.Name = "CpcIppanLabelEx"
        Me.CpcIppanLabelEx.Size = New System.Drawing.Size(109, 20)
        Me.CpcIppanLabelEx.TabIndex = 4
        Me.CpcIppanLabelEx.Text = "一般管理費"
        '
        'CpcGenbaLabelEx
        '
        Me.CpcGenbaLabelEx.AutoSize = True
        Me.CpcGenbaLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.CpcGenbaLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CpcGenbaLabelEx.Location = New System.Drawing.Point(32, 74)
        Me.CpcGenbaLabelEx.Name = "CpcGenbaLabelEx"
        Me.CpcGenbaLabelEx.Size = New System.Drawing.Size(109, 20)
        Me.CpcGenbaLabelEx.TabIndex = 3
        Me.CpcGenbaLabelEx.Text = "現場管理費"
        '
        'CpcKasetuLabelEx
        '
        Me.CpcKasetuLabelEx.AutoSize = True
        Me.CpcKasetuLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.CpcKasetuLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CpcKasetuLabelEx.Location = New System.Drawing.Point(32, 50)
        Me.CpcKasetuLabelEx.Name = "CpcKasetuLabelEx"
        Me.CpcKasetuLabelEx.Size = New System.Drawing.Size(109, 20)
        Me.CpcKasetuLabelEx.TabIndex = 2
        Me.CpcKasetuLabelEx.Text = "共通仮設費"
        '
        'CpcChokuLabelEx
        '
        Me.CpcChokuLabelEx.AutoSize = True
        Me.CpcChokuLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.CpcChokuLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CpcChokuLabelEx.Location = New System.Drawing.Point(32, 26)
        Me.CpcChokuLabelEx.Name = "CpcChokuLabelEx"
        Me.CpcChokuLabelEx.Size = New System.Drawing.Size(109, 20)
        Me.CpcChokuLabelEx.TabIndex = 1
        Me.CpcChokuLabelEx.Text = "直接工事費"
        '
        'CheckPriceCorrectionLabelEx
        '
        Me.CheckPriceCorrectionLabelEx.AutoSize = True
        Me.CheckPriceCorrectionLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.CheckPriceCorrectionLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckPriceCorrectionLabelEx.Location = New System.Drawing.Point(15, 6)
        Me.CheckPriceCorrectionLabelEx.Name = "CheckPriceCorrectionLabelEx"
        Me.CheckPriceCorrectionLabelEx.Size = New System.Drawing.Size(189, 20)
        Me.CheckPriceCorrectionLabelEx.TabIndex = 0
        Me.CheckPriceCorrectionLabelEx.Text = "調査基準価格補正値"
        '
        'GppeiPanel
        '
        Me.GppeiPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.GppeiPanel.Controls.Add(Me.KyoutuKasetuGroupBox)
        Me.GppeiPanel.Controls.Add(Me.ChokuKouHiGroupBox)
        Me.GppeiPanel.Controls.Add(Me.ImageUpLabelEx)
        Me.GppeiPanel.Controls.Add(Me.AreaCorrectionLabelEx)
        Me.GppeiPanel.Controls.Add(Me.KosyuLabelEx)
        Me.GppeiPanel.Location = New System.Drawing.Point(6, 6)
        Me.GppeiPanel.Name = "GppeiPanel"
        Me.GppeiPanel.Size = New System.Drawing.Size(445, 750)
        Me.GppeiPanel.TabIndex = 0
        '
        'KyoutuKasetuGroupBox
        '
        Me.KyoutuKasetuGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.KyoutuKasetuGroupBox.Controls.Add(Me.OtherGroupBox)
        Me.KyoutuKasetuGroupBox.Controls.Add(Me.JigyoGroupBox)
        Me.KyoutuKasetuGroupBox.Location = New System.Drawing.Point(9, 400)
        Me.KyoutuKasetuGroupBox.Name = "KyoutuKasetuGroupBox"
        Me.KyoutuKasetuGroupBox.Size = New System.Drawing.Size(427, 343)
        Me.KyoutuKasetuGroupBox.TabIndex = 4
        Me.KyoutuKasetuGroupBox.TabStop = False
        Me.KyoutuKasetuGroupBox.Text = "共通仮設費積上分"
        '
        'OtherGroupBox
        '
        Me.OtherGroupBox.Controls.Add(Me.OtherIkkatuKeijyoLabelEx1)
        Me.OtherGroupBox.Controls.Add(Me.OtherShikyuHinHiLabelEx1)
        Me.OtherGroupBox.Controls.Add(Me.OtherKeihiGaiLabelEx1)
        Me.OtherGroupBox.Controls.Add(Me.OtherGenbaKanriHiLabelEx1)
        Me.OtherGroupBox.Controls.Add(Me.OtherShobunHiLabelEx1)
        Me.OtherGroupBox.Controls.Add(Me.OtherSummaryLabelEx1)
        Me.OtherGroupBox.Controls.Add(Me.OtherIkkatuKeijyoTextBoxEx)
        Me.OtherGroupBox.Controls.Add(Me.OtherShikyuHinHiTextBoxEx)
        Me.OtherGroupBox.Controls.Add(Me.OtherKeihiGaiTextBoxEx)
        Me.OtherGroupBox.Controls.Add(Me.OtherGenbaKanriHiTextBoxEx)
        Me.OtherGroupBox.Controls.Add(Me.OtherShobunHiTextBoxEx)
        Me.OtherGroupBox.Controls.Add(Me.OtherSummaryTextBoxEx)
        Me.OtherGroupBox.Controls.Add(Me.OtherIkkatuKeijyoLabelEx)
        Me.OtherGroupBox.Controls.Add(Me.OtherShikyuHinHiLabelEx)
        Me.OtherGroupBox.Controls.Add(Me.OtherKeihiGaiLabelEx)
        Me.OtherGroupBox.Controls.Add(Me.OtherGenbaKanriHiLabelEx)
        Me.OtherGroupBox.Controls.Add(Me.OtherShobunHiLabelEx)
        Me.OtherGroupBox.Controls.Add(Me.OtherSummaryLabelEx)
        Me.OtherGroupBox.Location = New System.Drawing.Point(15, 150)
        Me.OtherGroupBox.Name = "OtherGroupBox"
        Me.OtherGroupBox.Size = New System.Drawing.Size(401, 181)
        Me.OtherGroupBox.TabIndex = 1
        Me.OtherGroupBox.TabStop = False
        Me.OtherGroupBox.Text = "その他(運搬費～現場環境改善費)"
        '
        'OtherIkkatuKeijyoLabelEx1
        '
        Me.OtherIkkatuKeijyoLabelEx1.AutoSize = True
        Me.OtherIkkatuKeijyoLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.OtherIkkatuKeijyoLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OtherIkkatuKeijyoLabelEx1.Location = New System.Drawing.Point(370, 158)
        Me.OtherIkkatuKeijyoLabelEx1.Name = "OtherIkkatuKeijyoLabelEx1"
        Me.OtherIkkatuKeijyoLabelEx1.Size = New System.Drawing.Size(29, 20)
        Me.OtherIkkatuKeijyoLabelEx1.TabIndex = 17
        Me.OtherIkkatuKeijyoLabelEx1.Text = "円"
        '
        'OtherShikyuHinHiLabelEx1
        '
        Me.OtherShikyuHinHiLabelEx1.AutoSize = True
        Me.OtherShikyuHinHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.OtherShikyuHinHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OtherShikyuHinHiLabelEx1.Location = New System.Drawing.Point(370, 132)
        Me.OtherShikyuHinHiLabelEx1.Name = "OtherShikyuHinHiLabelEx1"
        Me.OtherShikyuHinHiLabelEx1.Size = New System.Drawing.Size(29, 20)
        Me.OtherShikyuHinHiLabelEx1.TabIndex = 16
        Me.OtherShikyuHinHiLabelEx1.Text = "円"
        '
        'OtherKeihiGaiLabelEx1
        '
        Me.OtherKeihiGaiLabelEx1.AutoSize = True
        Me.OtherKeihiGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.OtherKeihiGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OtherKeihiGaiLabelEx1.Location = New System.Drawing.Point(370, 106)
        Me.OtherKeihiGaiLabelEx1.Name = "OtherKeihiGaiLabelEx1"
        Me.OtherKeihiGaiLabelEx1.Size = New System.Drawing.Size(29, 20)
        Me.OtherKeihiGaiLabelEx1.TabIndex = 15
        Me.OtherKeihiGaiLabelEx1.Text = "円"
        '
        'OtherGenbaKanriHiLabelEx1
        '
        Me.OtherGenbaKanriHiLabelEx1.AutoSize = True
        Me.OtherGenbaKanriHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.OtherGenbaKanriHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OtherGenbaKanriHiLabelEx1.Location = New System.Drawing.Point(370, 80)
        Me.OtherGenbaKanriHiLabelEx1.Name = "OtherGenbaKanriHiLabelEx1"
        Me.OtherGenbaKanriHiLabelEx1.Size = New System.Drawing.Size(29, 20)
        Me.OtherGenbaKanriHiLabelEx1.TabIndex = 14
        Me.OtherGenbaKanriHiLabelEx1.Text = "円"
        '
        'OtherShobunHiLabelEx1
        '
        Me.OtherShobunHiLabelEx1.AutoSize = True
        Me.OtherShobunHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.OtherShobunHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OtherShobunHiLabelEx1.Location = New System.Drawing.Point(370, 54)
        Me.OtherShobunHiLabelEx1.Name = "OtherShobunHiLabelEx1"
        Me.OtherShobunHiLabelEx1.Size = New System.Drawing.Size(29, 20)
        Me.OtherShobunHiLabelEx1.TabIndex = 13
        Me.OtherShobunHiLabelEx1.Text = "円"
        '
        'OtherSummaryLabelEx1
        '
        Me.OtherSummaryLabelEx1.AutoSize = True
        Me.OtherSummaryLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.OtherSummaryLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OtherSummaryLabelEx1.Location = New System.Drawing.Point(370, 28)
        Me.OtherSummaryLabelEx1.Name = "OtherSummaryLabelEx1"
        Me.OtherSummaryLabelEx1.Size = New System.Drawing.Size(29, 20)
        Me.OtherSummaryLabelEx1.TabIndex = 12
        Me.OtherSummaryLabelEx1.Text = "円"
        '
        'OtherIkkatuKeijyoTextBoxEx
        '
        Me.OtherIkkatuKeijyoTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.OtherIkkatuKeijyoTextBoxEx.CallNameLinkingLabel = "OtherIkkatuKeijyoLabelEx"
        Me.OtherIkkatuKeijyoTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Ymd
        Me.OtherIkkatuKeijyoTextBoxEx.DefaultValue = "0"
        Me.OtherIkkatuKeijyoTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OtherIkkatuKeijyoTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Net
        Me.OtherIkkatuKeijyoTextBoxEx.Location = New System.Drawing.Point(219, 155)
        Me.OtherIkkatuKeijyoTextBoxEx.MaxLength = 12
        Me.OtherIkkatuKeijyoTextBoxEx.Name = "OtherIkkatuKeijyoTextBoxEx"
        Me.OtherIkkatuKeijyoTextBoxEx.Size = New System.Drawing.Size(145, 27)
        Me.OtherIkkatuKeijyoTextBoxEx.TabIndex = 11
        Me.OtherIkkatuKeijyoTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.OtherIkkatuKeijyoTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.ThousandSegregation
        '
        'OtherShikyuHinHiTextBoxEx
        '
        Me.OtherShikyuHinHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.OtherShikyuHinHiTextBoxEx.CallNameLinkingLabel = "OtherShikyuHinHiLabelEx"
        Me.OtherShikyuHinHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Ymd
        Me.OtherShikyuHinHiTextBoxEx.DefaultValue = "0"
        Me.OtherShikyuHinHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OtherShikyuHinHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Net
        Me.OtherShikyuHinHiTextBoxEx.Location = New System.Drawing.Point(219, 129)
        Me.OtherShikyuHinHiTextBoxEx.MaxLength = 12
        Me.OtherShikyuHinHiTextBoxEx.Name = "OtherShikyuHinHiTextBoxEx"
        Me.OtherShikyuHinHiTextBoxEx.Size = New System.Drawing.Size(145, 27)
        Me.OtherShikyuHinHiTextBoxEx.TabIndex = 10
        Me.OtherShikyuHinHiTextBoxEx.Text = "123456789012"
        Me.OtherShikyuHinHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.OtherShikyuHinHiTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.ThousandSegregation
        '
        'OtherKeihiGaiTextBoxEx
        '
        Me.OtherKeihiGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.OtherKeihiGaiTextBoxEx.CallNameLinkingLabel = "OtherKeihiGaiLabelEx"
        Me.OtherKeihiGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Ymd
        Me.OtherKeihiGaiTextBoxEx.DefaultValue = "0"
        Me.OtherKeihiGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OtherKeihiGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Net
        Me.OtherKeihiGaiTextBoxEx.Location = New System.Drawing.Point(219, 103)
        Me.OtherKeihiGaiTextBoxEx.MaxLength = 12
        Me.OtherKeihiGaiTextBoxEx.Name = "OtherKeihiGaiTextBoxEx"
        Me.OtherKeihiGaiTextBoxEx.Size = New System.Drawing.Size(145, 27)
        Me.OtherKeihiGaiTextBoxEx.TabIndex = 9
        Me.OtherKeihiGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.OtherKeihiGaiTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.ThousandSegregation
        '
        'OtherGenbaKanriHiTextBoxEx
        '
        Me.OtherGenbaKanriHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.OtherGenbaKanriHiTextBoxEx.CallNameLinkingLabel = "OtherGenbaKanriHiLabelEx"
        Me.OtherGenbaKanriHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Ymd
        Me.OtherGenbaKanriHiTextBoxEx.DefaultValue = "0"
        Me.OtherGenbaKanriHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OtherGenbaKanriHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Net
        Me.OtherGenbaKanriHiTextBoxEx.Location = New System.Drawing.Point(219, 77)
        Me.OtherGenbaKanriHiTextBoxEx.MaxLength = 12
        Me.OtherGenbaKanriHiTextBoxEx.Name = "OtherGenbaKanriHiTextBoxEx"
        Me.OtherGenbaKanriHiTextBoxEx.Size = New System.Drawing.Size(145, 27)
        Me.OtherGenbaKanriHiTextBoxEx.TabIndex = 8
        Me.OtherGenbaKanriHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.OtherGenbaKanriHiTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.ThousandSegregation
        '
        'OtherShobunHiTextBoxEx
        '
        Me.OtherShobunHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.OtherShobunHiTextBoxEx.CallNameLinkingLabel = "OtherShobunHiLabelEx"
        Me.OtherShobunHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Ymd
        Me.OtherShobunHiTextBoxEx.DefaultValue = "0"
        Me.OtherShobunHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OtherShobunHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Net
        Me.OtherShobunHiTextBoxEx.Location = New System.Drawing.Point(219, 51)
        Me.OtherShobunHiTextBoxEx.MaxLength = 12
        Me.OtherShobunHiTextBoxEx.Name = "OtherShobunHiTextBoxEx"
        Me.OtherShobunHiTextBoxEx.Size = New System.Drawing.Size(145, 27)
        Me.OtherShobunHiTextBoxEx.TabIndex = 7
        Me.OtherShobunHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.OtherShobunHiTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.ThousandSegregation
        '
        'OtherSummaryTextBoxEx
        '
        Me.OtherSummaryTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.OtherSummaryTextBoxEx.CallNameLinkingLabel = "OtherSummaryLabelEx"
        Me.OtherSummaryTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Ymd
        Me.OtherSummaryTextBoxEx.DefaultValue = "0"
        Me.OtherSummaryTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OtherSummaryTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Net
        Me.OtherSummaryTextBoxEx.Location = New System.Drawing.Point(219, 25)
        Me.OtherSummaryTextBoxEx.MaxLength = 12
        Me.OtherSummaryTextBoxEx.Name = "OtherSummaryTextBoxEx"
        Me.OtherSummaryTextBoxEx.Size = New System.Drawing.Size(145, 27)
        Me.OtherSummaryTextBoxEx.TabIndex = 6
        Me.OtherSummaryTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.OtherSummaryTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.ThousandSegregation
        '
        'OtherIkkatuKeijyoLabelEx
        '
        Me.OtherIkkatuKeijyoLabelEx.AutoSize = True
        Me.OtherIkkatuKeijyoLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.OtherIkkatuKeijyoLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OtherIkkatuKeijyoLabelEx.Location = New System.Drawing.Point(19, 158)
        Me.OtherIkkatuKeijyoLabelEx.Name = "OtherIkkatuKeijyoLabelEx"
        Me.OtherIkkatuKeijyoLabelEx.Size = New System.Drawing.Size(129, 20)
        Me.OtherIkkatuKeijyoLabelEx.TabIndex = 5
        Me.OtherIkkatuKeijyoLabelEx.Text = "一括計上価格"
        '
        'OtherShikyuHinHiLabelEx
        '
        Me.OtherShikyuHinHiLabelEx.AutoSize = True
        Me.OtherShikyuHinHiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.OtherShikyuHinHiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OtherShikyuHinHiLabelEx.Location = New System.Drawing.Point(19, 132)
        Me.OtherShikyuHinHiLabelEx.Name = "OtherShikyuHinHiLabelEx"
        Me.OtherShikyuHinHiLabelEx.Size = New System.Drawing.Size(89, 20)
        Me.OtherShikyuHinHiLabelEx.TabIndex = 4
        Me.OtherShikyuHinHiLabelEx.Text = "支給品費"
        '
        'OtherKeihiGaiLabelEx
        '
        Me.OtherKeihiGaiLabelEx.AutoSize = True
        Me.OtherKeihiGaiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.OtherKeihiGaiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OtherKeihiGaiLabelEx.Location = New System.Drawing.Point(19, 106)
        Me.OtherKeihiGaiLabelEx.Name = "OtherKeihiGaiLabelEx"
        Me.OtherKeihiGaiLabelEx.Size = New System.Drawing.Size(109, 20)
        Me.OtherKeihiGaiLabelEx.TabIndex = 3
        Me.OtherKeihiGaiLabelEx.Text = "経費対象外"
        '
        'OtherGenbaKanriHiLabelEx
        '
        Me.OtherGenbaKanriHiLabelEx.AutoSize = True
        Me.OtherGenbaKanriHiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.OtherGenbaKanriHiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OtherGenbaKanriHiLabelEx.Location = New System.Drawing.Point(19, 80)
        Me.OtherGenbaKanriHiLabelEx.Name = "OtherGenbaKanriHiLabelEx"
        Me.OtherGenbaKanriHiLabelEx.Size = New System.Drawing.Size(169, 20)
        Me.OtherGenbaKanriHiLabelEx.TabIndex = 2
        Me.OtherGenbaKanriHiLabelEx.Text = "現場管理費対象外"
        '
        'OtherShobunHiLabelEx
        '
        Me.OtherShobunHiLabelEx.AutoSize = True
        Me.OtherShobunHiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.OtherShobunHiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OtherShobunHiLabelEx.Location = New System.Drawing.Point(19, 54)
        Me.OtherShobunHiLabelEx.Name = "OtherShobunHiLabelEx"
        Me.OtherShobunHiLabelEx.Size = New System.Drawing.Size(69, 20)
        Me.OtherShobunHiLabelEx.TabIndex = 1
        Me.OtherShobunHiLabelEx.Text = "処分費"
        '
        'OtherSummaryLabelEx
        '
        Me.OtherSummaryLabelEx.AutoSize = True
        Me.OtherSummaryLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.OtherSummaryLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OtherSummaryLabelEx.Location = New System.Drawing.Point(19, 28)
        Me.OtherSummaryLabelEx.Name = "OtherSummaryLabelEx"
        Me.OtherSummaryLabelEx.Size = New System.Drawing.Size(209, 20)
        Me.OtherSummaryLabelEx.TabIndex = 0
        Me.OtherSummaryLabelEx.Text = "運搬～現場環境改善費"
        '
        'JigyoGroupBox
        '
        Me.JigyoGroupBox.Controls.Add(Me.JigyoSikyuLabelEx1)
        Me.JigyoGroupBox.Controls.Add(Me.JigyoSikyuTextBoxEx)
        Me.JigyoGroupBox.Controls.Add(Me.JigyoSikyuLabelEx)
        Me.JigyoGroupBox.Controls.Add(Me.JigyoKeihiGaiLabelEx1)
        Me.JigyoGroupBox.Controls.Add(Me.JigyoKeihiGaiTextBoxEx)
        Me.JigyoGroupBox.Controls.Add(Me.JigyoKeihiGaiLabelEx)
        Me.JigyoGroupBox.Controls.Add(Me.JigyoGenIppanGaiLabelEx2)
        Me.JigyoGroupBox.Controls.Add(Me.JigyoGenIppanGaiTextBoxEx)
        Me.JigyoGroupBox.Controls.Add(Me.JigyoGenIppanGaiLabelEx)
        Me.JigyoGroupBox.Controls.Add(Me.JigyoSonshituBoushiShisetuHiLabelEx1)
        Me.JigyoGroupBox.Controls.Add(Me.JigyoSonshituBoushiShisetuHiTextBoxEx)
        Me.JigyoGroupBox.Controls.Add(Me.JigyoSonshituBoushiShisetuHiLabelEx)
        Me.JigyoGroupBox.Location = New System.Drawing.Point(15, 19)
        Me.JigyoGroupBox.Name = "JigyoGroupBox"
        Me.JigyoGroupBox.Size = New System.Drawing.Size(401, 125)
        Me.JigyoGroupBox.TabIndex = 0
        Me.JigyoGroupBox.TabStop = False
        Me.JigyoGroupBox.Text = "事業損失防止施設費"
        '
        'JigyoSikyuLabelEx1
        '
        Me.JigyoSikyuLabelEx1.AutoSize = True
        Me.JigyoSikyuLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.JigyoSikyuLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.JigyoSikyuLabelEx1.Location = New System.Drawing.Point(370, 100)
        Me.JigyoSikyuLabelEx1.Name = "JigyoSikyuLabelEx1"
        Me.JigyoSikyuLabelEx1.Size = New System.Drawing.Size(29, 20)
        Me.JigyoSikyuLabelEx1.TabIndex = 11
        Me.JigyoSikyuLabelEx1.Text = "円"
        '
        'JigyoSikyuTextBoxEx
        '
        Me.JigyoSikyuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.JigyoSikyuTextBoxEx.CallNameLinkingLabel = "JigyoSikyuLabelEx"
        Me.JigyoSikyuTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Ymd
        Me.JigyoSikyuTextBoxEx.DefaultValue = "0"
        Me.JigyoSikyuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.JigyoSikyuTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Net
        Me.JigyoSikyuTextBoxEx.Location = New System.Drawing.Point(221, 97)
        Me.JigyoSikyuTextBoxEx.MaxLength = 12
        Me.JigyoSikyuTextBoxEx.Name = "JigyoSikyuTextBoxEx"
        Me.JigyoSikyuTextBoxEx.Size = New System.Drawing.Size(145, 27)
        Me.JigyoSikyuTextBoxEx.TabIndex = 7
        Me.JigyoSikyuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.JigyoSikyuTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.ThousandSegregation
        '
        'JigyoSikyuLabelEx
        '
        Me.JigyoSikyuLabelEx.AutoSize = True
        Me.JigyoSikyuLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.JigyoSikyuLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.JigyoSikyuLabelEx.Location = New System.Drawing.Point(19, 99)
        Me.JigyoSikyuLabelEx.Name = "JigyoSikyuLabelEx"
        Me.JigyoSikyuLabelEx.Size = New System.Drawing.Size(89, 20)
        Me.JigyoSikyuLabelEx.TabIndex = 3
        Me.JigyoSikyuLabelEx.Text = "支給品費"
        '
        'JigyoKeihiGaiLabelEx1
        '
        Me.JigyoKeihiGaiLabelEx1.AutoSize = True
        Me.JigyoKeihiGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.JigyoKeihiGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.JigyoKeihiGaiLabelEx1.Location = New System.Drawing.Point(370, 74)
        Me.JigyoKeihiGaiLabelEx1.Name = "JigyoKeihiGaiLabelEx1"
        Me.JigyoKeihiGaiLabelEx1.Size = New System.Drawing.Size(29, 20)
        Me.JigyoKeihiGaiLabelEx1.TabIndex = 10
        Me.JigyoKeihiGaiLabelEx1.Text = "円"
        '
        'JigyoKeihiGaiTextBoxEx
        '
        Me.JigyoKeihiGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.JigyoKeihiGaiTextBoxEx.CallNameLinkingLabel = "JigyoKeihiGaiLabelEx"
        Me.JigyoKeihiGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Ymd
        Me.JigyoKeihiGaiTextBoxEx.DefaultValue = "0"
        Me.JigyoKeihiGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.JigyoKeihiGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Net
        Me.JigyoKeihiGaiTextBoxEx.Location = New System.Drawing.Point(221, 71)
        Me.JigyoKeihiGaiTextBoxEx.MaxLength = 12
        Me.JigyoKeihiGaiTextBoxEx.Name = "JigyoKeihiGaiTextBoxEx"
        Me.JigyoKeihiGaiTextBoxEx.Size = New System.Drawing.Size(145, 27)
        Me.JigyoKeihiGaiTextBoxEx.TabIndex = 6
        Me.JigyoKeihiGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.JigyoKeihiGaiTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.ThousandSegregation
        '
        'JigyoKeihiGaiLabelEx
        '
        Me.JigyoKeihiGaiLabelEx.AutoSize = True
        Me.JigyoKeihiGaiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.JigyoKeihiGaiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.JigyoKeihiGaiLabelEx.Location = New System.Drawing.Point(19, 74)
        Me.JigyoKeihiGaiLabelEx.Name = "JigyoKeihiGaiLabelEx"
        Me.JigyoKeihiGaiLabelEx.Size = New System.Drawing.Size(109, 20)
        Me.JigyoKeihiGaiLabelEx.TabIndex = 2
        Me.JigyoKeihiGaiLabelEx.Text = "経費対象外"
        '
        'JigyoGenIppanGaiLabelEx2
        '
        Me.JigyoGenIppanGaiLabelEx2.AutoSize = True
        Me.JigyoGenIppanGaiLabelEx2.BackColor = System.Drawing.SystemColors.Control
        Me.JigyoGenIppanGaiLabelEx2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.JigyoGenIppanGaiLabelEx2.Location = New System.Drawing.Point(370, 48)
        Me.JigyoGenIppanGaiLabelEx2.Name = "JigyoGenIppanGaiLabelEx2"
        Me.JigyoGenIppanGaiLabelEx2.Size = New System.Drawing.Size(29, 20)
        Me.JigyoGenIppanGaiLabelEx2.TabIndex = 9
        Me.JigyoGenIppanGaiLabelEx2.Text = "円"
        '
        'JigyoGenIppanGaiTextBoxEx
        '
        Me.JigyoGenIppanGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.JigyoGenIppanGaiTextBoxEx.CallNameLinkingLabel = "JigyoGenIppanGaiLabelEx"
        Me.JigyoGenIppanGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Ymd
        Me.JigyoGenIppanGaiTextBoxEx.DefaultValue = "0"
        Me.JigyoGenIppanGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.JigyoGenIppanGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Net
        Me.JigyoGenIppanGaiTextBoxEx.Location = New System.Drawing.Point(221, 45)
        Me.JigyoGenIppanGaiTextBoxEx.MaxLength = 12
        Me.JigyoGenIppanGaiTextBoxEx.Name = "JigyoGenIppanGaiTextBoxEx"
        Me.JigyoGenIppanGaiTextBoxEx.Size = New System.Drawing.Size(145, 27)
        Me.JigyoGenIppanGaiTextBoxEx.TabIndex = 5
        Me.JigyoGenIppanGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.JigyoGenIppanGaiTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.ThousandSegregation
        '
        'JigyoGenIppanGaiLabelEx
        '
        Me.JigyoGenIppanGaiLabelEx.AutoSize = True
        Me.JigyoGenIppanGaiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.JigyoGenIppanGaiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.JigyoGenIppanGaiLabelEx.Location = New System.Drawing.Point(19, 49)
        Me.JigyoGenIppanGaiLabelEx.Name = "JigyoGenIppanGaiLabelEx"
        Me.JigyoGenIppanGaiLabelEx.Size = New System.Drawing.Size(169, 20)
        Me.JigyoGenIppanGaiLabelEx.TabIndex = 1
        Me.JigyoGenIppanGaiLabelEx.Text = "現場・一般対象外"
        '
        'JigyoSonshituBoushiShisetuHiLabelEx1
        '
        Me.JigyoSonshituBoushiShisetuHiLabelEx1.AutoSize = True
        Me.JigyoSonshituBoushiShisetuHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.JigyoSonshituBoushiShisetuHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.JigyoSonshituBoushiShisetuHiLabelEx1.Location = New System.Drawing.Point(370, 22)
        Me.JigyoSonshituBoushiShisetuHiLabelEx1.Name = "JigyoSonshituBoushiShisetuHiLabelEx1"
        Me.JigyoSonshituBoushiShisetuHiLabelEx1.Size = New System.Drawing.Size(29, 20)
        Me.JigyoSonshituBoushiShisetuHiLabelEx1.TabIndex = 8
        Me.JigyoSonshituBoushiShisetuHiLabelEx1.Text = "円"
        '
        'JigyoSonshituBoushiShisetuHiTextBoxEx
        '
        Me.JigyoSonshituBoushiShisetuHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.JigyoSonshituBoushiShisetuHiTextBoxEx.CallNameLinkingLabel = "JigyoSonshituBoushiShisetuHiLabelEx"
        Me.JigyoSonshituBoushiShisetuHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Ymd
        Me.JigyoSonshituBoushiShisetuHiTextBoxEx.DefaultValue = "0"
        Me.JigyoSonshituBoushiShisetuHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.JigyoSonshituBoushiShisetuHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Net
        Me.JigyoSonshituBoushiShisetuHiTextBoxEx.Location = New System.Drawing.Point(221, 19)
        Me.JigyoSonshituBoushiShisetuHiTextBoxEx.MaxLength = 12
        Me.JigyoSonshituBoushiShisetuHiTextBoxEx.Name = "JigyoSonshituBoushiShisetuHiTextBoxEx"
        Me.JigyoSonshituBoushiShisetuHiTextBoxEx.Size = New System.Drawing.Size(145, 27)
        Me.JigyoSonshituBoushiShisetuHiTextBoxEx.TabIndex = 4
        Me.JigyoSonshituBoushiShisetuHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.JigyoSonshituBoushiShisetuHiTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.ThousandSegregation
        '
        'JigyoSonshituBoushiShisetuHiLabelEx
        '
        Me.JigyoSonshituBoushiShisetuHiLabelEx.AutoSize = True
        Me.JigyoSonshituBoushiShisetuHiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.JigyoSonshituBoushiShisetuHiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.JigyoSonshituBoushiShisetuHiLabelEx.Location = New System.Drawing.Point(19, 24)
        Me.JigyoSonshituBoushiShisetuHiLabelEx.Name = "JigyoSonshituBoushiShisetuHiLabelEx"
        Me.JigyoSonshituBoushiShisetuHiLabelEx.Size = New System.Drawing.Size(189, 20)
        Me.JigyoSonshituBoushiShisetuHiLabelEx.TabIndex = 0
        Me.JigyoSonshituBoushiShisetuHiLabelEx.Text = "事業損失防止施設費"
        '
        'ChokuKouHiGroupBox
        '
        Me.ChokuKouHiGroupBox.Controls.Add(Me.ChokuGenIppanGaiTextBoxEx)
        Me.ChokuKouHiGroupBox.Controls.Add(Me.ChokuGenIppanGaiLabelEx)
        Me.ChokuKouHiGroupBox.Controls.Add(Me.ChokuShikyuhinHiKanzaiLabelEx1)
        Me.ChokuKouHiGroupBox.Controls.Add(Me.ChokuShikyuhinHiDenryokuLabelEx1)
        Me.ChokuKouHiGroupBox.Controls.Add(Me.ChokuShikyuhinHiKounyuLabelEx1)
        Me.ChokuKouHiGroupBox.Controls.Add(Me.ChokuShikyuhinHiLabelEx1)
        Me.ChokuKouHiGroupBox.Controls.Add(Me.ChokuMushoKashiKikaiHyoukaLabelEx1)
        Me.ChokuKouHiGroupBox.Controls.Add(Me.ChokuKanzaiHiLabelEx1)
        Me.ChokuKouHiGroupBox.Controls.Add(Me.ChokuKeihiGaiLabelEx11)
        Me.ChokuKouHiGroupBox.Controls.Add(Me.ChokuKyotuGenbaGaiLabelEx1)
        Me.ChokuKouHiGroupBox.Controls.Add(Me.ChokuKyotuKasetuGaiLabelEx1)
        Me.ChokuKouHiGroupBox.Controls.Add(Me.ChokuShobunLabelEx1)
        Me.ChokuKouHiGroupBox.Controls.Add(Me.ChokuKouHiLabelEx1)
        Me.ChokuKouHiGroupBox.Controls.Add(Me.ChokuShikyuhinHiKanzaiTextBoxEx)
        Me.ChokuKouHiGroupBox.Controls.Add(Me.ChokuShikyuhinHiKounyuTextBoxEx)
        Me.ChokuKouHiGroupBox.Controls.Add(Me.ChokuShikyuhinHiTextBoxEx)
        Me.ChokuKouHiGroupBox.Controls.Add(Me.ChokuMushoKashiKikaiHyoukaTextBoxEx)
        Me.ChokuKouHiGroupBox.Controls.Add(Me.ChokuKanzaiHiTextBoxEx)
        Me.ChokuKouHiGroupBox.Controls.Add(Me.ChokuKeihiGaiTextBoxEx)
        Me.ChokuKouHiGroupBox.Controls.Add(Me.ChokuKyotuGenbaGaiTextBoxEx)
        Me.ChokuKouHiGroupBox.Controls.Add(Me.ChokuKyotuKasetuGaiTextBoxEx)
        Me.ChokuKouHiGroupBox.Controls.Add(Me.ChokuShobunTextBoxEx)
        Me.ChokuKouHiGroupBox.Controls.Add(Me.ChokuKouHiTextBoxEx)
        Me.ChokuKouHiGroupBox.Controls.Add(Me.ChokuShikyuhinHiKanzaiLabelEx)
        Me.ChokuKouHiGroupBox.Controls.Add(Me.ChokuShikyuhinHiKounyuLabelEx)
        Me.ChokuKouHiGroupBox.Controls.Add(Me.ChokuShikyuhinHiLabelEx)
        Me.ChokuKouHiGroupBox.Controls.Add(Me.ChokuMushoKashiKikaiHyoukaLabelEx)
        Me.ChokuKouHiGroupBox.Controls.Add(Me.ChokuKanzaiHiLabelEx)
        Me.ChokuKouHiGroupBox.Controls.Add(Me.ChokuKeihiGaiLabelEx)
        Me.ChokuKouHiGroupBox.Controls.Add(Me.ChokuKyotuGenbaGaiLabelEx)
        Me.ChokuKouHiGroupBox.Controls.Add(Me.ChokuKyotuKasetuGaiLabelEx)
        Me.ChokuKouHiGroupBox.Controls.Add(Me.ChokuShobunLabelEx)
        Me.ChokuKouHiGroupBox.Controls.Add(Me.ChokuKouHiLabelEx)
        Me.ChokuKouHiGroupBox.Location = New System.Drawing.Point(9, 79)
        Me.ChokuKouHiGroupBox.Name = "ChokuKouHiGroupBox"
        Me.ChokuKouHiGroupBox.Size = New System.Drawing.Size(427, 315)
        Me.ChokuKouHiGroupBox.TabIndex = 3
        Me.ChokuKouHiGroupBox.TabStop = False
        Me.ChokuKouHiGroupBox.Text = "直接工事費"
        '
        'ChokuGenIppanGaiTextBoxEx
        '
        Me.ChokuGenIppanGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.ChokuGenIppanGaiTextBoxEx.CallNameLinkingLabel = "ChokuGenIppanGaiLabelEx"
        Me.ChokuGenIppanGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Ymd
        Me.ChokuGenIppanGaiTextBoxEx.DefaultValue = "0"
        Me.ChokuGenIppanGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChokuGenIppanGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Net
        Me.ChokuGenIppanGaiTextBoxEx.Location = New System.Drawing.Point(236, 123)
        Me.ChokuGenIppanGaiTextBoxEx.MaxLength = 12
        Me.ChokuGenIppanGaiTextBoxEx.Name = "ChokuGenIppanGaiTextBoxEx"
        Me.ChokuGenIppanGaiTextBoxEx.Size = New System.Drawing.Size(145, 27)
        Me.ChokuGenIppanGaiTextBoxEx.TabIndex = 15
        Me.ChokuGenIppanGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ChokuGenIppanGaiTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.ThousandSegregation
        '
        'ChokuGenIppanGaiLabelEx
        '
        Me.ChokuGenIppanGaiLabelEx.AutoSize = True
        Me.ChokuGenIppanGaiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.ChokuGenIppanGaiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChokuGenIppanGaiLabelEx.Location = New System.Drawing.Point(19, 126)
        Me.ChokuGenIppanGaiLabelEx.Name = "ChokuGenIppanGaiLabelEx"
        Me.ChokuGenIppanGaiLabelEx.Size = New System.Drawing.Size(289, 20)
        Me.ChokuGenIppanGaiLabelEx.TabIndex = 4
        Me.ChokuGenIppanGaiLabelEx.Text = "現場管理費・一般管理費対象外"
        '
        'ChokuShikyuhinHiKanzaiLabelEx1
        '
        Me.ChokuShikyuhinHiKanzaiLabelEx1.AutoSize = True
        Me.ChokuShikyuhinHiKanzaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.ChokuShikyuhinHiKanzaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChokuShikyuhinHiKanzaiLabelEx1.Location = New System.Drawing.Point(387, 282)
        Me.ChokuShikyuhinHiKanzaiLabelEx1.Name = "ChokuShikyuhinHiKanzaiLabelEx1"
        Me.ChokuShikyuhinHiKanzaiLabelEx1.Size = New System.Drawing.Size(29, 20)
        Me.ChokuShikyuhinHiKanzaiLabelEx1.TabIndex = 32
        Me.ChokuShikyuhinHiKanzaiLabelEx1.Text = "円"
        '
        'ChokuShikyuhinHiDenryokuLabelEx1
        '
        Me.ChokuShikyuhinHiDenryokuLabelEx1.AutoSize = True
        Me.ChokuShikyuhinHiDenryokuLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.ChokuShikyuhinHiDenryokuLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChokuShikyuhinHiDenryokuLabelEx1.Location = New System.Drawing.Point(387, 256)
        Me.ChokuShikyuhinHiDenryokuLabelEx1.Name = "ChokuShikyuhinHiDenryokuLabelEx1"
        Me.ChokuShikyuhinHiDenryokuLabelEx1.Size = New System.Drawing.Size(29, 20)
        Me.ChokuShikyuhinHiDenryokuLabelEx1.TabIndex = 31
        Me.ChokuShikyuhinHiDenryokuLabelEx1.Text = "円"
        '
        'ChokuShikyuhinHiKounyuLabelEx1
        '
        Me.ChokuShikyuhinHiKounyuLabelEx1.AutoSize = True
        Me.ChokuShikyuhinHiKounyuLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.ChokuShikyuhinHiKounyuLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChokuShikyuhinHiKounyuLabelEx1.Location = New System.Drawing.Point(387, 230)
        Me.ChokuShikyuhinHiKounyuLabelEx1.Name = "ChokuShikyuhinHiKounyuLabelEx1"
        Me.ChokuShikyuhinHiKounyuLabelEx1.Size = New System.Drawing.Size(29, 20)
        Me.ChokuShikyuhinHiKounyuLabelEx1.TabIndex = 30
        Me.ChokuShikyuhinHiKounyuLabelEx1.Text = "円"
        '
        'ChokuShikyuhinHiLabelEx1
        '
        Me.ChokuShikyuhinHiLabelEx1.AutoSize = True
        Me.ChokuShikyuhinHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.ChokuShikyuhinHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChokuShikyuhinHiLabelEx1.Location = New System.Drawing.Point(387, 204)
        Me.ChokuShikyuhinHiLabelEx1.Name = "ChokuShikyuhinHiLabelEx1"
        Me.ChokuShikyuhinHiLabelEx1.Size = New System.Drawing.Size(29, 20)
        Me.ChokuShikyuhinHiLabelEx1.TabIndex = 29
        Me.ChokuShikyuhinHiLabelEx1.Text = "円"
        '
        'ChokuMushoKashiKikaiHyoukaLabelEx1
        '
        Me.ChokuMushoKashiKikaiHyoukaLabelEx1.AutoSize = True
        Me.ChokuMushoKashiKikaiHyoukaLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.ChokuMushoKashiKikaiHyoukaLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChokuMushoKashiKikaiHyoukaLabelEx1.Location = New System.Drawing.Point(387, 178)
        Me.ChokuMushoKashiKikaiHyoukaLabelEx1.Name = "ChokuMushoKashiKikaiHyoukaLabelEx1"
        Me.ChokuMushoKashiKikaiHyoukaLabelEx1.Size = New System.Drawing.Size(29, 20)
        Me.ChokuMushoKashiKikaiHyoukaLabelEx1.TabIndex = 28
        Me.ChokuMushoKashiKikaiHyoukaLabelEx1.Text = "円"
        '
        'ChokuKanzaiHiLabelEx1
        '
        Me.ChokuKanzaiHiLabelEx1.AutoSize = True
        Me.ChokuKanzaiHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.ChokuKanzaiHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChokuKanzaiHiLabelEx1.Location = New System.Drawing.Point(387, 152)
        Me.ChokuKanzaiHiLabelEx1.Name = "ChokuKanzaiHiLabelEx1"
        Me.ChokuKanzaiHiLabelEx1.Size = New System.Drawing.Size(29, 20)
        Me.ChokuKanzaiHiLabelEx1.TabIndex = 27
        Me.ChokuKanzaiHiLabelEx1.Text = "円"
        '
        'ChokuKeihiGaiLabelEx11
        '
        Me.ChokuKeihiGaiLabelEx11.AutoSize = True
        Me.ChokuKeihiGaiLabelEx11.BackColor = System.Drawing.SystemColors.Control
        Me.ChokuKeihiGaiLabelEx11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChokuKeihiGaiLabelEx11.Location = New System.Drawing.Point(387, 126)
        Me.ChokuKeihiGaiLabelEx11.Name = "ChokuKeihiGaiLabelEx11"
        Me.ChokuKeihiGaiLabelEx11.Size = New System.Drawing.Size(29, 20)
        Me.ChokuKeihiGaiLabelEx11.TabIndex = 26
        Me.ChokuKeihiGaiLabelEx11.Text = "円"
        '
        'ChokuKyotuGenbaGaiLabelEx1
        '
        Me.ChokuKyotuGenbaGaiLabelEx1.AutoSize = True
        Me.ChokuKyotuGenbaGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.ChokuKyotuGenbaGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChokuKyotuGenbaGaiLabelEx1.Location = New System.Drawing.Point(387, 100)
        Me.ChokuKyotuGenbaGaiLabelEx1.Name = "ChokuKyotuGenbaGaiLabelEx1"
        Me.ChokuKyotuGenbaGaiLabelEx1.Size = New System.Drawing.Size(29, 20)
        Me.ChokuKyotuGenbaGaiLabelEx1.TabIndex = 25
        Me.ChokuKyotuGenbaGaiLabelEx1.Text = "円"
        '
        'ChokuKyotuKasetuGaiLabelEx1
        '
        Me.ChokuKyotuKasetuGaiLabelEx1.AutoSize = True
        Me.ChokuKyotuKasetuGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.ChokuKyotuKasetuGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChokuKyotuKasetuGaiLabelEx1.Location = New System.Drawing.Point(387, 74)
        Me.ChokuKyotuKasetuGaiLabelEx1.Name = "ChokuKyotuKasetuGaiLabelEx1"
        Me.ChokuKyotuKasetuGaiLabelEx1.Size = New System.Drawing.Size(29, 20)
        Me.ChokuKyotuKasetuGaiLabelEx1.TabIndex = 24
        Me.ChokuKyotuKasetuGaiLabelEx1.Text = "円"
        '
        'ChokuShobunLabelEx1
        '
        Me.ChokuShobunLabelEx1.AutoSize = True
        Me.ChokuShobunLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.ChokuShobunLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChokuShobunLabelEx1.Location = New System.Drawing.Point(387, 48)
        Me.ChokuShobunLabelEx1.Name = "ChokuShobunLabelEx1"
        Me.ChokuShobunLabelEx1.Size = New System.Drawing.Size(29, 20)
        Me.ChokuShobunLabelEx1.TabIndex = 23
        Me.ChokuShobunLabelEx1.Text = "円"
        '
        'ChokuKouHiLabelEx1
        '
        Me.ChokuKouHiLabelEx1.AutoSize = True
        Me.ChokuKouHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.ChokuKouHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChokuKouHiLabelEx1.Location = New System.Drawing.Point(387, 22)
        Me.ChokuKouHiLabelEx1.Name = "ChokuKouHiLabelEx1"
        Me.ChokuKouHiLabelEx1.Size = New System.Drawing.Size(29, 20)
        Me.ChokuKouHiLabelEx1.TabIndex = 22
        Me.ChokuKouHiLabelEx1.Text = "円"
        '
        'ChokuShikyuhinHiKanzaiTextBoxEx
        '
        Me.ChokuShikyuhinHiKanzaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.ChokuShikyuhinHiKanzaiTextBoxEx.CallNameLinkingLabel = "ChokuShikyuhinHiKanzaiLabelEx"
        Me.ChokuShikyuhinHiKanzaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Ymd
        Me.ChokuShikyuhinHiKanzaiTextBoxEx.DefaultValue = "0"
        Me.ChokuShikyuhinHiKanzaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChokuShikyuhinHiKanzaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Net
        Me.ChokuShikyuhinHiKanzaiTextBoxEx.Location = New System.Drawing.Point(236, 279)
        Me.ChokuShikyuhinHiKanzaiTextBoxEx.MaxLength = 12
        Me.ChokuShikyuhinHiKanzaiTextBoxEx.Name = "ChokuShikyuhinHiKanzaiTextBoxEx"
        Me.ChokuShikyuhinHiKanzaiTextBoxEx.Size = New System.Drawing.Size(145, 27)
        Me.ChokuShikyuhinHiKanzaiTextBoxEx.TabIndex = 21
        Me.ChokuShikyuhinHiKanzaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ChokuShikyuhinHiKanzaiTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.ThousandSegregation
        '
        'ChokuShikyuhinHiKounyuTextBoxEx
        '
        Me.ChokuShikyuhinHiKounyuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.ChokuShikyuhinHiKounyuTextBoxEx.CallNameLinkingLabel = "ChokuShikyuhinHiKounyuLabelEx"
        Me.ChokuShikyuhinHiKounyuTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Ymd
        Me.ChokuShikyuhinHiKounyuTextBoxEx.DefaultValue = "0"
        Me.ChokuShikyuhinHiKounyuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChokuShikyuhinHiKounyuTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Net
        Me.ChokuShikyuhinHiKounyuTextBoxEx.Location = New System.Drawing.Point(236, 253)
        Me.ChokuShikyuhinHiKounyuTextBoxEx.MaxLength = 12
        Me.ChokuShikyuhinHiKounyuTextBoxEx.Name = "ChokuShikyuhinHiKounyuTextBoxEx"
        Me.ChokuShikyuhinHiKounyuTextBoxEx.Size = New System.Drawing.Size(145, 27)
        Me.ChokuShikyuhinHiKounyuTextBoxEx.TabIndex = 20
        Me.ChokuShikyuhinHiKounyuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ChokuShikyuhinHiKounyuTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.ThousandSegregation
        '
        'ChokuShikyuhinHiTextBoxEx
        '
        Me.ChokuShikyuhinHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.ChokuShikyuhinHiTextBoxEx.CallNameLinkingLabel = "ChokuShikyuhinHiLabelEx"
        Me.ChokuShikyuhinHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Ymd
        Me.ChokuShikyuhinHiTextBoxEx.DefaultValue = "0"
        Me.ChokuShikyuhinHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChokuShikyuhinHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Net
        Me.ChokuShikyuhinHiTextBoxEx.Location = New System.Drawing.Point(236, 227)
        Me.ChokuShikyuhinHiTextBoxEx.MaxLength = 12
        Me.ChokuShikyuhinHiTextBoxEx.Name = "ChokuShikyuhinHiTextBoxEx"
        Me.ChokuShikyuhinHiTextBoxEx.Size = New System.Drawing.Size(145, 27)
        Me.ChokuShikyuhinHiTextBoxEx.TabIndex = 19
        Me.ChokuShikyuhinHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ChokuShikyuhinHiTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.ThousandSegregation
        '
        'ChokuMushoKashiKikaiHyoukaTextBoxEx
        '
        Me.ChokuMushoKashiKikaiHyoukaTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.ChokuMushoKashiKikaiHyoukaTextBoxEx.CallNameLinkingLabel = "ChokuMushoKashiKikaiHyoukaLabelEx"
        Me.ChokuMushoKashiKikaiHyoukaTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Ymd
        Me.ChokuMushoKashiKikaiHyoukaTextBoxEx.DefaultValue = "0"
        Me.ChokuMushoKashiKikaiHyoukaTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChokuMushoKashiKikaiHyoukaTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Net
        Me.ChokuMushoKashiKikaiHyoukaTextBoxEx.Location = New System.Drawing.Point(236, 201)
        Me.ChokuMushoKashiKikaiHyoukaTextBoxEx.MaxLength = 12
        Me.ChokuMushoKashiKikaiHyoukaTextBoxEx.Name = "ChokuMushoKashiKikaiHyoukaTextBoxEx"
        Me.ChokuMushoKashiKikaiHyoukaTextBoxEx.Size = New System.Drawing.Size(145, 27)
        Me.ChokuMushoKashiKikaiHyoukaTextBoxEx.TabIndex = 18
        Me.ChokuMushoKashiKikaiHyoukaTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ChokuMushoKashiKikaiHyoukaTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.ThousandSegregation
        '
        'ChokuKanzaiHiTextBoxEx
        '
        Me.ChokuKanzaiHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.ChokuKanzaiHiTextBoxEx.CallNameLinkingLabel = "ChokuKanzaiHiLabelEx"
        Me.ChokuKanzaiHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Ymd
        Me.ChokuKanzaiHiTextBoxEx.DefaultValue = "0"
        Me.ChokuKanzaiHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChokuKanzaiHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Net
        Me.ChokuKanzaiHiTextBoxEx.Location = New System.Drawing.Point(236, 175)
        Me.ChokuKanzaiHiTextBoxEx.MaxLength = 12
        Me.ChokuKanzaiHiTextBoxEx.Name = "ChokuKanzaiHiTextBoxEx"
        Me.ChokuKanzaiHiTextBoxEx.Size = New System.Drawing.Size(145, 27)
        Me.ChokuKanzaiHiTextBoxEx.TabIndex = 17
        Me.ChokuKanzaiHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ChokuKanzaiHiTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.ThousandSegregation
        '
        'ChokuKeihiGaiTextBoxEx
        '
        Me.ChokuKeihiGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.ChokuKeihiGaiTextBoxEx.CallNameLinkingLabel = "ChokuKeihiGaiLabelEx"
        Me.ChokuKeihiGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Ymd
        Me.ChokuKeihiGaiTextBoxEx.DefaultValue = "0"
        Me.ChokuKeihiGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChokuKeihiGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Net
        Me.ChokuKeihiGaiTextBoxEx.Location = New System.Drawing.Point(236, 149)
        Me.ChokuKeihiGaiTextBoxEx.MaxLength = 12
        Me.ChokuKeihiGaiTextBoxEx.Name = "ChokuKeihiGaiTextBoxEx"
        Me.ChokuKeihiGaiTextBoxEx.Size = New System.Drawing.Size(145, 27)
        Me.ChokuKeihiGaiTextBoxEx.TabIndex = 16
        Me.ChokuKeihiGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ChokuKeihiGaiTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.ThousandSegregation
        '
        'ChokuKyotuGenbaGaiTextBoxEx
        '
        Me.ChokuKyotuGenbaGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.ChokuKyotuGenbaGaiTextBoxEx.CallNameLinkingLabel = "ChokuKyotuGenbaGaiLabelEx"
        Me.ChokuKyotuGenbaGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Ymd
        Me.ChokuKyotuGenbaGaiTextBoxEx.DefaultValue = "0"
        Me.ChokuKyotuGenbaGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChokuKyotuGenbaGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Net
        Me.ChokuKyotuGenbaGaiTextBoxEx.Location = New System.Drawing.Point(236, 97)
        Me.ChokuKyotuGenbaGaiTextBoxEx.MaxLength = 12
        Me.ChokuKyotuGenbaGaiTextBoxEx.Name = "ChokuKyotuGenbaGaiTextBoxEx"
        Me.ChokuKyotuGenbaGaiTextBoxEx.Size = New System.Drawing.Size(145, 27)
        Me.ChokuKyotuGenbaGaiTextBoxEx.TabIndex = 14
        Me.ChokuKyotuGenbaGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ChokuKyotuGenbaGaiTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.ThousandSegregation
        '
        'ChokuKyotuKasetuGaiTextBoxEx
        '
        Me.ChokuKyotuKasetuGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.ChokuKyotuKasetuGaiTextBoxEx.CallNameLinkingLabel = "ChokuKyotuKasetuGaiLabelEx"
        Me.ChokuKyotuKasetuGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Ymd
        Me.ChokuKyotuKasetuGaiTextBoxEx.DefaultValue = "0"
        Me.ChokuKyotuKasetuGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChokuKyotuKasetuGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Net
        Me.ChokuKyotuKasetuGaiTextBoxEx.Location = New System.Drawing.Point(236, 71)
        Me.ChokuKyotuKasetuGaiTextBoxEx.MaxLength = 12
        Me.ChokuKyotuKasetuGaiTextBoxEx.Name = "ChokuKyotuKasetuGaiTextBoxEx"
        Me.ChokuKyotuKasetuGaiTextBoxEx.Size = New System.Drawing.Size(145, 27)
        Me.ChokuKyotuKasetuGaiTextBoxEx.TabIndex = 13
        Me.ChokuKyotuKasetuGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ChokuKyotuKasetuGaiTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.ThousandSegregation
        '
        'ChokuShobunTextBoxEx
        '
        Me.ChokuShobunTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.ChokuShobunTextBoxEx.CallNameLinkingLabel = "ChokuShobunLabelEx"
        Me.ChokuShobunTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Ymd
        Me.ChokuShobunTextBoxEx.DefaultValue = "0"
        Me.ChokuShobunTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChokuShobunTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Net
        Me.ChokuShobunTextBoxEx.Location = New System.Drawing.Point(236, 45)
        Me.ChokuShobunTextBoxEx.MaxLength = 12
        Me.ChokuShobunTextBoxEx.Name = "ChokuShobunTextBoxEx"
        Me.ChokuShobunTextBoxEx.Size = New System.Drawing.Size(145, 27)
        Me.ChokuShobunTextBoxEx.TabIndex = 12
        Me.ChokuShobunTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ChokuShobunTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.ThousandSegregation
        '
        'ChokuKouHiTextBoxEx
        '
        Me.ChokuKouHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.ChokuKouHiTextBoxEx.CallNameLinkingLabel = "ChokuKouHiLabelEx"
        Me.ChokuKouHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Ymd
        Me.ChokuKouHiTextBoxEx.DefaultValue = "0"
        Me.ChokuKouHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ChokuKouHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Net
        Me.ChokuKouHiTextBoxEx.Location = New System.Drawing.Point(236, 19)
        Me.ChokuKouHiTextBoxEx.MaxLength = 12
        Me.ChokuKouHiTextBoxEx.Name = "ChokuKouHiTextBoxEx"
        Me.ChokuKouHiTextBoxEx.Size = New System.Drawing.Size(145, 27)
        Me.ChokuKouHiTextBoxEx.TabIndex = 11
        Me.ChokuKouHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ChokuKouHiTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.ThousandSegregation
        '
        'ChokuShikyuhinHiKanzaiLabelEx
        '
        Me.ChokuShikyuhinHiKanzaiLabelEx.AutoSize = True
        Me.ChokuShikyuhinHiKanzaiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.ChokuShikyuhinHiKanzaiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChokuShikyuhinHiKanzaiLabelEx.Location = New System.Drawing.Point(20, 282)
        Me.ChokuShikyuhinHiKanzaiLabelEx.Name = "ChokuShikyuhinHiKanzaiLabelEx"
        Me.ChokuShikyuhinHiKanzaiLabelEx.Size = New System.Drawing.Size(169, 20)
        Me.ChokuShikyuhinHiKanzaiLabelEx.TabIndex = 10
        Me.ChokuShikyuhinHiKanzaiLabelEx.Text = "支給品費(管材費)"
        '
        'ChokuShikyuhinHiKounyuLabelEx
        '
        Me.ChokuShikyuhinHiKounyuLabelEx.AutoSize = True
        Me.ChokuShikyuhinHiKounyuLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.ChokuShikyuhinHiKounyuLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChokuShikyuhinHiKounyuLabelEx.Location = New System.Drawing.Point(20, 256)
        Me.ChokuShikyuhinHiKounyuLabelEx.Name = "ChokuShikyuhinHiKounyuLabelEx"
        Me.ChokuShikyuhinHiKounyuLabelEx.Size = New System.Drawing.Size(299, 20)
        Me.ChokuShikyuhinHiKounyuLabelEx.TabIndex = 9
        Me.ChokuShikyuhinHiKounyuLabelEx.Text = "支給品費(桁等購入費・光ｹｰﾌﾞﾙ)"
        '
        'ChokuShikyuhinHiLabelEx
        '
        Me.ChokuShikyuhinHiLabelEx.AutoSize = True
        Me.ChokuShikyuhinHiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.ChokuShikyuhinHiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChokuShikyuhinHiLabelEx.Location = New System.Drawing.Point(20, 230)
        Me.ChokuShikyuhinHiLabelEx.Name = "ChokuShikyuhinHiLabelEx"
        Me.ChokuShikyuhinHiLabelEx.Size = New System.Drawing.Size(89, 20)
        Me.ChokuShikyuhinHiLabelEx.TabIndex = 8
        Me.ChokuShikyuhinHiLabelEx.Text = "支給品費"
        '
        'ChokuMushoKashiKikaiHyoukaLabelEx
        '
        Me.ChokuMushoKashiKikaiHyoukaLabelEx.AutoSize = True
        Me.ChokuMushoKashiKikaiHyoukaLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.ChokuMushoKashiKikaiHyoukaLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChokuMushoKashiKikaiHyoukaLabelEx.Location = New System.Drawing.Point(19, 204)
        Me.ChokuMushoKashiKikaiHyoukaLabelEx.Name = "ChokuMushoKashiKikaiHyoukaLabelEx"
        Me.ChokuMushoKashiKikaiHyoukaLabelEx.Size = New System.Drawing.Size(189, 20)
        Me.ChokuMushoKashiKikaiHyoukaLabelEx.TabIndex = 7
        Me.ChokuMushoKashiKikaiHyoukaLabelEx.Text = "無償貸付機械評価額"
        '
        'ChokuKanzaiHiLabelEx
        '
        Me.ChokuKanzaiHiLabelEx.AutoSize = True
        Me.ChokuKanzaiHiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.ChokuKanzaiHiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChokuKanzaiHiLabelEx.Location = New System.Drawing.Point(20, 178)
        Me.ChokuKanzaiHiLabelEx.Name = "ChokuKanzaiHiLabelEx"
        Me.ChokuKanzaiHiLabelEx.Size = New System.Drawing.Size(69, 20)
        Me.ChokuKanzaiHiLabelEx.TabIndex = 6
        Me.ChokuKanzaiHiLabelEx.Text = "管材費"
        '
        'ChokuKeihiGaiLabelEx
        '
        Me.ChokuKeihiGaiLabelEx.AutoSize = True
        Me.ChokuKeihiGaiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.ChokuKeihiGaiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChokuKeihiGaiLabelEx.Location = New System.Drawing.Point(20, 152)
        Me.ChokuKeihiGaiLabelEx.Name = "ChokuKeihiGaiLabelEx"
        Me.ChokuKeihiGaiLabelEx.Size = New System.Drawing.Size(109, 20)
        Me.ChokuKeihiGaiLabelEx.TabIndex = 5
        Me.ChokuKeihiGaiLabelEx.Text = "経費対象外"
        '
        'ChokuKyotuGenbaGaiLabelEx
        '
        Me.ChokuKyotuGenbaGaiLabelEx.AutoSize = True
        Me.ChokuKyotuGenbaGaiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.ChokuKyotuGenbaGaiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChokuKyotuGenbaGaiLabelEx.Location = New System.Drawing.Point(19, 100)
        Me.ChokuKyotuGenbaGaiLabelEx.Name = "ChokuKyotuGenbaGaiLabelEx"
        Me.ChokuKyotuGenbaGaiLabelEx.Size = New System.Drawing.Size(269, 20)
        Me.ChokuKyotuGenbaGaiLabelEx.TabIndex = 3
        Me.ChokuKyotuGenbaGaiLabelEx.Text = "共通仮設・現場管理費対象外"
        '
        'ChokuKyotuKasetuGaiLabelEx
        '
        Me.ChokuKyotuKasetuGaiLabelEx.AutoSize = True
        Me.ChokuKyotuKasetuGaiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.ChokuKyotuKasetuGaiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChokuKyotuKasetuGaiLabelEx.Location = New System.Drawing.Point(20, 74)
        Me.ChokuKyotuKasetuGaiLabelEx.Name = "ChokuKyotuKasetuGaiLabelEx"
        Me.ChokuKyotuKasetuGaiLabelEx.Size = New System.Drawing.Size(169, 20)
        Me.ChokuKyotuKasetuGaiLabelEx.TabIndex = 2
        Me.ChokuKyotuKasetuGaiLabelEx.Text = "共通仮設費対象外"
        '
        'ChokuShobunLabelEx
        '
        Me.ChokuShobunLabelEx.AutoSize = True
        Me.ChokuShobunLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.ChokuShobunLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChokuShobunLabelEx.Location = New System.Drawing.Point(20, 48)
        Me.ChokuShobunLabelEx.Name = "ChokuShobunLabelEx"
        Me.ChokuShobunLabelEx.Size = New System.Drawing.Size(69, 20)
        Me.ChokuShobunLabelEx.TabIndex = 1
        Me.ChokuShobunLabelEx.Text = "処分費"
        '
        'ChokuKouHiLabelEx
        '
        Me.ChokuKouHiLabelEx.AutoSize = True
        Me.ChokuKouHiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.ChokuKouHiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChokuKouHiLabelEx.Location = New System.Drawing.Point(20, 22)
        Me.ChokuKouHiLabelEx.Name = "ChokuKouHiLabelEx"
        Me.ChokuKouHiLabelEx.Size = New System.Drawing.Size(109, 20)
        Me.ChokuKouHiLabelEx.TabIndex = 0
        Me.ChokuKouHiLabelEx.Text = "全体直工費"
        '
        'ImageUpLabelEx
        '
        Me.ImageUpLabelEx.AutoSize = True
        Me.ImageUpLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.ImageUpLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ImageUpLabelEx.Location = New System.Drawing.Point(28, 56)
        Me.ImageUpLabelEx.Name = "ImageUpLabelEx"
        Me.ImageUpLabelEx.Size = New System.Drawing.Size(149, 20)
        Me.ImageUpLabelEx.TabIndex = 2
        Me.ImageUpLabelEx.Text = "現場環境改善費"
        '
        'AreaCorrectionLabelEx
        '
        Me.AreaCorrectionLabelEx.AutoSize = True
        Me.AreaCorrectionLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.AreaCorrectionLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AreaCorrectionLabelEx.Location = New System.Drawing.Point(28, 34)
        Me.AreaCorrectionLabelEx.Name = "AreaCorrectionLabelEx"
        Me.AreaCorrectionLabelEx.Size = New System.Drawing.Size(89, 20)
        Me.AreaCorrectionLabelEx.TabIndex = 1
        Me.AreaCorrectionLabelEx.Text = "地区補正"
        '
        'KosyuLabelEx
        '
        Me.KosyuLabelEx.AutoSize = True
        Me.KosyuLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KosyuLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KosyuLabelEx.Location = New System.Drawing.Point(28, 12)
        Me.KosyuLabelEx.Name = "KosyuLabelEx"
        Me.KosyuLabelEx.Size = New System.Drawing.Size(69, 20)
        Me.KosyuLabelEx.TabIndex = 0
        Me.KosyuLabelEx.Text = "工種名"
        '
        'PrintGroupBox
        '
        Me.PrintGroupBox.Controls.Add(Me.TypeOfWorkComboBoxEx)
        Me.PrintGroupBox.Controls.Add(Me.TypeOfWorkLabelEx)
        Me.PrintGroupBox.Controls.Add(Me.NyusatuYMDDateTimePickerEx)
        Me.PrintGroupBox.Controls.Add(Me.NyusatuYMDLabelEx)
        Me.PrintGroupBox.Controls.Add(Me.DaihyoKatagakiComboBoxEx)
        Me.PrintGroupBox.Controls.Add(Me.FormatPanel)
        Me.PrintGroupBox.Controls.Add(Me.DispKuraiComboBoxEx)
        Me.PrintGroupBox.Controls.Add(Me.TankaRateTextBoxEx)
        Me.PrintGroupBox.Controls.Add(Me.OwnerNameTextBoxEx)
        Me.PrintGroupBox.Controls.Add(Me.TraderAdrsTextBoxEx)
        Me.PrintGroupBox.Controls.Add(Me.TraderNameTextBoxEx)
        Me.PrintGroupBox.Controls.Add(Me.DispKuraiLabelEx)
        Me.PrintGroupBox.Controls.Add(Me.TankaRateLabelEx)
        Me.PrintGroupBox.Controls.Add(Me.OwnerNameLabelEx)
        Me.PrintGroupBox.Controls.Add(Me.TraderAdrsLabelEx)
        Me.PrintGroupBox.Controls.Add(Me.TraderNameLabelEx)
        Me.PrintGroupBox.Controls.Add(Me.KeisyoComboBoxEx)
        Me.PrintGroupBox.Controls.Add(Me.Atena1ComboBoxEx)
        Me.PrintGroupBox.Controls.Add(Me.Atena0ComboBoxEx)
        Me.PrintGroupBox.Controls.Add(Me.Atena1LabelEx)
        Me.PrintGroupBox.Controls.Add(Me.Atena0LabelEx)
        Me.PrintGroupBox.Controls.Add(Me.FormatLabelEx)
        Me.PrintGroupBox.Location = New System.Drawing.Point(457, 183)
        Me.PrintGroupBox.Name = "PrintGroupBox"
        Me.PrintGroupBox.Size = New System.Drawing.Size(739, 243)
        Me.PrintGroupBox.TabIndex = 3
        Me.PrintGroupBox.TabStop = False
        Me.PrintGroupBox.Text = "印刷内容"
        '
        'TypeOfWorkComboBoxEx
        '
        Me.TypeOfWorkComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.TypeOfWorkComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TypeOfWorkComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TypeOfWorkComboBoxEx.FormattingEnabled = True
        Me.TypeOfWorkComboBoxEx.Items.AddRange(New Object() {"1円"})
        Me.TypeOfWorkComboBoxEx.Location = New System.Drawing.Point(628, 208)
        Me.TypeOfWorkComboBoxEx.Name = "TypeOfWorkComboBoxEx"
        Me.TypeOfWorkComboBoxEx.Size = New System.Drawing.Size(83, 28)
        Me.TypeOfWorkComboBoxEx.TabIndex = 27
        '
        'TypeOfWorkLabelEx
        '
        Me.TypeOfWorkLabelEx.AutoSize = True
        Me.TypeOfWorkLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.TypeOfWorkLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TypeOfWorkLabelEx.Location = New System.Drawing.Point(573, 212)
        Me.TypeOfWorkLabelEx.Name = "TypeOfWorkLabelEx"
        Me.TypeOfWorkLabelEx.Size = New System.Drawing.Size(69, 20)
        Me.TypeOfWorkLabelEx.TabIndex = 26
        Me.TypeOfWorkLabelEx.Text = "工種数"
        '
        'NyusatuYMDDateTimePickerEx
        '
        Me.NyusatuYMDDateTimePickerEx.BackColor = System.Drawing.SystemColors.Window
        Me.NyusatuYMDDateTimePickerEx.CallNameLinkingLabel = "NyusatuYMDLabelEx"
        Me.NyusatuYMDDateTimePickerEx.ClearTargetFlag = True
        Me.NyusatuYMDDateTimePickerEx.CustomFormat = ""
        Me.NyusatuYMDDateTimePickerEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NyusatuYMDDateTimePickerEx.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.NyusatuYMDDateTimePickerEx.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.NyusatuYMDDateTimePickerEx.Location = New System.Drawing.Point(141, 50)
        Me.NyusatuYMDDateTimePickerEx.Name = "NyusatuYMDDateTimePickerEx"
        Me.NyusatuYMDDateTimePickerEx.Size = New System.Drawing.Size(211, 27)
        Me.NyusatuYMDDateTimePickerEx.TabIndex = 25
        '
        'NyusatuYMDLabelEx
        '
        Me.NyusatuYMDLabelEx.AutoSize = True
        Me.NyusatuYMDLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.NyusatuYMDLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NyusatuYMDLabelEx.Location = New System.Drawing.Point(28, 51)
        Me.NyusatuYMDLabelEx.Name = "NyusatuYMDLabelEx"
        Me.NyusatuYMDLabelEx.Size = New System.Drawing.Size(109, 20)
        Me.NyusatuYMDLabelEx.TabIndex = 0
        Me.NyusatuYMDLabelEx.Text = "入札年月日"
        '
        'DaihyoKatagakiComboBoxEx
        '
        Me.DaihyoKatagakiComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.DaihyoKatagakiComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DaihyoKatagakiComboBoxEx.FormattingEnabled = True
        Me.DaihyoKatagakiComboBoxEx.Items.AddRange(New Object() {"0:当初", "1:変更"})
        Me.DaihyoKatagakiComboBoxEx.Location = New System.Drawing.Point(141, 182)
        Me.DaihyoKatagakiComboBoxEx.Name = "DaihyoKatagakiComboBoxEx"
        Me.DaihyoKatagakiComboBoxEx.Size = New System.Drawing.Size(176, 28)
        Me.DaihyoKatagakiComboBoxEx.TabIndex = 19
        '
        'FormatPanel
        '
        Me.FormatPanel.Controls.Add(Me.FormatRadioButtonEx1)
        Me.FormatPanel.Controls.Add(Me.FormatRadioButtonEx2)
        Me.FormatPanel.Location = New System.Drawing.Point(141, 13)
        Me.FormatPanel.Name = "FormatPanel"
        Me.FormatPanel.Size = New System.Drawing.Size(370, 30)
        Me.FormatPanel.TabIndex = 7
        '
        'FormatRadioButtonEx1
        '
        Me.FormatRadioButtonEx1.AutoSize = True
        Me.FormatRadioButtonEx1.BackColor = System.Drawing.SystemColors.Control
        Me.FormatRadioButtonEx1.ButtonSelectionColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.FormatRadioButtonEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FormatRadioButtonEx1.Location = New System.Drawing.Point(3, 7)
        Me.FormatRadioButtonEx1.Name = "FormatRadioButtonEx1"
        Me.FormatRadioButtonEx1.Size = New System.Drawing.Size(114, 24)
        Me.FormatRadioButtonEx1.TabIndex = 0
        Me.FormatRadioButtonEx1.TabStop = True
        Me.FormatRadioButtonEx1.Text = "詳細印刷"
        '
        'FormatRadioButtonEx2
        '
        Me.FormatRadioButtonEx2.AutoSize = True
        Me.FormatRadioButtonEx2.BackColor = System.Drawing.SystemColors.Control
        Me.FormatRadioButtonEx2.ButtonSelectionColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.FormatRadioButtonEx2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FormatRadioButtonEx2.Location = New System.Drawing.Point(109, 7)
        Me.FormatRadioButtonEx2.Name = "FormatRadioButtonEx2"
        Me.FormatRadioButtonEx2.Size = New System.Drawing.Size(234, 24)
        Me.FormatRadioButtonEx2.TabIndex = 1
        Me.FormatRadioButtonEx2.TabStop = True
        Me.FormatRadioButtonEx2.Text = "総括表印刷（提出用）"
        '
        'DispKuraiComboBoxEx
        '
        Me.DispKuraiComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.DispKuraiComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DispKuraiComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DispKuraiComboBoxEx.FormattingEnabled = True
        Me.DispKuraiComboBoxEx.Items.AddRange(New Object() {"1円"})
        Me.DispKuraiComboBoxEx.Location = New System.Drawing.Point(446, 208)
        Me.DispKuraiComboBoxEx.Name = "DispKuraiComboBoxEx"
        Me.DispKuraiComboBoxEx.Size = New System.Drawing.Size(121, 28)
        Me.DispKuraiComboBoxEx.TabIndex = 24
        '
        'TankaRateTextBoxEx
        '
        Me.TankaRateTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.TankaRateTextBoxEx.CallNameLinkingLabel = "TankaRateLabelEx"
        Me.TankaRateTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Ymd
        Me.TankaRateTextBoxEx.DecimalPlacesDigits = 3
        Me.TankaRateTextBoxEx.DefaultValue = "1.0"
        Me.TankaRateTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TankaRateTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Numeric
        Me.TankaRateTextBoxEx.IntegerPartDigits = 1
        Me.TankaRateTextBoxEx.Location = New System.Drawing.Point(141, 209)
        Me.TankaRateTextBoxEx.Name = "TankaRateTextBoxEx"
        Me.TankaRateTextBoxEx.Required = True
        Me.TankaRateTextBoxEx.Size = New System.Drawing.Size(176, 27)
        Me.TankaRateTextBoxEx.TabIndex = 22
        Me.TankaRateTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TankaRateTextBoxEx.Visible = False
        '
        'OwnerNameTextBoxEx
        '
        Me.OwnerNameTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.OwnerNameTextBoxEx.FieldName = "representative"
        Me.OwnerNameTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OwnerNameTextBoxEx.Location = New System.Drawing.Point(338, 183)
        Me.OwnerNameTextBoxEx.MaxLength = 32
        Me.OwnerNameTextBoxEx.Name = "OwnerNameTextBoxEx"
        Me.OwnerNameTextBoxEx.Size = New System.Drawing.Size(303, 27)
        Me.OwnerNameTextBoxEx.TabIndex = 21
        '
        'TraderAdrsTextBoxEx
        '
        Me.TraderAdrsTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.TraderAdrsTextBoxEx.FieldName = "address"
        Me.TraderAdrsTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TraderAdrsTextBoxEx.Location = New System.Drawing.Point(141, 156)
        Me.TraderAdrsTextBoxEx.MaxLength = 128
        Me.TraderAdrsTextBoxEx.Name = "TraderAdrsTextBoxEx"
        Me.TraderAdrsTextBoxEx.Size = New System.Drawing.Size(500, 27)
        Me.TraderAdrsTextBoxEx.TabIndex = 18
        '
        'TraderNameTextBoxEx
        '
        Me.TraderNameTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.TraderNameTextBoxEx.FieldName = "contract_name"
        Me.TraderNameTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TraderNameTextBoxEx.Location = New System.Drawing.Point(141, 130)
        Me.TraderNameTextBoxEx.MaxLength = 64
        Me.TraderNameTextBoxEx.Name = "TraderNameTextBoxEx"
        Me.TraderNameTextBoxEx.Size = New System.Drawing.Size(500, 27)
        Me.TraderNameTextBoxEx.TabIndex = 17
        '
        'DispKuraiLabelEx
        '
        Me.DispKuraiLabelEx.AutoSize = True
        Me.DispKuraiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.DispKuraiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DispKuraiLabelEx.Location = New System.Drawing.Point(335, 214)
        Me.DispKuraiLabelEx.Name = "DispKuraiLabelEx"
        Me.DispKuraiLabelEx.Size = New System.Drawing.Size(149, 20)
        Me.DispKuraiLabelEx.TabIndex = 23
        Me.DispKuraiLabelEx.Text = "入札金額表示位"
        '
        'TankaRateLabelEx
        '
        Me.TankaRateLabelEx.AutoSize = True
        Me.TankaRateLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.TankaRateLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TankaRateLabelEx.Location = New System.Drawing.Point(28, 213)
        Me.TankaRateLabelEx.Name = "TankaRateLabelEx"
        Me.TankaRateLabelEx.Size = New System.Drawing.Size(89, 20)
        Me.TankaRateLabelEx.TabIndex = 6
        Me.TankaRateLabelEx.Text = "単価比率"
        Me.TankaRateLabelEx.Visible = False
        '
        'OwnerNameLabelEx
        '
        Me.OwnerNameLabelEx.AutoSize = True
        Me.OwnerNameLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.OwnerNameLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OwnerNameLabelEx.Location = New System.Drawing.Point(28, 186)
        Me.OwnerNameLabelEx.Name = "OwnerNameLabelEx"
        Me.OwnerNameLabelEx.Size = New System.Drawing.Size(89, 20)
        Me.OwnerNameLabelEx.TabIndex = 5
        Me.OwnerNameLabelEx.Text = "代表者名"
        '
        'TraderAdrsLabelEx
        '
        Me.TraderAdrsLabelEx.AutoSize = True
        Me.TraderAdrsLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.TraderAdrsLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TraderAdrsLabelEx.Location = New System.Drawing.Point(28, 159)
        Me.TraderAdrsLabelEx.Name = "TraderAdrsLabelEx"
        Me.TraderAdrsLabelEx.Size = New System.Drawing.Size(89, 20)
        Me.TraderAdrsLabelEx.TabIndex = 4
        Me.TraderAdrsLabelEx.Text = "業者住所"
        '
        'TraderNameLabelEx
        '
        Me.TraderNameLabelEx.AutoSize = True
        Me.TraderNameLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.TraderNameLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TraderNameLabelEx.Location = New System.Drawing.Point(28, 132)
        Me.TraderNameLabelEx.Name = "TraderNameLabelEx"
        Me.TraderNameLabelEx.Size = New System.Drawing.Size(109, 20)
        Me.TraderNameLabelEx.TabIndex = 3
        Me.TraderNameLabelEx.Text = "打出業者名"
        '
        'KeisyoComboBoxEx
        '
        Me.KeisyoComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.KeisyoComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.KeisyoComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KeisyoComboBoxEx.FormattingEnabled = True
        Me.KeisyoComboBoxEx.Items.AddRange(New Object() {"殿"})
        Me.KeisyoComboBoxEx.Location = New System.Drawing.Point(520, 103)
        Me.KeisyoComboBoxEx.Name = "KeisyoComboBoxEx"
        Me.KeisyoComboBoxEx.Size = New System.Drawing.Size(121, 28)
        Me.KeisyoComboBoxEx.TabIndex = 16
        '
        'Atena1ComboBoxEx
        '
        Me.Atena1ComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.Atena1ComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Atena1ComboBoxEx.FormattingEnabled = True
        Me.Atena1ComboBoxEx.Items.AddRange(New Object() {"鹿児島県知事　山田　太郎"})
        Me.Atena1ComboBoxEx.Location = New System.Drawing.Point(141, 103)
        Me.Atena1ComboBoxEx.Name = "Atena1ComboBoxEx"
        Me.Atena1ComboBoxEx.Size = New System.Drawing.Size(370, 28)
        Me.Atena1ComboBoxEx.TabIndex = 15
        '
        'Atena0ComboBoxEx
        '
        Me.Atena0ComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.Atena0ComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Atena0ComboBoxEx.FormattingEnabled = True
        Me.Atena0ComboBoxEx.Items.AddRange(New Object() {"分任支出負担行為担当官　九州地方整備局"})
        Me.Atena0ComboBoxEx.Location = New System.Drawing.Point(141, 76)
        Me.Atena0ComboBoxEx.Name = "Atena0ComboBoxEx"
        Me.Atena0ComboBoxEx.Size = New System.Drawing.Size(370, 28)
        Me.Atena0ComboBoxEx.TabIndex = 14
        '
        'Atena1LabelEx
        '
        Me.Atena1LabelEx.AutoSize = True
        Me.Atena1LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Atena1LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Atena1LabelEx.Location = New System.Drawing.Point(28, 105)
        Me.Atena1LabelEx.Name = "Atena1LabelEx"
        Me.Atena1LabelEx.Size = New System.Drawing.Size(69, 20)
        Me.Atena1LabelEx.TabIndex = 2
        Me.Atena1LabelEx.Text = "宛名１"
        '
        'Atena0LabelEx
        '
        Me.Atena0LabelEx.AutoSize = True
        Me.Atena0LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Atena0LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Atena0LabelEx.Location = New System.Drawing.Point(28, 78)
        Me.Atena0LabelEx.Name = "Atena0LabelEx"
        Me.Atena0LabelEx.Size = New System.Drawing.Size(69, 20)
        Me.Atena0LabelEx.TabIndex = 1
        Me.Atena0LabelEx.Text = "宛名０"
        '
        'FormatLabelEx
        '
        Me.FormatLabelEx.AutoSize = True
        Me.FormatLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.FormatLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FormatLabelEx.Location = New System.Drawing.Point(28, 24)
        Me.FormatLabelEx.Name = "FormatLabelEx"
        Me.FormatLabelEx.Size = New System.Drawing.Size(49, 20)
        Me.FormatLabelEx.TabIndex = 0
        Me.FormatLabelEx.Text = "書式"
        '
        'KeihiHoseiGroupBox
        '
        Me.KeihiHoseiGroupBox.Controls.Add(Me.LabelEx3)
        Me.KeihiHoseiGroupBox.Controls.Add(Me.LabelEx2)
        Me.KeihiHoseiGroupBox.Controls.Add(Me.KeihiHoseiKojiPriceHenTextBoxEx)
        Me.KeihiHoseiGroupBox.Controls.Add(Me.KeihiHoseiIppanHenTextBoxEx)
        Me.KeihiHoseiGroupBox.Controls.Add(Me.KeihiHoseiKojiPriceTextBoxEx)
        Me.KeihiHoseiGroupBox.Controls.Add(Me.KeihiHoseiIppanTextBoxEx)
        Me.KeihiHoseiGroupBox.Controls.Add(Me.KeihiHoseiKojiPriceLabelEx)
        Me.KeihiHoseiGroupBox.Controls.Add(Me.KeihiHoseiIppanLabelEx)
        Me.KeihiHoseiGroupBox.Location = New System.Drawing.Point(457, 69)
        Me.KeihiHoseiGroupBox.Name = "KeihiHoseiGroupBox"
        Me.KeihiHoseiGroupBox.Size = New System.Drawing.Size(344, 93)
        Me.KeihiHoseiGroupBox.TabIndex = 1
        Me.KeihiHoseiGroupBox.TabStop = False
        Me.KeihiHoseiGroupBox.Text = "経費率補正"
        Me.KeihiHoseiGroupBox.Visible = False
        '
        'LabelEx3
        '
        Me.LabelEx3.AutoSize = True
        Me.LabelEx3.BackColor = System.Drawing.SystemColors.Control
        Me.LabelEx3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelEx3.Location = New System.Drawing.Point(254, 13)
        Me.LabelEx3.Name = "LabelEx3"
        Me.LabelEx3.Size = New System.Drawing.Size(49, 20)
        Me.LabelEx3.TabIndex = 3
        Me.LabelEx3.Text = "変更"
        '
        'LabelEx2
        '
        Me.LabelEx2.AutoSize = True
        Me.LabelEx2.BackColor = System.Drawing.SystemColors.Control
        Me.LabelEx2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelEx2.Location = New System.Drawing.Point(140, 13)
        Me.LabelEx2.Name = "LabelEx2"
        Me.LabelEx2.Size = New System.Drawing.Size(49, 20)
        Me.LabelEx2.TabIndex = 2
        Me.LabelEx2.Text = "当初"
        '
        'KeihiHoseiKojiPriceHenTextBoxEx
        '
        Me.KeihiHoseiKojiPriceHenTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.KeihiHoseiKojiPriceHenTextBoxEx.CallNameLinkingLabel = "KeihiHoseiKojiPriceLabelEx"
        Me.KeihiHoseiKojiPriceHenTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KeihiHoseiKojiPriceHenTextBoxEx.Location = New System.Drawing.Point(223, 64)
        Me.KeihiHoseiKojiPriceHenTextBoxEx.MaxLength = 15
        Me.KeihiHoseiKojiPriceHenTextBoxEx.Name = "KeihiHoseiKojiPriceHenTextBoxEx"
        Me.KeihiHoseiKojiPriceHenTextBoxEx.Size = New System.Drawing.Size(107, 27)
        Me.KeihiHoseiKojiPriceHenTextBoxEx.TabIndex = 7
        Me.KeihiHoseiKojiPriceHenTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'KeihiHoseiIppanHenTextBoxEx
        '
        Me.KeihiHoseiIppanHenTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.KeihiHoseiIppanHenTextBoxEx.CallNameLinkingLabel = "KeihiHoseiIppanLabelEx"
        Me.KeihiHoseiIppanHenTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KeihiHoseiIppanHenTextBoxEx.Location = New System.Drawing.Point(223, 34)
        Me.KeihiHoseiIppanHenTextBoxEx.MaxLength = 15
        Me.KeihiHoseiIppanHenTextBoxEx.Name = "KeihiHoseiIppanHenTextBoxEx"
        Me.KeihiHoseiIppanHenTextBoxEx.Size = New System.Drawing.Size(107, 27)
        Me.KeihiHoseiIppanHenTextBoxEx.TabIndex = 6
        Me.KeihiHoseiIppanHenTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'KeihiHoseiKojiPriceTextBoxEx
        '
        Me.KeihiHoseiKojiPriceTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.KeihiHoseiKojiPriceTextBoxEx.CallNameLinkingLabel = "KeihiHoseiKojiPriceLabelEx"
        Me.KeihiHoseiKojiPriceTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KeihiHoseiKojiPriceTextBoxEx.Location = New System.Drawing.Point(104, 64)
        Me.KeihiHoseiKojiPriceTextBoxEx.MaxLength = 15
        Me.KeihiHoseiKojiPriceTextBoxEx.Name = "KeihiHoseiKojiPriceTextBoxEx"
        Me.KeihiHoseiKojiPriceTextBoxEx.Size = New System.Drawing.Size(107, 27)
        Me.KeihiHoseiKojiPriceTextBoxEx.TabIndex = 5
        Me.KeihiHoseiKojiPriceTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'KeihiHoseiIppanTextBoxEx
        '
        Me.KeihiHoseiIppanTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.KeihiHoseiIppanTextBoxEx.CallNameLinkingLabel = "KeihiHoseiIppanLabelEx"
        Me.KeihiHoseiIppanTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KeihiHoseiIppanTextBoxEx.Location = New System.Drawing.Point(104, 34)
        Me.KeihiHoseiIppanTextBoxEx.MaxLength = 15
        Me.KeihiHoseiIppanTextBoxEx.Name = "KeihiHoseiIppanTextBoxEx"
        Me.KeihiHoseiIppanTextBoxEx.Size = New System.Drawing.Size(107, 27)
        Me.KeihiHoseiIppanTextBoxEx.TabIndex = 4
        Me.KeihiHoseiIppanTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'KeihiHoseiKojiPriceLabelEx
        '
        Me.KeihiHoseiKojiPriceLabelEx.AutoSize = True
        Me.KeihiHoseiKojiPriceLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KeihiHoseiKojiPriceLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KeihiHoseiKojiPriceLabelEx.Location = New System.Drawing.Point(29, 69)
        Me.KeihiHoseiKojiPriceLabelEx.Name = "KeihiHoseiKojiPriceLabelEx"
        Me.KeihiHoseiKojiPriceLabelEx.Size = New System.Drawing.Size(89, 20)
        Me.KeihiHoseiKojiPriceLabelEx.TabIndex = 1
        Me.KeihiHoseiKojiPriceLabelEx.Text = "工事価格"
        '
        'KeihiHoseiIppanLabelEx
        '
        Me.KeihiHoseiIppanLabelEx.AutoSize = True
        Me.KeihiHoseiIppanLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KeihiHoseiIppanLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KeihiHoseiIppanLabelEx.Location = New System.Drawing.Point(15, 39)
        Me.KeihiHoseiIppanLabelEx.Name = "KeihiHoseiIppanLabelEx"
        Me.KeihiHoseiIppanLabelEx.Size = New System.Drawing.Size(109, 20)
        Me.KeihiHoseiIppanLabelEx.TabIndex = 0
        Me.KeihiHoseiIppanLabelEx.Text = "一般管理費"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.KoukuDataGridViewEx)
        Me.TabPage2.Location = New System.Drawing.Point(4, 30)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1242, 437)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "1～10工区"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'KoukuDataGridViewEx
        '
        Me.KoukuDataGridViewEx.AllowUserToAddRows = False
        Me.KoukuDataGridViewEx.AllowUserToDeleteRows = False
        Me.KoukuDataGridViewEx.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KoukuDataGridViewEx.BackgroundColor = System.Drawing.SystemColors.AppWorkspace
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle16.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.KoukuDataGridViewEx.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle16
        Me.KoukuDataGridViewEx.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.KoukuDataGridViewEx.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Kouku1Column, Me.Kouku2Column, Me.Kouku3Column, Me.Kouku4Column, Me.Kouku5Column, Me.Kouku6Column, Me.Kouku7Column, Me.Kouku8Column, Me.Kouku9Column, Me.Kouku10Column})
        Me.KoukuDataGridViewEx.Location = New System.Drawing.Point(0, 0)
        Me.KoukuDataGridViewEx.Name = "KoukuDataGridViewEx"
        Me.KoukuDataGridViewEx.RowHeadersWidth = 250
        Me.KoukuDataGridViewEx.RowTemplate.Height = 21
        Me.KoukuDataGridViewEx.Size = New System.Drawing.Size(1237, 391)
        Me.KoukuDataGridViewEx.TabIndex = 0
        '
        'Kouku1Column
        '
        Me.Kouku1Column.HeaderText = "1工区"
        Me.Kouku1Column.Name = "Kouku1Column"
        Me.Kouku1Column.Width = 130
        '
        'Kouku2Column
        '
        Me.Kouku2Column.HeaderText = "2工区"
        Me.Kouku2Column.Name = "Kouku2Column"
        Me.Kouku2Column.Width = 130
        '
        'Kouku3Column
        '
        Me.Kouku3Column.HeaderText = "3工区"
        Me.Kouku3Column.Name = "Kouku3Column"
        Me.Kouku3Column.Width = 130
        '
        'Kouku4Column
        '
        Me.Kouku4Column.HeaderText = "4工区"
        Me.Kouku4Column.Name = "Kouku4Column"
        Me.Kouku4Column.Width = 130
        '
        'Kouku5Column
        '
        Me.Kouku5Column.HeaderText = "5工区"
        Me.Kouku5Column.Name = "Kouku5Column"
        Me.Kouku5Column.Width = 130
        '
        'Kouku6Column
        '
        Me.Kouku6Column.HeaderText = "6工区"
        Me.Kouku6Column.Name = "Kouku6Column"
        Me.Kouku6Column.Width = 130
        '
        'Kouku7Column
        '
        Me.Kouku7Column.HeaderText = "7工区"
        Me.Kouku7Column.Name = "Kouku7Column"
        Me.Kouku7Column.Width = 130
        '
        'Kouku8Column
        '
        Me.Kouku8Column.HeaderText = "8工区"
        Me.Kouku8Column.Name = "Kouku8Column"
        Me.Kouku8Column.Width = 130
        '
        'Kouku9Column
        '
        Me.Kouku9Column.HeaderText = "9工区"
        Me.Kouku9Column.Name = "Kouku9Column"
        Me.Kouku9Column.Width = 130
        '
        'Kouku10Column
        '
        Me.Kouku10Column.HeaderText = "10工区"
        Me.Kouku10Column.Name = "Kouku10Column"
        Me.Kouku10Column.Width = 130
        '
        'KojiPanel2
        '
        Me.KojiPanel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KojiPanel2.Controls.Add(Me.LabelEx1)
        Me.KojiPanel2.Controls.Add(Me.PriceRoundUpCheckBoxEx1)
        Me.KojiPanel2.Controls.Add(Me.TeichoHeightTextBoxEx)
        Me.KojiPanel2.Controls.Add(Me.TeichoHeightLabelEx1)
        Me.KojiPanel2.Controls.Add(Me.HosyoComboBoxEx)
        Me.KojiPanel2.Controls.Add(Me.HosyoLabelEx)
        Me.KojiPanel2.Controls.Add(Me.BeforPayLateLabelEx1)
        Me.KojiPanel2.Controls.Add(Me.BeforPayRateTextBoxEx)
        Me.KojiPanel2.Controls.Add(Me.BeforPayRateLabelEx2)
        Me.KojiPanel2.Controls.Add(Me.JikiHoseiLabelEx2)
        Me.KojiPanel2.Controls.Add(Me.JikiHoseiTextBoxEx)
        Me.KojiPanel2.Controls.Add(Me.JikiHoseiLabelEx1)
        Me.KojiPanel2.Location = New System.Drawing.Point(0, 126)
        Me.KojiPanel2.Name = "KojiPanel2"
        Me.KojiPanel2.Size = New System.Drawing.Size(1264, 28)
        Me.KojiPanel2.TabIndex = 6
        '
        'LabelEx1
        '
        Me.LabelEx1.AutoSize = True
        Me.LabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.LabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelEx1.Location = New System.Drawing.Point(766, 6)
        Me.LabelEx1.Name = "LabelEx1"
        Me.LabelEx1.Size = New System.Drawing.Size(19, 20)
        Me.LabelEx1.TabIndex = 8
        Me.LabelEx1.Text = "m"
        '
        'PriceRoundUpCheckBoxEx1
        '
        Me.PriceRoundUpCheckBoxEx1.AutoSize = True
        Me.PriceRoundUpCheckBoxEx1.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.PriceRoundUpCheckBoxEx1.BackColor = System.Drawing.SystemColors.Control
        Me.PriceRoundUpCheckBoxEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PriceRoundUpCheckBoxEx1.Location = New System.Drawing.Point(827, 5)
        Me.PriceRoundUpCheckBoxEx1.MinimumSize = New System.Drawing.Size(13, 13)
        Me.PriceRoundUpCheckBoxEx1.Name = "PriceRoundUpCheckBoxEx1"
        Me.PriceRoundUpCheckBoxEx1.Size = New System.Drawing.Size(124, 17)
        Me.PriceRoundUpCheckBoxEx1.TabIndex = 9
        Me.PriceRoundUpCheckBoxEx1.Text = "調査基準額切上"
        '
        'TeichoHeightTextBoxEx
        '
        Me.TeichoHeightTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.TeichoHeightTextBoxEx.CallNameLinkingLabel = "TeichoHeightLabelEx1"
        Me.TeichoHeightTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Ymd
        Me.TeichoHeightTextBoxEx.DefaultValue = "0"
        Me.TeichoHeightTextBoxEx.FieldName = "takasa"
        Me.TeichoHeightTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TeichoHeightTextBoxEx.Location = New System.Drawing.Point(660, 3)
        Me.TeichoHeightTextBoxEx.MaxLength = 4
        Me.TeichoHeightTextBoxEx.Name = "TeichoHeightTextBoxEx"
        Me.TeichoHeightTextBoxEx.Required = True
        Me.TeichoHeightTextBoxEx.Size = New System.Drawing.Size(100, 27)
        Me.TeichoHeightTextBoxEx.TabIndex = 7
        Me.TeichoHeightTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TeichoHeightLabelEx1
        '
        Me.TeichoHeightLabelEx1.AutoSize = True
        Me.TeichoHeightLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.TeichoHeightLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TeichoHeightLabelEx1.Location = New System.Drawing.Point(569, 6)
        Me.TeichoHeightLabelEx1.Name = "TeichoHeightLabelEx1"
        Me.TeichoHeightLabelEx1.Size = New System.Drawing.Size(89, 20)
        Me.TeichoHeightLabelEx1.TabIndex = 6
        Me.TeichoHeightLabelEx1.Text = "堤頂高さ"
        '
        'HosyoComboBoxEx
        '
        Me.HosyoComboBoxEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HosyoComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HosyoComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HosyoComboBoxEx.FieldName = "hosyou"
        Me.HosyoComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HosyoComboBoxEx.FormattingEnabled = True
        Me.HosyoComboBoxEx.Location = New System.Drawing.Point(1086, 3)
        Me.HosyoComboBoxEx.Name = "HosyoComboBoxEx"
        Me.HosyoComboBoxEx.Size = New System.Drawing.Size(166, 28)
        Me.HosyoComboBoxEx.TabIndex = 11
        '
        'HosyoLabelEx
        '
        Me.HosyoLabelEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HosyoLabelEx.AutoSize = True
        Me.HosyoLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.HosyoLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HosyoLabelEx.Location = New System.Drawing.Point(1000, 6)
        Me.HosyoLabelEx.Name = "HosyoLabelEx"
        Me.HosyoLabelEx.Size = New System.Drawing.Size(89, 20)
        Me.HosyoLabelEx.TabIndex = 10
        Me.HosyoLabelEx.Text = "補償方法"
        '
        'BeforPayLateLabelEx1
        '
        Me.BeforPayLateLabelEx1.AutoSize = True
        Me.BeforPayLateLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.BeforPayLateLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BeforPayLateLabelEx1.Location = New System.Drawing.Point(23, 6)
        Me.BeforPayLateLabelEx1.Name = "BeforPayLateLabelEx1"
        Me.BeforPayLateLabelEx1.Size = New System.Drawing.Size(89, 20)
        Me.BeforPayLateLabelEx1.TabIndex = 0
        Me.BeforPayLateLabelEx1.Text = "前払金率"
        '
        'BeforPayRateTextBoxEx
        '
        Me.BeforPayRateTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.BeforPayRateTextBoxEx.CallNameLinkingLabel = "BeforPayLateLabelEx1"
        Me.BeforPayRateTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Ymd
        Me.BeforPayRateTextBoxEx.DefaultValue = "0"
        Me.BeforPayRateTextBoxEx.FieldName = "maebarai"
        Me.BeforPayRateTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.BeforPayRateTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Net
        Me.BeforPayRateTextBoxEx.Location = New System.Drawing.Point(146, 3)
        Me.BeforPayRateTextBoxEx.MaxLength = 2
        Me.BeforPayRateTextBoxEx.Name = "BeforPayRateTextBoxEx"
        Me.BeforPayRateTextBoxEx.Required = True
        Me.BeforPayRateTextBoxEx.Size = New System.Drawing.Size(105, 27)
        Me.BeforPayRateTextBoxEx.TabIndex = 1
        Me.BeforPayRateTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BeforPayRateLabelEx2
        '
        Me.BeforPayRateLabelEx2.AutoSize = True
        Me.BeforPayRateLabelEx2.BackColor = System.Drawing.SystemColors.Control
        Me.BeforPayRateLabelEx2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BeforPayRateLabelEx2.Location = New System.Drawing.Point(257, 6)
        Me.BeforPayRateLabelEx2.Name = "BeforPayRateLabelEx2"
        Me.BeforPayRateLabelEx2.Size = New System.Drawing.Size(19, 20)
        Me.BeforPayRateLabelEx2.TabIndex = 2
        Me.BeforPayRateLabelEx2.Text = "%"
        '
        'JikiHoseiLabelEx2
        '
        Me.JikiHoseiLabelEx2.AutoSize = True
        Me.JikiHoseiLabelEx2.BackColor = System.Drawing.SystemColors.Control
        Me.JikiHoseiLabelEx2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.JikiHoseiLabelEx2.Location = New System.Drawing.Point(504, 6)
        Me.JikiHoseiLabelEx2.Name = "JikiHoseiLabelEx2"
        Me.JikiHoseiLabelEx2.Size = New System.Drawing.Size(19, 20)
        Me.JikiHoseiLabelEx2.TabIndex = 5
        Me.JikiHoseiLabelEx2.Text = "%"
        '
        'JikiHoseiTextBoxEx
        '
        Me.JikiHoseiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.JikiHoseiTextBoxEx.CallNameLinkingLabel = "JikiHoseiLabelEx1"
        Me.JikiHoseiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Ymd
        Me.JikiHoseiTextBoxEx.DefaultValue = "0"
        Me.JikiHoseiTextBoxEx.FieldName = "jiki_hosei"
        Me.JikiHoseiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.JikiHoseiTextBoxEx.Location = New System.Drawing.Point(400, 3)
        Me.JikiHoseiTextBoxEx.MaxLength = 2
        Me.JikiHoseiTextBoxEx.Name = "JikiHoseiTextBoxEx"
        Me.JikiHoseiTextBoxEx.Required = True
        Me.JikiHoseiTextBoxEx.Size = New System.Drawing.Size(100, 27)
        Me.JikiHoseiTextBoxEx.TabIndex = 4
        Me.JikiHoseiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'JikiHoseiLabelEx1
        '
        Me.JikiHoseiLabelEx1.AutoSize = True
        Me.JikiHoseiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.JikiHoseiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.JikiHoseiLabelEx1.Location = New System.Drawing.Point(319, 6)
        Me.JikiHoseiLabelEx1.Name = "JikiHoseiLabelEx1"
        Me.JikiHoseiLabelEx1.Size = New System.Drawing.Size(89, 20)
        Me.JikiHoseiLabelEx1.TabIndex = 3
        Me.JikiHoseiLabelEx1.Text = "時期補正"
        '
        'KojiPanel1
        '
        Me.KojiPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.KojiPanel1.Controls.Add(Me.UnitPriceAppYmdLabelEx4)
        Me.KojiPanel1.Controls.Add(Me.HatKikanComboBoxEx)
        Me.KojiPanel1.Controls.Add(Me.UnitPriceAppYmdLabelEx2)
        Me.KojiPanel1.Controls.Add(Me.KojiNameTextBoxEx)
        Me.KojiPanel1.Controls.Add(Me.KojiNbrLabelEx2)
        Me.KojiPanel1.Controls.Add(Me.KojiNbrLabelEx1)
        Me.KojiPanel1.Controls.Add(Me.KojiNameLabelEx)
        Me.KojiPanel1.Controls.Add(Me.OrderOrganLabelEx1)
        Me.KojiPanel1.Controls.Add(Me.KojiPlaceLabelEx)
        Me.KojiPanel1.Controls.Add(Me.ConsumptionTaxLabelEx2)
        Me.KojiPanel1.Controls.Add(Me.ConsumptionTaxTextBoxEx)
        Me.KojiPanel1.Controls.Add(Me.ConsumptionTaxLabelEx1)
        Me.KojiPanel1.Controls.Add(Me.KojiPlaceTextBoxEx)
        Me.KojiPanel1.Controls.Add(Me.UnitPriceAppYmdLabelEx1)
        Me.KojiPanel1.Controls.Add(Me.FirstOrChangeComboBoxEx)
        Me.KojiPanel1.Location = New System.Drawing.Point(0, 46)
        Me.KojiPanel1.Name = "KojiPanel1"
        Me.KojiPanel1.Size = New System.Drawing.Size(1264, 79)
        Me.KojiPanel1.TabIndex = 5
        '
        'UnitPriceAppYmdLabelEx4
        '
        Me.UnitPriceAppYmdLabelEx4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UnitPriceAppYmdLabelEx4.AutoSize = True
        Me.UnitPriceAppYmdLabelEx4.BackColor = System.Drawing.SystemColors.Control
        Me.UnitPriceAppYmdLabelEx4.ClearTargetFlag = True
        Me.UnitPriceAppYmdLabelEx4.FieldName = "tan_tek_ymd"
        Me.UnitPriceAppYmdLabelEx4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UnitPriceAppYmdLabelEx4.Location = New System.Drawing.Point(616, 7)
        Me.UnitPriceAppYmdLabelEx4.Name = "UnitPriceAppYmdLabelEx4"
        Me.UnitPriceAppYmdLabelEx4.Size = New System.Drawing.Size(279, 20)
        Me.UnitPriceAppYmdLabelEx4.TabIndex = 15
        Me.UnitPriceAppYmdLabelEx4.Text = "単価適用日の西暦 1999/04/01"
        Me.UnitPriceAppYmdLabelEx4.Visible = False
        '
        'HatKikanComboBoxEx
        '
        Me.HatKikanComboBoxEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HatKikanComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HatKikanComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HatKikanComboBoxEx.FieldName = "hatyu"
        Me.HatKikanComboBoxEx.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.HatKikanComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HatKikanComboBoxEx.FormattingEnabled = True
        Me.HatKikanComboBoxEx.ItemHeight = 18
        Me.HatKikanComboBoxEx.Location = New System.Drawing.Point(1086, 54)
        Me.HatKikanComboBoxEx.Name = "HatKikanComboBoxEx"
        Me.HatKikanComboBoxEx.Size = New System.Drawing.Size(166, 26)
        Me.HatKikanComboBoxEx.TabIndex = 13
        '
        'UnitPriceAppYmdLabelEx2
        '
        Me.UnitPriceAppYmdLabelEx2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UnitPriceAppYmdLabelEx2.AutoSize = True
        Me.UnitPriceAppYmdLabelEx2.BackColor = System.Drawing.SystemColors.Control
        Me.UnitPriceAppYmdLabelEx2.ClearTargetFlag = True
        Me.UnitPriceAppYmdLabelEx2.FieldName = "j_tan_tek_ymd"
        Me.UnitPriceAppYmdLabelEx2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UnitPriceAppYmdLabelEx2.Location = New System.Drawing.Point(1083, 10)
        Me.UnitPriceAppYmdLabelEx2.Name = "UnitPriceAppYmdLabelEx2"
        Me.UnitPriceAppYmdLabelEx2.Size = New System.Drawing.Size(169, 20)
        Me.UnitPriceAppYmdLabelEx2.TabIndex = 10
        Me.UnitPriceAppYmdLabelEx2.Text = "平成28年04月01日"
        '
        'KojiNameTextBoxEx
        '
        Me.KojiNameTextBoxEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.KojiNameTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.KojiNameTextBoxEx.CallNameLinkingLabel = "KojiNameLabelEx"
        Me.KojiNameTextBoxEx.FieldName = "kouji_name"
        Me.KojiNameTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KojiNameTextBoxEx.Location = New System.Drawing.Point(146, 29)
        Me.KojiNameTextBoxEx.MaxLength = 100
        Me.KojiNameTextBoxEx.Name = "KojiNameTextBoxEx"
        Me.KojiNameTextBoxEx.Required = True
        Me.KojiNameTextBoxEx.Size = New System.Drawing.Size(805, 27)
        Me.KojiNameTextBoxEx.TabIndex = 5
        '
        'KojiNbrLabelEx2
        '
        Me.KojiNbrLabelEx2.AutoSize = True
        Me.KojiNbrLabelEx2.BackColor = System.Drawing.SystemColors.Control
        Me.KojiNbrLabelEx2.FieldName = "kouji_nbr"
        Me.KojiNbrLabelEx2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KojiNbrLabelEx2.Location = New System.Drawing.Point(143, 7)
        Me.KojiNbrLabelEx2.Name = "KojiNbrLabelEx2"
        Me.KojiNbrLabelEx2.Size = New System.Drawing.Size(39, 20)
        Me.KojiNbrLabelEx2.TabIndex = 3
        Me.KojiNbrLabelEx2.Text = "001"
        '
        'KojiNbrLabelEx1
        '
        Me.KojiNbrLabelEx1.AutoSize = True
        Me.KojiNbrLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.KojiNbrLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KojiNbrLabelEx1.Location = New System.Drawing.Point(24, 7)
        Me.KojiNbrLabelEx1.Name = "KojiNbrLabelEx1"
        Me.KojiNbrLabelEx1.Size = New System.Drawing.Size(89, 20)
        Me.KojiNbrLabelEx1.TabIndex = 0
        Me.KojiNbrLabelEx1.Text = "工事番号"
        '
        'KojiNameLabelEx
        '
        Me.KojiNameLabelEx.AutoSize = True
        Me.KojiNameLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KojiNameLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KojiNameLabelEx.Location = New System.Drawing.Point(24, 32)
        Me.KojiNameLabelEx.Name = "KojiNameLabelEx"
        Me.KojiNameLabelEx.Size = New System.Drawing.Size(69, 20)
        Me.KojiNameLabelEx.TabIndex = 1
        Me.KojiNameLabelEx.Text = "工事名"
        '
        'OrderOrganLabelEx1
        '
        Me.OrderOrganLabelEx1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OrderOrganLabelEx1.AutoSize = True
        Me.OrderOrganLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.OrderOrganLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OrderOrganLabelEx1.Location = New System.Drawing.Point(1000, 57)
        Me.OrderOrganLabelEx1.Name = "OrderOrganLabelEx1"
        Me.OrderOrganLabelEx1.Size = New System.Drawing.Size(89, 20)
        Me.OrderOrganLabelEx1.TabIndex = 9
        Me.OrderOrganLabelEx1.Text = "発注機関"
        '
        'KojiPlaceLabelEx
        '
        Me.KojiPlaceLabelEx.AutoSize = True
        Me.KojiPlaceLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KojiPlaceLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KojiPlaceLabelEx.Location = New System.Drawing.Point(23, 57)
        Me.KojiPlaceLabelEx.Name = "KojiPlaceLabelEx"
        Me.KojiPlaceLabelEx.Size = New System.Drawing.Size(89, 20)
        Me.KojiPlaceLabelEx.TabIndex = 2
        Me.KojiPlaceLabelEx.Text = "工事場所"
        '
        'ConsumptionTaxLabelEx2
        '
        Me.ConsumptionTaxLabelEx2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ConsumptionTaxLabelEx2.AutoSize = True
        Me.ConsumptionTaxLabelEx2.BackColor = System.Drawing.SystemColors.Control
        Me.ConsumptionTaxLabelEx2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ConsumptionTaxLabelEx2.Location = New System.Drawing.Point(1198, 32)
        Me.ConsumptionTaxLabelEx2.Name = "ConsumptionTaxLabelEx2"
        Me.ConsumptionTaxLabelEx2.Size = New System.Drawing.Size(19, 20)
        Me.ConsumptionTaxLabelEx2.TabIndex = 12
        Me.ConsumptionTaxLabelEx2.Text = "%"
        '
        'ConsumptionTaxTextBoxEx
        '
        Me.ConsumptionTaxTextBoxEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ConsumptionTaxTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.ConsumptionTaxTextBoxEx.CallNameLinkingLabel = "ConsumptionTaxLabelEx1"
        Me.ConsumptionTaxTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Ymd
        Me.ConsumptionTaxTextBoxEx.DefaultValue = "8"
        Me.ConsumptionTaxTextBoxEx.FieldName = "shohi_zei"
        Me.ConsumptionTaxTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ConsumptionTaxTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Net
        Me.ConsumptionTaxTextBoxEx.Location = New System.Drawing.Point(1086, 29)
        Me.ConsumptionTaxTextBoxEx.MaxLength = 2
        Me.ConsumptionTaxTextBoxEx.Name = "ConsumptionTaxTextBoxEx"
        Me.ConsumptionTaxTextBoxEx.Required = True
        Me.ConsumptionTaxTextBoxEx.Size = New System.Drawing.Size(105, 27)
        Me.ConsumptionTaxTextBoxEx.TabIndex = 11
        Me.ConsumptionTaxTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ConsumptionTaxLabelEx1
        '
        Me.ConsumptionTaxLabelEx1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ConsumptionTaxLabelEx1.AutoSize = True
        Me.ConsumptionTaxLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.ConsumptionTaxLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ConsumptionTaxLabelEx1.Location = New System.Drawing.Point(1000, 32)
        Me.ConsumptionTaxLabelEx1.Name = "ConsumptionTaxLabelEx1"
        Me.ConsumptionTaxLabelEx1.Size = New System.Drawing.Size(69, 20)
        Me.ConsumptionTaxLabelEx1.TabIndex = 8
        Me.ConsumptionTaxLabelEx1.Text = "消費税"
        '
        'KojiPlaceTextBoxEx
        '
        Me.KojiPlaceTextBoxEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.KojiPlaceTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.KojiPlaceTextBoxEx.FieldName = "kouji_basyo"
        Me.KojiPlaceTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KojiPlaceTextBoxEx.Location = New System.Drawing.Point(146, 54)
        Me.KojiPlaceTextBoxEx.MaxLength = 60
        Me.KojiPlaceTextBoxEx.Name = "KojiPlaceTextBoxEx"
        Me.KojiPlaceTextBoxEx.Size = New System.Drawing.Size(805, 27)
        Me.KojiPlaceTextBoxEx.TabIndex = 6
        '
        'UnitPriceAppYmdLabelEx1
        '
        Me.UnitPriceAppYmdLabelEx1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UnitPriceAppYmdLabelEx1.AutoSize = True
        Me.UnitPriceAppYmdLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.UnitPriceAppYmdLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UnitPriceAppYmdLabelEx1.Location = New System.Drawing.Point(1000, 10)
        Me.UnitPriceAppYmdLabelEx1.Name = "UnitPriceAppYmdLabelEx1"
        Me.UnitPriceAppYmdLabelEx1.Size = New System.Drawing.Size(109, 20)
        Me.UnitPriceAppYmdLabelEx1.TabIndex = 7
        Me.UnitPriceAppYmdLabelEx1.Text = "単価適用日"
        '
        'FirstOrChangeComboBoxEx
        '
        Me.FirstOrChangeComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.FirstOrChangeComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FirstOrChangeComboBoxEx.FieldName = "kouji_kbn"
        Me.FirstOrChangeComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FirstOrChangeComboBoxEx.FormattingEnabled = True
        Me.FirstOrChangeComboBoxEx.Items.AddRange(New Object() {"当初", "変更"})
        Me.FirstOrChangeComboBoxEx.Location = New System.Drawing.Point(825, 4)
        Me.FirstOrChangeComboBoxEx.Name = "FirstOrChangeComboBoxEx"
        Me.FirstOrChangeComboBoxEx.Size = New System.Drawing.Size(126, 28)
        Me.FirstOrChangeComboBoxEx.TabIndex = 4
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.HeaderPanel.Controls.Add(Me.UchiwakePButton)
        Me.HeaderPanel.Controls.Add(Me.UchiwakeCButton)
        Me.HeaderPanel.Controls.Add(Me.CloseButton)
        Me.HeaderPanel.Controls.Add(Me.StandardPriceButton)
        Me.HeaderPanel.Controls.Add(Me.StandardPrintButton)
        Me.HeaderPanel.Controls.Add(Me.KojiSelectButton)
        Me.HeaderPanel.Controls.Add(Me.NewButton)
        Me.HeaderPanel.Controls.Add(Me.ReferenceButton)
        Me.HeaderPanel.Location = New System.Drawing.Point(0, 0)
        Me.HeaderPanel.Name = "HeaderPanel"
        Me.HeaderPanel.Size = New System.Drawing.Size(1264, 45)
        Me.HeaderPanel.TabIndex = 9
        '
        'UchiwakePButton
        '
        Me.UchiwakePButton.Location = New System.Drawing.Point(763, 3)
        Me.UchiwakePButton.Name = "UchiwakePButton"
        Me.UchiwakePButton.Size = New System.Drawing.Size(125, 39)
        Me.UchiwakePButton.TabIndex = 5
        Me.UchiwakePButton.Text = "内訳書印刷" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(県提出用)"
        Me.UchiwakePButton.UseVisualStyleBackColor = True
        Me.UchiwakePButton.Visible = False
        '
        'UchiwakeCButton
        '
        Me.UchiwakeCButton.Location = New System.Drawing.Point(889, 3)
        Me.UchiwakeCButton.Name = "UchiwakeCButton"
        Me.UchiwakeCButton.Size = New System.Drawing.Size(125, 39)
        Me.UchiwakeCButton.TabIndex = 6
        Me.UchiwakeCButton.Text = "内訳書印刷" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(国提出用)"
        Me.UchiwakeCButton.UseVisualStyleBackColor = True
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.Image = My.Resources.Resources.close
        Me.CloseButton.Location = New System.Drawing.Point(1132, 3)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(125, 39)
        Me.CloseButton.TabIndex = 7
        Me.CloseButton.Text = "閉じる"
        Me.CloseButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CloseButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'StandardPriceButton
        '
        Me.StandardPriceButton.Location = New System.Drawing.Point(638, 3)
        Me.StandardPriceButton.Name = "StandardPriceButton"
        Me.StandardPriceButton.Size = New System.Drawing.Size(125, 39)
        Me.StandardPriceButton.TabIndex = 4
        Me.StandardPriceButton.Text = "調査基準価格" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "印刷"
        Me.StandardPriceButton.UseVisualStyleBackColor = True
        Me.StandardPriceButton.Visible = False
        '
        'StandardPrintButton
        '
        Me.StandardPrintButton.Location = New System.Drawing.Point(513, 3)
        Me.StandardPrintButton.Name = "StandardPrintButton"
        Me.StandardPrintButton.Size = New System.Drawing.Size(125, 39)
        Me.StandardPrintButton.TabIndex = 3
        Me.StandardPrintButton.Text = "標準値印刷"
        Me.StandardPrintButton.UseVisualStyleBackColor = True
        '
        'KojiSelectButton
        '
        Me.KojiSelectButton.Location = New System.Drawing.Point(257, 3)
        Me.KojiSelectButton.Name = "KojiSelectButton"
        Me.KojiSelectButton.Size = New System.Drawing.Size(125, 39)
        Me.KojiSelectButton.TabIndex = 2
        Me.KojiSelectButton.Text = "工事選択"
        Me.KojiSelectButton.UseVisualStyleBackColor = True
        '
        'NewButton
        '
        Me.NewButton.Image = My.Resources.Resources.document_new
        Me.NewButton.Location = New System.Drawing.Point(132, 3)
        Me.NewButton.Name = "NewButton"
        Me.NewButton.Size = New System.Drawing.Size(125, 39)
        Me.NewButton.TabIndex = 1
        Me.NewButton.Text = "新規"
        Me.NewButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.NewButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.NewButton.UseVisualStyleBackColor = True
        '
        'ReferenceButton
        '
        Me.ReferenceButton.Image = My.Resources.Resources.help
        Me.ReferenceButton.Location = New System.Drawing.Point(7, 3)
        Me.ReferenceButton.Name = "ReferenceButton"
        Me.ReferenceButton.Size = New System.Drawing.Size(125, 39)
        Me.ReferenceButton.TabIndex = 0
        Me.ReferenceButton.Text = "ヘルプ"
        Me.ReferenceButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ReferenceButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ReferenceButton.UseVisualStyleBackColor = True
        '
        'TyokkinRakusatuRitTextBoxEx
        '
        Me.TyokkinRakusatuRitTextBoxEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TyokkinRakusatuRitTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.TyokkinRakusatuRitTextBoxEx.CallNameLinkingLabel = "TyokkinRakusatuRituLabelEx"
        Me.TyokkinRakusatuRitTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Ymd
        Me.TyokkinRakusatuRitTextBoxEx.DecimalPlacesDigits = 1
        Me.TyokkinRakusatuRitTextBoxEx.DefaultValue = "0"
        Me.TyokkinRakusatuRitTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TyokkinRakusatuRitTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Numeric
        Me.TyokkinRakusatuRitTextBoxEx.IntegerPartDigits = 1
        Me.TyokkinRakusatuRitTextBoxEx.Location = New System.Drawing.Point(1110, 160)
        Me.TyokkinRakusatuRitTextBoxEx.Name = "TyokkinRakusatuRitTextBoxEx"
        Me.TyokkinRakusatuRitTextBoxEx.Required = True
        Me.TyokkinRakusatuRitTextBoxEx.Size = New System.Drawing.Size(140, 27)
        Me.TyokkinRakusatuRitTextBoxEx.TabIndex = 30
        Me.TyokkinRakusatuRitTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TyokkinRakusatuRituLabelEx
        '
        Me.TyokkinRakusatuRituLabelEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TyokkinRakusatuRituLabelEx.AutoSize = True
        Me.TyokkinRakusatuRituLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.TyokkinRakusatuRituLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TyokkinRakusatuRituLabelEx.Location = New System.Drawing.Point(984, 163)
        Me.TyokkinRakusatuRituLabelEx.Name = "TyokkinRakusatuRituLabelEx"
        Me.TyokkinRakusatuRituLabelEx.Size = New System.Drawing.Size(109, 20)
        Me.TyokkinRakusatuRituLabelEx.TabIndex = 31
        Me.TyokkinRakusatuRituLabelEx.Text = "直近落札率"
        '
        'KaisuTextBoxEx
        '
        Me.KaisuTextBoxEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KaisuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.KaisuTextBoxEx.CallName = "変更回数"
        Me.KaisuTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Ymd
        Me.KaisuTextBoxEx.DefaultValue = "1"
        Me.KaisuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KaisuTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Net
        Me.KaisuTextBoxEx.Location = New System.Drawing.Point(323, 158)
        Me.KaisuTextBoxEx.MaxLength = 1
        Me.KaisuTextBoxEx.Name = "KaisuTextBoxEx"
        Me.KaisuTextBoxEx.Required = True
        Me.KaisuTextBoxEx.Size = New System.Drawing.Size(90, 27)
        Me.KaisuTextBoxEx.TabIndex = 33
        Me.KaisuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'KaisuLabelEx
        '
        Me.KaisuLabelEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KaisuLabelEx.AutoSize = True
        Me.KaisuLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KaisuLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KaisuLabelEx.Location = New System.Drawing.Point(419, 161)
        Me.KaisuLabelEx.Name = "KaisuLabelEx"
        Me.KaisuLabelEx.Size = New System.Drawing.Size(69, 20)
        Me.KaisuLabelEx.TabIndex = 34
        Me.KaisuLabelEx.Text = "回変更"
        '
        'DaiLabelEx2
        '
        Me.DaiLabelEx2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DaiLabelEx2.AutoSize = True
        Me.DaiLabelEx2.BackColor = System.Drawing.SystemColors.Control
        Me.DaiLabelEx2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DaiLabelEx2.Location = New System.Drawing.Point(292, 161)
        Me.DaiLabelEx2.Name = "DaiLabelEx2"
        Me.DaiLabelEx2.Size = New System.Drawing.Size(29, 20)
        Me.DaiLabelEx2.TabIndex = 32
        Me.DaiLabelEx2.Text = "第"
        '
        'C0290Form
        '
        Me.ClientSize = New System.Drawing.Size(1264, 701)
        Me.Controls.Add(Me.KaisuTextBoxEx)
        Me.Controls.Add(Me.KaisuLabelEx)
        Me.Controls.Add(Me.DaiLabelEx2)
        Me.Controls.Add(Me.TyokkinRakusatuRituLabelEx)
        Me.Controls.Add(Me.TyokkinRakusatuRitTextBoxEx)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.DayOffPanel)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.KojiPanel2)
        Me.Controls.Add(Me.KojiPanel1)
        Me.DatabaseConnectionName = "local"
        Me.Name = "C0290Form"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Evdadex - [ {0} ] 変更点在見積書（一般管理費のみ）"
        Me.Controls.SetChildIndex(Me.KojiPanel1, 0)
        Me.Controls.SetChildIndex(Me.KojiPanel2, 0)
        Me.Controls.SetChildIndex(Me.TabControl1, 0)
        Me.Controls.SetChildIndex(Me.DayOffPanel, 0)
        Me.Controls.SetChildIndex(Me.HeaderPanel, 0)
        Me.Controls.SetChildIndex(Me.TyokkinRakusatuRitTextBoxEx, 0)
        Me.Controls.SetChildIndex(Me.TyokkinRakusatuRituLabelEx, 0)
        Me.Controls.SetChildIndex(Me.DaiLabelEx2, 0)
        Me.Controls.SetChildIndex(Me.KaisuLabelEx, 0)
        Me.Controls.SetChildIndex(Me.KaisuTextBoxEx, 0)
        Me.DayOffPanel.ResumeLayout(False)
        Me.DayOffPanel.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.CheckPriceCorrectionPanel.ResumeLayout(False)
        Me.CheckPriceCorrectionPanel.PerformLayout()
        Me.GppeiPanel.ResumeLayout(False)
        Me.GppeiPanel.PerformLayout()
        Me.KyoutuKasetuGroupBox.ResumeLayout(False)
        Me.OtherGroupBox.ResumeLayout(False)
        Me.OtherGroupBox.PerformLayout()
        Me.JigyoGroupBox.ResumeLayout(False)
        Me.JigyoGroupBox.PerformLayout()
        Me.ChokuKouHiGroupBox.ResumeLayout(False)
        Me.ChokuKouHiGroupBox.PerformLayout()
        Me.PrintGroupBox.ResumeLayout(False)
        Me.PrintGroupBox.PerformLayout()
        Me.FormatPanel.ResumeLayout(False)
        Me.FormatPanel.PerformLayout()
        Me.KeihiHoseiGroupBox.ResumeLayout(False)
        Me.KeihiHoseiGroupBox.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.KoukuDataGridViewEx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KojiPanel2.ResumeLayout(False)
        Me.KojiPanel2.PerformLayout()
        Me.KojiPanel1.ResumeLayout(False)
        Me.KojiPanel1.PerformLayout()
        Me.HeaderPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
