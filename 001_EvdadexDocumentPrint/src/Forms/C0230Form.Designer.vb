Namespace Forms
Partial Class C0230Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.CheckPriceButton = New System.Windows.Forms.Button()
        Me.ReferenceButton = New System.Windows.Forms.Button()
        Me.KojiPanel1 = New System.Windows.Forms.Panel()
        Me.ConsumptionTaxLavelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.UnitPriceAppYmdLabelEx2 = New Tortalix.Standard.Controls.LabelEx()
        Me.OrderOrganLabelEx2 = New Tortalix.Standard.Controls.LabelEx()
        Me.OrderOrganLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.ConsumptionTaxLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.UnitPriceAppYmdLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.KojiPlaceLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.KojiNameLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.AreaLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.AreaLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.KojiNbrLabelEx2 = New Tortalix.Standard.Controls.LabelEx()
        Me.KojiNbrLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.KojiNameLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.KojiPlaceLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.KousyuComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        Me.KousyuLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.KojiPanel4 = New System.Windows.Forms.Panel()
        Me.MakeMdLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.MakeMdLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.PriceRoundUpCheckBoxEx1 = New Tortalix.Standard.Controls.CheckBoxEx()
        Me.YoteiPriceLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.YoteiPriceTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.YoteiPriceLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.KojiPanel3 = New System.Windows.Forms.Panel()
        Me.SignDigitLabelEx2 = New Tortalix.Standard.Controls.LabelEx()
        Me.SingDigitLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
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
        Me.CpcLumpSumLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.CpcIppanLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.CpcGenbaLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.CpcKasetuLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.CpcChokuLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.CheckPriceCorrectionLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.MarumePanel = New System.Windows.Forms.Panel()
        Me.MarumePanel1 = New System.Windows.Forms.Panel()
        Me.MarumeRadioButtonEx2 = New Tortalix.Standard.Controls.RadioButtonEx()
        Me.MarumeRadioButtonEx1 = New Tortalix.Standard.Controls.RadioButtonEx()
        Me.MarumeLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.WaterGroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ImageUpRadioButtonEx = New Tortalix.Standard.Controls.RadioButtonEx()
        Me.ImageUpRadioButtonEx1 = New Tortalix.Standard.Controls.RadioButtonEx()
        Me.HasuComboBoxEx1 = New Tortalix.Standard.Controls.ComboBoxEx()
        Me.HasuLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HasuCheckBoxEx1 = New Tortalix.Standard.Controls.CheckBoxEx()
        Me.CpcLumpLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.HeaderPanel.SuspendLayout()
        Me.KojiPanel1.SuspendLayout()
        Me.KojiPanel4.SuspendLayout()
        Me.KojiPanel3.SuspendLayout()
        Me.CheckPriceCorrectionPanel.SuspendLayout()
        Me.MarumePanel.SuspendLayout()
        Me.MarumePanel1.SuspendLayout()
        Me.WaterGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HeaderPanel.Controls.Add(Me.CloseButton)
        Me.HeaderPanel.Controls.Add(Me.CheckPriceButton)
        Me.HeaderPanel.Controls.Add(Me.ReferenceButton)
        Me.HeaderPanel.Location = New System.Drawing.Point(0, 0)
        Me.HeaderPanel.Name = "HeaderPanel"
        Me.HeaderPanel.Size = New System.Drawing.Size(944, 45)
        Me.HeaderPanel.TabIndex = 0
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.Image = My.Resources.Resources.close
        Me.CloseButton.Location = New System.Drawing.Point(807, 3)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(125, 39)
        Me.CloseButton.TabIndex = 2
        Me.CloseButton.Text = "閉じる"
        Me.CloseButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CloseButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'CheckPriceButton
        '
        Me.CheckPriceButton.Location = New System.Drawing.Point(410, 3)
        Me.CheckPriceButton.Name = "CheckPriceButton"
        Me.CheckPriceButton.Size = New System.Drawing.Size(125, 39)
        Me.CheckPriceButton.TabIndex = 1
        Me.CheckPriceButton.Text = "印刷"
        Me.CheckPriceButton.UseVisualStyleBackColor = True
        '
        'ReferenceButton
        '
        Me.ReferenceButton.Image = My.Resources.Resources.help
        Me.ReferenceButton.Location = New System.Drawing.Point(12, 3)
        Me.ReferenceButton.Name = "ReferenceButton"
        Me.ReferenceButton.Size = New System.Drawing.Size(125, 39)
        Me.ReferenceButton.TabIndex = 0
        Me.ReferenceButton.Text = "ヘルプ"
        Me.ReferenceButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ReferenceButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ReferenceButton.UseVisualStyleBackColor = True
        '
        'KojiPanel1
        '
        Me.KojiPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KojiPanel1.Controls.Add(Me.ConsumptionTaxLavelEx1)
        Me.KojiPanel1.Controls.Add(Me.UnitPriceAppYmdLabelEx2)
        Me.KojiPanel1.Controls.Add(Me.OrderOrganLabelEx2)
        Me.KojiPanel1.Controls.Add(Me.OrderOrganLabelEx1)
        Me.KojiPanel1.Controls.Add(Me.ConsumptionTaxLabelEx1)
        Me.KojiPanel1.Controls.Add(Me.UnitPriceAppYmdLabelEx1)
        Me.KojiPanel1.Controls.Add(Me.KojiPlaceLabelEx1)
        Me.KojiPanel1.Controls.Add(Me.KojiNameLabelEx1)
        Me.KojiPanel1.Controls.Add(Me.AreaLabelEx)
        Me.KojiPanel1.Controls.Add(Me.AreaLabelEx1)
        Me.KojiPanel1.Controls.Add(Me.KojiNbrLabelEx2)
        Me.KojiPanel1.Controls.Add(Me.KojiNbrLabelEx1)
        Me.KojiPanel1.Controls.Add(Me.KojiNameLabelEx)
        Me.KojiPanel1.Controls.Add(Me.KojiPlaceLabelEx)
        Me.KojiPanel1.Controls.Add(Me.KousyuComboBoxEx)
        Me.KojiPanel1.Controls.Add(Me.KousyuLabelEx)
        Me.KojiPanel1.Location = New System.Drawing.Point(0, 48)
        Me.KojiPanel1.Name = "KojiPanel1"
        Me.KojiPanel1.Size = New System.Drawing.Size(944, 124)
        Me.KojiPanel1.TabIndex = 1
        '
        'ConsumptionTaxLavelEx1
        '
        Me.ConsumptionTaxLavelEx1.AutoSize = True
        Me.ConsumptionTaxLavelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.ConsumptionTaxLavelEx1.FieldName = "shohi_zei_e"
        Me.ConsumptionTaxLavelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ConsumptionTaxLavelEx1.Location = New System.Drawing.Point(782, 76)
        Me.ConsumptionTaxLavelEx1.Name = "ConsumptionTaxLavelEx1"
        Me.ConsumptionTaxLavelEx1.Size = New System.Drawing.Size(35, 17)
        Me.ConsumptionTaxLavelEx1.TabIndex = 14
        Me.ConsumptionTaxLavelEx1.Text = "８%"
        '
        'UnitPriceAppYmdLabelEx2
        '
        Me.UnitPriceAppYmdLabelEx2.AutoSize = True
        Me.UnitPriceAppYmdLabelEx2.BackColor = System.Drawing.SystemColors.Control
        Me.UnitPriceAppYmdLabelEx2.FieldName = "j_tan_tek_ymd"
        Me.UnitPriceAppYmdLabelEx2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UnitPriceAppYmdLabelEx2.Location = New System.Drawing.Point(782, 48)
        Me.UnitPriceAppYmdLabelEx2.Name = "UnitPriceAppYmdLabelEx2"
        Me.UnitPriceAppYmdLabelEx2.Size = New System.Drawing.Size(152, 17)
        Me.UnitPriceAppYmdLabelEx2.TabIndex = 13
        Me.UnitPriceAppYmdLabelEx2.Text = "平成28年04月01日"
        '
        'OrderOrganLabelEx2
        '
        Me.OrderOrganLabelEx2.AutoSize = True
        Me.OrderOrganLabelEx2.BackColor = System.Drawing.SystemColors.Control
        Me.OrderOrganLabelEx2.FieldName = "hatyu_name"
        Me.OrderOrganLabelEx2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OrderOrganLabelEx2.Location = New System.Drawing.Point(782, 104)
        Me.OrderOrganLabelEx2.Name = "OrderOrganLabelEx2"
        Me.OrderOrganLabelEx2.Size = New System.Drawing.Size(62, 17)
        Me.OrderOrganLabelEx2.TabIndex = 15
        Me.OrderOrganLabelEx2.Text = "県土木"
        '
        'OrderOrganLabelEx1
        '
        Me.OrderOrganLabelEx1.AutoSize = True
        Me.OrderOrganLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.OrderOrganLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OrderOrganLabelEx1.Location = New System.Drawing.Point(688, 104)
        Me.OrderOrganLabelEx1.Name = "OrderOrganLabelEx1"
        Me.OrderOrganLabelEx1.Size = New System.Drawing.Size(80, 17)
        Me.OrderOrganLabelEx1.TabIndex = 12
        Me.OrderOrganLabelEx1.Text = "発注機関"
        '
        'ConsumptionTaxLabelEx1
        '
        Me.ConsumptionTaxLabelEx1.AutoSize = True
        Me.ConsumptionTaxLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.ConsumptionTaxLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ConsumptionTaxLabelEx1.Location = New System.Drawing.Point(688, 76)
        Me.ConsumptionTaxLabelEx1.Name = "ConsumptionTaxLabelEx1"
        Me.ConsumptionTaxLabelEx1.Size = New System.Drawing.Size(62, 17)
        Me.ConsumptionTaxLabelEx1.TabIndex = 11
        Me.ConsumptionTaxLabelEx1.Text = "消費税"
        '
        'UnitPriceAppYmdLabelEx1
        '
        Me.UnitPriceAppYmdLabelEx1.AutoSize = True
        Me.UnitPriceAppYmdLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.UnitPriceAppYmdLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UnitPriceAppYmdLabelEx1.Location = New System.Drawing.Point(688, 48)
        Me.UnitPriceAppYmdLabelEx1.Name = "UnitPriceAppYmdLabelEx1"
        Me.UnitPriceAppYmdLabelEx1.Size = New System.Drawing.Size(98, 17)
        Me.UnitPriceAppYmdLabelEx1.TabIndex = 10
        Me.UnitPriceAppYmdLabelEx1.Text = "単価適用日"
        '
        'KojiPlaceLabelEx1
        '
        Me.KojiPlaceLabelEx1.AutoSize = True
        Me.KojiPlaceLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.KojiPlaceLabelEx1.FieldName = "kouji_basyo"
        Me.KojiPlaceLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KojiPlaceLabelEx1.Location = New System.Drawing.Point(128, 104)
        Me.KojiPlaceLabelEx1.Name = "KojiPlaceLabelEx1"
        Me.KojiPlaceLabelEx1.Size = New System.Drawing.Size(296, 17)
        Me.KojiPlaceLabelEx1.TabIndex = 7
        Me.KojiPlaceLabelEx1.Text = "南方川　薩摩郡さつま町中津川地内"
        '
        'KojiNameLabelEx1
        '
        Me.KojiNameLabelEx1.AutoSize = True
        Me.KojiNameLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.KojiNameLabelEx1.FieldName = "kouji_name"
        Me.KojiNameLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KojiNameLabelEx1.Location = New System.Drawing.Point(128, 76)
        Me.KojiNameLabelEx1.Name = "KojiNameLabelEx1"
        Me.KojiNameLabelEx1.Size = New System.Drawing.Size(224, 17)
        Me.KojiNameLabelEx1.TabIndex = 6
        Me.KojiNameLabelEx1.Text = "第４号県単河川等防災工事"
        '
        'AreaLabelEx
        '
        Me.AreaLabelEx.AutoSize = True
        Me.AreaLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.AreaLabelEx.FieldName = "tiku_name"
        Me.AreaLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AreaLabelEx.Location = New System.Drawing.Point(128, 20)
        Me.AreaLabelEx.Name = "AreaLabelEx"
        Me.AreaLabelEx.Size = New System.Drawing.Size(152, 17)
        Me.AreaLabelEx.TabIndex = 4
        Me.AreaLabelEx.Text = "北薩②（宮之城）"
        '
        'AreaLabelEx1
        '
        Me.AreaLabelEx1.AutoSize = True
        Me.AreaLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.AreaLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AreaLabelEx1.Location = New System.Drawing.Point(32, 20)
        Me.AreaLabelEx1.Name = "AreaLabelEx1"
        Me.AreaLabelEx1.Size = New System.Drawing.Size(44, 17)
        Me.AreaLabelEx1.TabIndex = 0
        Me.AreaLabelEx1.Text = "地区"
        '
        'KojiNbrLabelEx2
        '
        Me.KojiNbrLabelEx2.AutoSize = True
        Me.KojiNbrLabelEx2.BackColor = System.Drawing.SystemColors.Control
        Me.KojiNbrLabelEx2.FieldName = "kouji_nbr"
        Me.KojiNbrLabelEx2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KojiNbrLabelEx2.Location = New System.Drawing.Point(128, 48)
        Me.KojiNbrLabelEx2.Name = "KojiNbrLabelEx2"
        Me.KojiNbrLabelEx2.Size = New System.Drawing.Size(35, 17)
        Me.KojiNbrLabelEx2.TabIndex = 5
        Me.KojiNbrLabelEx2.Text = "001"
        '
        'KojiNbrLabelEx1
        '
        Me.KojiNbrLabelEx1.AutoSize = True
        Me.KojiNbrLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.KojiNbrLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KojiNbrLabelEx1.Location = New System.Drawing.Point(32, 48)
        Me.KojiNbrLabelEx1.Name = "KojiNbrLabelEx1"
        Me.KojiNbrLabelEx1.Size = New System.Drawing.Size(80, 17)
        Me.KojiNbrLabelEx1.TabIndex = 1
        Me.KojiNbrLabelEx1.Text = "工事番号"
        '
        'KojiNameLabelEx
        '
        Me.KojiNameLabelEx.AutoSize = True
        Me.KojiNameLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KojiNameLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KojiNameLabelEx.Location = New System.Drawing.Point(32, 76)
        Me.KojiNameLabelEx.Name = "KojiNameLabelEx"
        Me.KojiNameLabelEx.Size = New System.Drawing.Size(62, 17)
        Me.KojiNameLabelEx.TabIndex = 2
        Me.KojiNameLabelEx.Text = "工事名"
        '
        'KojiPlaceLabelEx
        '
        Me.KojiPlaceLabelEx.AutoSize = True
        Me.KojiPlaceLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KojiPlaceLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KojiPlaceLabelEx.Location = New System.Drawing.Point(32, 104)
        Me.KojiPlaceLabelEx.Name = "KojiPlaceLabelEx"
        Me.KojiPlaceLabelEx.Size = New System.Drawing.Size(80, 17)
        Me.KojiPlaceLabelEx.TabIndex = 3
        Me.KojiPlaceLabelEx.Text = "工事場所"
        '
        'KousyuComboBoxEx
        '
        Me.KousyuComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.KousyuComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.KousyuComboBoxEx.DropDownWidth = 125
        Me.KousyuComboBoxEx.FieldName = "kousyu"
        Me.KousyuComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KousyuComboBoxEx.FormattingEnabled = True
        Me.KousyuComboBoxEx.Location = New System.Drawing.Point(410, 17)
        Me.KousyuComboBoxEx.Name = "KousyuComboBoxEx"
        Me.KousyuComboBoxEx.Size = New System.Drawing.Size(192, 24)
        Me.KousyuComboBoxEx.TabIndex = 9
        '
        'KousyuLabelEx
        '
        Me.KousyuLabelEx.AutoSize = True
        Me.KousyuLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KousyuLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KousyuLabelEx.Location = New System.Drawing.Point(330, 20)
        Me.KousyuLabelEx.Name = "KousyuLabelEx"
        Me.KousyuLabelEx.Size = New System.Drawing.Size(62, 17)
        Me.KousyuLabelEx.TabIndex = 8
        Me.KousyuLabelEx.Text = "工種名"
        '
        'KojiPanel4
        '
        Me.KojiPanel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KojiPanel4.Controls.Add(Me.MakeMdLabelEx1)
        Me.KojiPanel4.Controls.Add(Me.MakeMdLabelEx)
        Me.KojiPanel4.Controls.Add(Me.PriceRoundUpCheckBoxEx1)
        Me.KojiPanel4.Controls.Add(Me.YoteiPriceLabelEx1)
        Me.KojiPanel4.Controls.Add(Me.YoteiPriceTextBoxEx)
        Me.KojiPanel4.Controls.Add(Me.YoteiPriceLabelEx)
        Me.KojiPanel4.Location = New System.Drawing.Point(0, 172)
        Me.KojiPanel4.Name = "KojiPanel4"
        Me.KojiPanel4.Size = New System.Drawing.Size(944, 32)
        Me.KojiPanel4.TabIndex = 2
        '
        'MakeMdLabelEx1
        '
        Me.MakeMdLabelEx1.AutoSize = True
        Me.MakeMdLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.MakeMdLabelEx1.FieldName = "sakusei_ymd"
        Me.MakeMdLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MakeMdLabelEx1.Location = New System.Drawing.Point(782, 9)
        Me.MakeMdLabelEx1.Name = "MakeMdLabelEx1"
        Me.MakeMdLabelEx1.Size = New System.Drawing.Size(98, 17)
        Me.MakeMdLabelEx1.TabIndex = 5
        Me.MakeMdLabelEx1.Text = "2016/09/26"
        '
        'MakeMdLabelEx
        '
        Me.MakeMdLabelEx.AutoSize = True
        Me.MakeMdLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.MakeMdLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MakeMdLabelEx.Location = New System.Drawing.Point(688, 9)
        Me.MakeMdLabelEx.Name = "MakeMdLabelEx"
        Me.MakeMdLabelEx.Size = New System.Drawing.Size(80, 17)
        Me.MakeMdLabelEx.TabIndex = 4
        Me.MakeMdLabelEx.Text = "作成月日"
        '
        'PriceRoundUpCheckBoxEx1
        '
        Me.PriceRoundUpCheckBoxEx1.AutoSize = True
        Me.PriceRoundUpCheckBoxEx1.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.PriceRoundUpCheckBoxEx1.BackColor = System.Drawing.SystemColors.Control
        Me.PriceRoundUpCheckBoxEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PriceRoundUpCheckBoxEx1.Location = New System.Drawing.Point(333, 7)
        Me.PriceRoundUpCheckBoxEx1.MinimumSize = New System.Drawing.Size(13, 13)
        Me.PriceRoundUpCheckBoxEx1.Name = "PriceRoundUpCheckBoxEx1"
        Me.PriceRoundUpCheckBoxEx1.Size = New System.Drawing.Size(349, 19)
        Me.PriceRoundUpCheckBoxEx1.TabIndex = 3
        Me.PriceRoundUpCheckBoxEx1.Text = "調査基準価格切上（薩摩川内市発注のみ）"
        '
        'YoteiPriceLabelEx1
        '
        Me.YoteiPriceLabelEx1.AutoSize = True
        Me.YoteiPriceLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.YoteiPriceLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.YoteiPriceLabelEx1.Location = New System.Drawing.Point(282, 9)
        Me.YoteiPriceLabelEx1.Name = "YoteiPriceLabelEx1"
        Me.YoteiPriceLabelEx1.Size = New System.Drawing.Size(26, 17)
        Me.YoteiPriceLabelEx1.TabIndex = 2
        Me.YoteiPriceLabelEx1.Text = "円"
        '
        'YoteiPriceTextBoxEx
        '
        Me.YoteiPriceTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.YoteiPriceTextBoxEx.CallNameLinkingLabel = "YoteiPriceLabelEx"
        Me.YoteiPriceTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.CommaOnly
        Me.YoteiPriceTextBoxEx.DefaultValue = "0"
        Me.YoteiPriceTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.YoteiPriceTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericOnly
        Me.YoteiPriceTextBoxEx.Location = New System.Drawing.Point(131, 6)
        Me.YoteiPriceTextBoxEx.MaxLength = 12
        Me.YoteiPriceTextBoxEx.Name = "YoteiPriceTextBoxEx"
        Me.YoteiPriceTextBoxEx.Required = True
        Me.YoteiPriceTextBoxEx.Size = New System.Drawing.Size(145, 24)
        Me.YoteiPriceTextBoxEx.TabIndex = 1
        Me.YoteiPriceTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'YoteiPriceLabelEx
        '
        Me.YoteiPriceLabelEx.AutoSize = True
        Me.YoteiPriceLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.YoteiPriceLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.YoteiPriceLabelEx.Location = New System.Drawing.Point(32, 9)
        Me.YoteiPriceLabelEx.Name = "YoteiPriceLabelEx"
        Me.YoteiPriceLabelEx.Size = New System.Drawing.Size(80, 17)
        Me.YoteiPriceLabelEx.TabIndex = 0
        Me.YoteiPriceLabelEx.Text = "予定価格"
        '
        'KojiPanel3
        '
        Me.KojiPanel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KojiPanel3.Controls.Add(Me.SignDigitLabelEx2)
        Me.KojiPanel3.Controls.Add(Me.SingDigitLabelEx1)
        Me.KojiPanel3.Location = New System.Drawing.Point(0, 204)
        Me.KojiPanel3.Name = "KojiPanel3"
        Me.KojiPanel3.Size = New System.Drawing.Size(944, 134)
        Me.KojiPanel3.TabIndex = 3
        '
        'SignDigitLabelEx2
        '
        Me.SignDigitLabelEx2.AutoSize = True
        Me.SignDigitLabelEx2.BackColor = System.Drawing.SystemColors.Control
        Me.SignDigitLabelEx2.FieldName = "kurai_name"
        Me.SignDigitLabelEx2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SignDigitLabelEx2.Location = New System.Drawing.Point(782, 8)
        Me.SignDigitLabelEx2.Name = "SignDigitLabelEx2"
        Me.SignDigitLabelEx2.Size = New System.Drawing.Size(44, 17)
        Me.SignDigitLabelEx2.TabIndex = 1
        Me.SignDigitLabelEx2.Text = "２位"
        '
        'SingDigitLabelEx1
        '
        Me.SingDigitLabelEx1.AutoSize = True
        Me.SingDigitLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.SingDigitLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SingDigitLabelEx1.Location = New System.Drawing.Point(688, 8)
        Me.SingDigitLabelEx1.Name = "SingDigitLabelEx1"
        Me.SingDigitLabelEx1.Size = New System.Drawing.Size(62, 17)
        Me.SingDigitLabelEx1.TabIndex = 0
        Me.SingDigitLabelEx1.Text = "有効桁"
        '
        'CheckPriceCorrectionPanel
        '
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
        Me.CheckPriceCorrectionPanel.Controls.Add(Me.CpcLumpSumLabelEx)
        Me.CheckPriceCorrectionPanel.Controls.Add(Me.CpcIppanLabelEx)
        Me.CheckPriceCorrectionPanel.Controls.Add(Me.CpcGenbaLabelEx)
        Me.CheckPriceCorrectionPanel.Controls.Add(Me.CpcKasetuLabelEx)
        Me.CheckPriceCorrectionPanel.Controls.Add(Me.CpcChokuLabelEx)
        Me.CheckPriceCorrectionPanel.Controls.Add(Me.CheckPriceCorrectionLabelEx)
        Me.CheckPriceCorrectionPanel.Location = New System.Drawing.Point(0, 341)
        Me.CheckPriceCorrectionPanel.Name = "CheckPriceCorrectionPanel"
        Me.CheckPriceCorrectionPanel.Size = New System.Drawing.Size(318, 196)
        Me.CheckPriceCorrectionPanel.TabIndex = 4
        '
        'CpcEconomyLabelEx1
        '
        Me.CpcEconomyLabelEx1.AutoSize = True
        Me.CpcEconomyLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.CpcEconomyLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CpcEconomyLabelEx1.Location = New System.Drawing.Point(282, 166)
        Me.CpcEconomyLabelEx1.Name = "CpcEconomyLabelEx1"
        Me.CpcEconomyLabelEx1.Size = New System.Drawing.Size(17, 17)
        Me.CpcEconomyLabelEx1.TabIndex = 18
        Me.CpcEconomyLabelEx1.Text = "%"
        '
        'CpcEconomyTextBoxEx
        '
        Me.CpcEconomyTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.CpcEconomyTextBoxEx.CallNameLinkingLabel = "CpcEconomyLabelEx"
        Me.CpcEconomyTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.CommaOnly
        Me.CpcEconomyTextBoxEx.DecimalPlacesDigits = 1
        Me.CpcEconomyTextBoxEx.DefaultValue = "0"
        Me.CpcEconomyTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CpcEconomyTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Decimal
        Me.CpcEconomyTextBoxEx.IntegerPartDigits = 3
        Me.CpcEconomyTextBoxEx.Location = New System.Drawing.Point(171, 163)
        Me.CpcEconomyTextBoxEx.MaxLength = 3
        Me.CpcEconomyTextBoxEx.Name = "CpcEconomyTextBoxEx"
        Me.CpcEconomyTextBoxEx.Size = New System.Drawing.Size(105, 24)
        Me.CpcEconomyTextBoxEx.TabIndex = 12
        Me.CpcEconomyTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.CpcEconomyTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Percent
        '
        'CpcIkkatuLabelEx1
        '
        Me.CpcIkkatuLabelEx1.AutoSize = True
        Me.CpcIkkatuLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.CpcIkkatuLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CpcIkkatuLabelEx1.Location = New System.Drawing.Point(282, 141)
        Me.CpcIkkatuLabelEx1.Name = "CpcIkkatuLabelEx1"
        Me.CpcIkkatuLabelEx1.Size = New System.Drawing.Size(17, 17)
        Me.CpcIkkatuLabelEx1.TabIndex = 17
        Me.CpcIkkatuLabelEx1.Text = "%"
        '
        'CpcLumpSumTextBoxEx
        '
        Me.CpcLumpSumTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.CpcLumpSumTextBoxEx.CallNameLinkingLabel = "CpcLumpSumLabelEx"
        Me.CpcLumpSumTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.CommaOnly
        Me.CpcLumpSumTextBoxEx.DecimalPlacesDigits = 1
        Me.CpcLumpSumTextBoxEx.DefaultValue = "0"
        Me.CpcLumpSumTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CpcLumpSumTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Decimal
        Me.CpcLumpSumTextBoxEx.IntegerPartDigits = 3
        Me.CpcLumpSumTextBoxEx.Location = New System.Drawing.Point(171, 138)
        Me.CpcLumpSumTextBoxEx.MaxLength = 3
        Me.CpcLumpSumTextBoxEx.Name = "CpcLumpSumTextBoxEx"
        Me.CpcLumpSumTextBoxEx.Size = New System.Drawing.Size(105, 24)
        Me.CpcLumpSumTextBoxEx.TabIndex = 11
        Me.CpcLumpSumTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.CpcLumpSumTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Percent
        '
        'CpcIppanLabelEx1
        '
        Me.CpcIppanLabelEx1.AutoSize = True
        Me.CpcIppanLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.CpcIppanLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CpcIppanLabelEx1.Location = New System.Drawing.Point(282, 117)
        Me.CpcIppanLabelEx1.Name = "CpcIppanLabelEx1"
        Me.CpcIppanLabelEx1.Size = New System.Drawing.Size(17, 17)
        Me.CpcIppanLabelEx1.TabIndex = 16
        Me.CpcIppanLabelEx1.Text = "%"
        '
        'CpcIppanTextBoxEx
        '
        Me.CpcIppanTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.CpcIppanTextBoxEx.CallNameLinkingLabel = "CpcIppanLabelEx"
        Me.CpcIppanTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.CommaOnly
        Me.CpcIppanTextBoxEx.DecimalPlacesDigits = 1
        Me.CpcIppanTextBoxEx.DefaultValue = "0"
        Me.CpcIppanTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CpcIppanTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Decimal
        Me.CpcIppanTextBoxEx.IntegerPartDigits = 3
        Me.CpcIppanTextBoxEx.Location = New System.Drawing.Point(171, 113)
        Me.CpcIppanTextBoxEx.MaxLength = 3
        Me.CpcIppanTextBoxEx.Name = "CpcIppanTextBoxEx"
        Me.CpcIppanTextBoxEx.Required = True
        Me.CpcIppanTextBoxEx.Size = New System.Drawing.Size(105, 24)
        Me.CpcIppanTextBoxEx.TabIndex = 10
        Me.CpcIppanTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.CpcIppanTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Percent
        '
        'CpcGenbaLabelEx1
        '
        Me.CpcGenbaLabelEx1.AutoSize = True
        Me.CpcGenbaLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.CpcGenbaLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CpcGenbaLabelEx1.Location = New System.Drawing.Point(282, 91)
        Me.CpcGenbaLabelEx1.Name = "CpcGenbaLabelEx1"
        Me.CpcGenbaLabelEx1.Size = New System.Drawing.Size(17, 17)
        Me.CpcGenbaLabelEx1.TabIndex = 15
        Me.CpcGenbaLabelEx1.Text = "%"
        '
        'CpcGenbaTextBoxEx
        '
        Me.CpcGenbaTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.CpcGenbaTextBoxEx.CallNameLinkingLabel = "CpcGenbaLabelEx"
        Me.CpcGenbaTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.CommaOnly
        Me.CpcGenbaTextBoxEx.DecimalPlacesDigits = 1
        Me.CpcGenbaTextBoxEx.DefaultValue = "1"
        Me.CpcGenbaTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CpcGenbaTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Decimal
        Me.CpcGenbaTextBoxEx.IntegerPartDigits = 3
        Me.CpcGenbaTextBoxEx.Location = New System.Drawing.Point(171, 88)
        Me.CpcGenbaTextBoxEx.MaxLength = 3
        Me.CpcGenbaTextBoxEx.Name = "CpcGenbaTextBoxEx"
        Me.CpcGenbaTextBoxEx.Required = True
        Me.CpcGenbaTextBoxEx.Size = New System.Drawing.Size(105, 24)
        Me.CpcGenbaTextBoxEx.TabIndex = 9
        Me.CpcGenbaTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.CpcGenbaTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Percent
        '
        'CpcKasetuLabelEx1
        '
        Me.CpcKasetuLabelEx1.AutoSize = True
        Me.CpcKasetuLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.CpcKasetuLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CpcKasetuLabelEx1.Location = New System.Drawing.Point(282, 66)
        Me.CpcKasetuLabelEx1.Name = "CpcKasetuLabelEx1"
        Me.CpcKasetuLabelEx1.Size = New System.Drawing.Size(17, 17)
        Me.CpcKasetuLabelEx1.TabIndex = 14
        Me.CpcKasetuLabelEx1.Text = "%"
        '
        'CpcKasetuTextBoxEx
        '
        Me.CpcKasetuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.CpcKasetuTextBoxEx.CallNameLinkingLabel = "CpcKasetuLabelEx"
        Me.CpcKasetuTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.CommaOnly
        Me.CpcKasetuTextBoxEx.DecimalPlacesDigits = 1
        Me.CpcKasetuTextBoxEx.DefaultValue = "1"
        Me.CpcKasetuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CpcKasetuTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Decimal
        Me.CpcKasetuTextBoxEx.IntegerPartDigits = 3
        Me.CpcKasetuTextBoxEx.Location = New System.Drawing.Point(171, 63)
        Me.CpcKasetuTextBoxEx.MaxLength = 3
        Me.CpcKasetuTextBoxEx.Name = "CpcKasetuTextBoxEx"
        Me.CpcKasetuTextBoxEx.Required = True
        Me.CpcKasetuTextBoxEx.Size = New System.Drawing.Size(105, 24)
        Me.CpcKasetuTextBoxEx.TabIndex = 8
        Me.CpcKasetuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.CpcKasetuTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Percent
        '
        'CpcChokuLabelEx1
        '
        Me.CpcChokuLabelEx1.AutoSize = True
        Me.CpcChokuLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.CpcChokuLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CpcChokuLabelEx1.Location = New System.Drawing.Point(282, 41)
        Me.CpcChokuLabelEx1.Name = "CpcChokuLabelEx1"
        Me.CpcChokuLabelEx1.Size = New System.Drawing.Size(17, 17)
        Me.CpcChokuLabelEx1.TabIndex = 13
        Me.CpcChokuLabelEx1.Text = "%"
        '
        'CpcChokuTextBoxEx
        '
        Me.CpcChokuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.CpcChokuTextBoxEx.CallNameLinkingLabel = "CpcChokuLabelEx"
        Me.CpcChokuTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.CommaOnly
        Me.CpcChokuTextBoxEx.DecimalPlacesDigits = 1
        Me.CpcChokuTextBoxEx.DefaultValue = "1"
        Me.CpcChokuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CpcChokuTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Decimal
        Me.CpcChokuTextBoxEx.IntegerPartDigits = 3
        Me.CpcChokuTextBoxEx.Location = New System.Drawing.Point(171, 38)
        Me.CpcChokuTextBoxEx.MaxLength = 3
        Me.CpcChokuTextBoxEx.Name = "CpcChokuTextBoxEx"
        Me.CpcChokuTextBoxEx.Required = True
        Me.CpcChokuTextBoxEx.Size = New System.Drawing.Size(105, 24)
        Me.CpcChokuTextBoxEx.TabIndex = 7
        Me.CpcChokuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.CpcChokuTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Percent
        '
        'CpcEconomyLabelEx
        '
        Me.CpcEconomyLabelEx.AutoSize = True
        Me.CpcEconomyLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.CpcEconomyLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CpcEconomyLabelEx.Location = New System.Drawing.Point(32, 166)
        Me.CpcEconomyLabelEx.Name = "CpcEconomyLabelEx"
        Me.CpcEconomyLabelEx.Size = New System.Drawing.Size(98, 17)
        Me.CpcEconomyLabelEx.TabIndex = 6
        Me.CpcEconomyLabelEx.Text = "経済対策費"
        '
        'CpcLumpSumLabelEx
        '
        Me.CpcLumpSumLabelEx.AutoSize = True
        Me.CpcLumpSumLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.CpcLumpSumLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CpcLumpSumLabelEx.Location = New System.Drawing.Point(32, 141)
        Me.CpcLumpSumLabelEx.Name = "CpcLumpSumLabelEx"
        Me.CpcLumpSumLabelEx.Size = New System.Drawing.Size(116, 17)
        Me.CpcLumpSumLabelEx.TabIndex = 5
        Me.CpcLumpSumLabelEx.Text = "一括計上価格"
        '
        'CpcIppanLabelEx
        '
        Me.CpcIppanLabelEx.AutoSize = True
        Me.CpcIppanLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.CpcIppanLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CpcIppanLabelEx.Location = New System.Drawing.Point(32, 116)
        Me.CpcIppanLabelEx.Name = "CpcIppanLabelEx"
        Me.CpcIppanLabelEx.Size = New System.Drawing.Size(98, 17)
        Me.CpcIppanLabelEx.TabIndex = 4
        Me.CpcIppanLabelEx.Text = "一般管理費"
        '
        'CpcGenbaLabelEx
        '
        Me.CpcGenbaLabelEx.AutoSize = True
        Me.CpcGenbaLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.CpcGenbaLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CpcGenbaLabelEx.Location = New System.Drawing.Point(32, 91)
        Me.CpcGenbaLabelEx.Name = "CpcGenbaLabelEx"
        Me.CpcGenbaLabelEx.Size = New System.Drawing.Size(98, 17)
        Me.CpcGenbaLabelEx.TabIndex = 3
        Me.CpcGenbaLabelEx.Text = "現場管理費"
        '
        'CpcKasetuLabelEx
        '
        Me.CpcKasetuLabelEx.AutoSize = True
        Me.CpcKasetuLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.CpcKasetuLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CpcKasetuLabelEx.Location = New System.Drawing.Point(32, 66)
        Me.CpcKasetuLabelEx.Name = "CpcKasetuLabelEx"
        Me.CpcKasetuLabelEx.Size = New System.Drawing.Size(98, 17)
        Me.CpcKasetuLabelEx.TabIndex = 2
        Me.CpcKasetuLabelEx.Text = "共通仮設費"
        '
        'CpcChokuLabelEx
        '
        Me.CpcChokuLabelEx.AutoSize = True
        Me.CpcChokuLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.CpcChokuLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CpcChokuLabelEx.Location = New System.Drawing.Point(32, 41)
        Me.CpcChokuLabelEx.Name = "CpcChokuLabelEx"
        Me.CpcChokuLabelEx.Size = New System.Drawing.Size(98, 17)
        Me.CpcChokuLabelEx.TabIndex = 1
        Me.CpcChokuLabelEx.Text = "直接工事費"
        '
        'CheckPriceCorrectionLabelEx
        '
        Me.CheckPriceCorrectionLabelEx.AutoSize = True
        Me.CheckPriceCorrectionLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.CheckPriceCorrectionLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckPriceCorrectionLabelEx.Location = New System.Drawing.Point(32, 16)
        Me.CheckPriceCorrectionLabelEx.Name = "CheckPriceCorrectionLabelEx"
        Me.CheckPriceCorrectionLabelEx.Size = New System.Drawing.Size(170, 17)
        Me.CheckPriceCorrectionLabelEx.TabIndex = 0
        Me.CheckPriceCorrectionLabelEx.Text = "調査基準価格補正値"
        '
        'MarumePanel
        '
        Me.MarumePanel.Controls.Add(Me.MarumePanel1)
        Me.MarumePanel.Controls.Add(Me.MarumeLabelEx)
        Me.MarumePanel.Location = New System.Drawing.Point(324, 379)
        Me.MarumePanel.Name = "MarumePanel"
        Me.MarumePanel.Size = New System.Drawing.Size(620, 43)
        Me.MarumePanel.TabIndex = 8
        Me.MarumePanel.Visible = False
        '
        'MarumePanel1
        '
        Me.MarumePanel1.Controls.Add(Me.MarumeRadioButtonEx2)
        Me.MarumePanel1.Controls.Add(Me.MarumeRadioButtonEx1)
        Me.MarumePanel1.Location = New System.Drawing.Point(104, -3)
        Me.MarumePanel1.Name = "MarumePanel1"
        Me.MarumePanel1.Size = New System.Drawing.Size(504, 37)
        Me.MarumePanel1.TabIndex = 1
        '
        'MarumeRadioButtonEx2
        '
        Me.MarumeRadioButtonEx2.AutoSize = True
        Me.MarumeRadioButtonEx2.BackColor = System.Drawing.SystemColors.Control
        Me.MarumeRadioButtonEx2.ButtonSelectionColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.MarumeRadioButtonEx2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MarumeRadioButtonEx2.Location = New System.Drawing.Point(212, 3)
        Me.MarumeRadioButtonEx2.Name = "MarumeRadioButtonEx2"
        Me.MarumeRadioButtonEx2.Size = New System.Drawing.Size(209, 21)
        Me.MarumeRadioButtonEx2.TabIndex = 1
        Me.MarumeRadioButtonEx2.TabStop = True
        Me.MarumeRadioButtonEx2.Text = "消費税込みで千円丸め"
        '
        'MarumeRadioButtonEx1
        '
        Me.MarumeRadioButtonEx1.AutoSize = True
        Me.MarumeRadioButtonEx1.BackColor = System.Drawing.SystemColors.Control
        Me.MarumeRadioButtonEx1.ButtonSelectionColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.MarumeRadioButtonEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MarumeRadioButtonEx1.Location = New System.Drawing.Point(23, 3)
        Me.MarumeRadioButtonEx1.Name = "MarumeRadioButtonEx1"
        Me.MarumeRadioButtonEx1.Size = New System.Drawing.Size(191, 21)
        Me.MarumeRadioButtonEx1.TabIndex = 0
        Me.MarumeRadioButtonEx1.TabStop = True
        Me.MarumeRadioButtonEx1.Text = "工事価格で千円丸め"
        '
        'MarumeLabelEx
        '
        Me.MarumeLabelEx.AutoSize = True
        Me.MarumeLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.MarumeLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MarumeLabelEx.Location = New System.Drawing.Point(6, 8)
        Me.MarumeLabelEx.Name = "MarumeLabelEx"
        Me.MarumeLabelEx.Size = New System.Drawing.Size(116, 17)
        Me.MarumeLabelEx.TabIndex = 0
        Me.MarumeLabelEx.Text = "工事費丸め方"
        '
        'WaterGroupBox1
        '
        Me.WaterGroupBox1.Controls.Add(Me.ImageUpRadioButtonEx)
        Me.WaterGroupBox1.Controls.Add(Me.ImageUpRadioButtonEx1)
        Me.WaterGroupBox1.Enabled = False
        Me.WaterGroupBox1.Location = New System.Drawing.Point(324, 438)
        Me.WaterGroupBox1.Name = "WaterGroupBox1"
        Me.WaterGroupBox1.Size = New System.Drawing.Size(389, 65)
        Me.WaterGroupBox1.TabIndex = 9
        Me.WaterGroupBox1.TabStop = False
        Me.WaterGroupBox1.Text = "水道工事における管材費の現場環境改善費対象額"
        Me.WaterGroupBox1.Visible = False
        '
        'ImageUpRadioButtonEx
        '
        Me.ImageUpRadioButtonEx.AutoSize = True
        Me.ImageUpRadioButtonEx.BackColor = System.Drawing.SystemColors.Control
        Me.ImageUpRadioButtonEx.ButtonSelectionColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.ImageUpRadioButtonEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ImageUpRadioButtonEx.Location = New System.Drawing.Point(55, 18)
        Me.ImageUpRadioButtonEx.Name = "ImageUpRadioButtonEx"
        Me.ImageUpRadioButtonEx.Size = New System.Drawing.Size(281, 21)
        Me.ImageUpRadioButtonEx.TabIndex = 0
        Me.ImageUpRadioButtonEx.TabStop = True
        Me.ImageUpRadioButtonEx.Text = "現場環境改善費(管材費の半分)"
        Me.ImageUpRadioButtonEx.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'ImageUpRadioButtonEx1
        '
        Me.ImageUpRadioButtonEx1.AutoSize = True
        Me.ImageUpRadioButtonEx1.BackColor = System.Drawing.SystemColors.Control
        Me.ImageUpRadioButtonEx1.ButtonSelectionColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.ImageUpRadioButtonEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ImageUpRadioButtonEx1.Location = New System.Drawing.Point(55, 40)
        Me.ImageUpRadioButtonEx1.Name = "ImageUpRadioButtonEx1"
        Me.ImageUpRadioButtonEx1.Size = New System.Drawing.Size(407, 21)
        Me.ImageUpRadioButtonEx1.TabIndex = 1
        Me.ImageUpRadioButtonEx1.TabStop = True
        Me.ImageUpRadioButtonEx1.Text = "現場環境改善費(管材費の全額)薩摩川内市のみ"
        Me.ImageUpRadioButtonEx1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'HasuComboBoxEx1
        '
        Me.HasuComboBoxEx1.BackColor = System.Drawing.SystemColors.Window
        Me.HasuComboBoxEx1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HasuComboBoxEx1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HasuComboBoxEx1.FormattingEnabled = True
        Me.HasuComboBoxEx1.Location = New System.Drawing.Point(519, 345)
        Me.HasuComboBoxEx1.Name = "HasuComboBoxEx1"
        Me.HasuComboBoxEx1.Size = New System.Drawing.Size(105, 24)
        Me.HasuComboBoxEx1.TabIndex = 7
        '
        'HasuLabelEx1
        '
        Me.HasuLabelEx1.AutoSize = True
        Me.HasuLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HasuLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HasuLabelEx1.Location = New System.Drawing.Point(496, 350)
        Me.HasuLabelEx1.Name = "HasuLabelEx1"
        Me.HasuLabelEx1.Size = New System.Drawing.Size(26, 17)
        Me.HasuLabelEx1.TabIndex = 6
        Me.HasuLabelEx1.Text = "第"
        '
        'HasuCheckBoxEx1
        '
        Me.HasuCheckBoxEx1.AutoSize = True
        Me.HasuCheckBoxEx1.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.HasuCheckBoxEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HasuCheckBoxEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HasuCheckBoxEx1.Location = New System.Drawing.Point(324, 349)
        Me.HasuCheckBoxEx1.MinimumSize = New System.Drawing.Size(13, 13)
        Me.HasuCheckBoxEx1.Name = "HasuCheckBoxEx1"
        Me.HasuCheckBoxEx1.Size = New System.Drawing.Size(166, 17)
        Me.HasuCheckBoxEx1.TabIndex = 5
        Me.HasuCheckBoxEx1.Text = "工種の端数調整をする"
        '
        'CpcLumpLabelEx
        '
        Me.CpcLumpLabelEx.AutoSize = True
        Me.CpcLumpLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.CpcLumpLabelEx.FieldName = "kouji_basyo"
        Me.CpcLumpLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CpcLumpLabelEx.Location = New System.Drawing.Point(330, 484)
        Me.CpcLumpLabelEx.Name = "CpcLumpLabelEx"
        Me.CpcLumpLabelEx.Size = New System.Drawing.Size(669, 20)
        Me.CpcLumpLabelEx.TabIndex = 10
        Me.CpcLumpLabelEx.Text = "一括計上価格がある場合は指名通知書等に記載の補正値を入力して下さい"
        '
        'CpcLumpLabelEx
        '
        Me.CpcLumpLabelEx.AutoSize = True
        Me.CpcLumpLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.CpcLumpLabelEx.FieldName = "kouji_basyo"
        Me.CpcLumpLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CpcLumpLabelEx.Location = New System.Drawing.Point(330, 511)
        Me.CpcLumpLabelEx.Name = "CpcLumpLabelEx"
        Me.CpcLumpLabelEx.Size = New System.Drawing.Size(584, 17)
        Me.CpcLumpLabelEx.TabIndex = 10
        Me.CpcLumpLabelEx.Text = "一括計上価格がある場合は特記事項等に記載の補正値を入力して下さい"
        '
        'C0230Form
        '
        Me.ClientSize = New System.Drawing.Size(944, 562)
        Me.Controls.Add(Me.CpcLumpLabelEx)
        Me.Controls.Add(Me.HasuComboBoxEx1)
        Me.Controls.Add(Me.WaterGroupBox1)
        Me.Controls.Add(Me.HasuLabelEx1)
        Me.Controls.Add(Me.MarumePanel)
        Me.Controls.Add(Me.HasuCheckBoxEx1)
        Me.Controls.Add(Me.CheckPriceCorrectionPanel)
        Me.Controls.Add(Me.KojiPanel3)
        Me.Controls.Add(Me.KojiPanel4)
        Me.Controls.Add(Me.KojiPanel1)
        Me.Controls.Add(Me.HeaderPanel)
        Me.DatabaseConnectionName = "local"
        Me.Name = "C0230Form"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Evdadex - [ {0} ] 調査基準価格"
        Me.Controls.SetChildIndex(Me.HeaderPanel, 0)
        Me.Controls.SetChildIndex(Me.KojiPanel1, 0)
        Me.Controls.SetChildIndex(Me.KojiPanel4, 0)
        Me.Controls.SetChildIndex(Me.KojiPanel3, 0)
        Me.Controls.SetChildIndex(Me.CheckPriceCorrectionPanel, 0)
        Me.Controls.SetChildIndex(Me.HasuCheckBoxEx1, 0)
        Me.Controls.SetChildIndex(Me.MarumePanel, 0)
        Me.Controls.SetChildIndex(Me.HasuLabelEx1, 0)
        Me.Controls.SetChildIndex(Me.WaterGroupBox1, 0)
        Me.Controls.SetChildIndex(Me.HasuComboBoxEx1, 0)
        Me.Controls.SetChildIndex(Me.CpcLumpLabelEx, 0)
        Me.HeaderPanel.ResumeLayout(False)
        Me.KojiPanel1.ResumeLayout(False)
        Me.KojiPanel1.PerformLayout()
        Me.KojiPanel4.ResumeLayout(False)
        Me.KojiPanel4.PerformLayout()
        Me.KojiPanel3.ResumeLayout(False)
        Me.KojiPanel3.PerformLayout()
        Me.CheckPriceCorrectionPanel.ResumeLayout(False)
        Me.CheckPriceCorrectionPanel.PerformLayout()
        Me.MarumePanel.ResumeLayout(False)
        Me.MarumePanel.PerformLayout()
        Me.MarumePanel1.ResumeLayout(False)
        Me.MarumePanel1.PerformLayout()
        Me.WaterGroupBox1.ResumeLayout(False)
        Me.WaterGroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
