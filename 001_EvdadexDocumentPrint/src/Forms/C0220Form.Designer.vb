Namespace Forms
Partial Class C0220Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.CngExcelButton = New System.Windows.Forms.Button()
        Me.ReferenceButton = New System.Windows.Forms.Button()
        Me.AllPanel = New System.Windows.Forms.Panel()
        Me.KojiPanel0 = New System.Windows.Forms.Panel()
        Me.AreaLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.AreaLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.KousyuComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        Me.KousyuLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.KojiPanel1 = New System.Windows.Forms.Panel()
        Me.UnitPriceAppYmdLabelEx2 = New Tortalix.Standard.Controls.LabelEx()
        Me.OrderOrganLabelEx2 = New Tortalix.Standard.Controls.LabelEx()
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
        Me.KojiPanel2 = New System.Windows.Forms.Panel()
        Me.TeichoHeightLabelEx2 = New Tortalix.Standard.Controls.LabelEx()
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
        Me.KojiPanel3 = New System.Windows.Forms.Panel()
        Me.WaterGroupBox1 = New System.Windows.Forms.GroupBox()
        Me.HasuComboBoxEx1 = New Tortalix.Standard.Controls.ComboBoxEx()
        Me.HasuLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HasuCheckBoxEx1 = New Tortalix.Standard.Controls.CheckBoxEx()
        Me.ImageUpRadioButtonEx = New Tortalix.Standard.Controls.RadioButtonEx()
        Me.ImageUpRadioButtonEx1 = New Tortalix.Standard.Controls.RadioButtonEx()
        Me.SignDigitLabelEx2 = New Tortalix.Standard.Controls.LabelEx()
        Me.SingDigitLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.ExpensesLabelEx2 = New Tortalix.Standard.Controls.LabelEx()
        Me.ExpensesTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.ExpensesLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.AreaCorrectionComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        Me.AreaCorrectionLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.RinsetuKojiExpTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.RinsetuKojiExpLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.ImageUpLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.RinsetuKojiHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.ImageUpComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        Me.RinsetuKojiHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.RinsetuKojiHiLabelEx2 = New Tortalix.Standard.Controls.LabelEx()
        Me.PrintGroupBox = New System.Windows.Forms.GroupBox()
        Me.OwnerNameComboBoxEx1 = New Tortalix.Standard.Controls.ComboBoxEx()
        Me.MarumePanel = New System.Windows.Forms.Panel()
        Me.MarumeRadioButtonEx2 = New Tortalix.Standard.Controls.RadioButtonEx()
        Me.MarumeRadioButtonEx1 = New Tortalix.Standard.Controls.RadioButtonEx()
        Me.FormatPanel = New System.Windows.Forms.Panel()
        Me.FormatRadioButtonEx1 = New Tortalix.Standard.Controls.RadioButtonEx()
        Me.FormatRadioButtonEx2 = New Tortalix.Standard.Controls.RadioButtonEx()
        Me.DispKuraiComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        Me.TankaRateTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.OwnerNameTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.TraderAdrsTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.TraderNameTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.MarumeLabelEx = New Tortalix.Standard.Controls.LabelEx()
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
        Me.ExpensesCorrectionPanel = New System.Windows.Forms.Panel()
        Me.ECKojiCngTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.ECKojiFirstTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.ECKojiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.ECIppanCngTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.ECIppanFirstTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.ECIppanLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.ECGenbaCngTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.ECGenbaFirstTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.ECGenbaLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.ECImageUpCngTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.ECImageUpFirstTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.ECImageUpLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.ECKasetuHiCngTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.ECKasetuHiFirstTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.ECKasetuHiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.ChangeLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.FirstLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.ExpensesCorrectionLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.HeaderPanel.SuspendLayout()
        Me.AllPanel.SuspendLayout()
        Me.KojiPanel0.SuspendLayout()
        Me.KojiPanel1.SuspendLayout()
        Me.KojiPanel2.SuspendLayout()
        Me.KojiPanel3.SuspendLayout()
        Me.WaterGroupBox1.SuspendLayout()
        Me.PrintGroupBox.SuspendLayout()
        Me.MarumePanel.SuspendLayout()
        Me.FormatPanel.SuspendLayout()
        Me.ExpensesCorrectionPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Controls.Add(Me.CloseButton)
        Me.HeaderPanel.Controls.Add(Me.PrintButton)
        Me.HeaderPanel.Controls.Add(Me.CngExcelButton)
        Me.HeaderPanel.Controls.Add(Me.ReferenceButton)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderPanel.Location = New System.Drawing.Point(0, 0)
        Me.HeaderPanel.Name = "HeaderPanel"
        Me.HeaderPanel.Size = New System.Drawing.Size(1264, 45)
        Me.HeaderPanel.TabIndex = 0
        '
        'CloseButton
        '
        Me.CloseButton.Image = Global.Evdadex.DocumentPrint.My.Resources.Resources.close
        Me.CloseButton.Location = New System.Drawing.Point(1132, 3)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(125, 39)
        Me.CloseButton.TabIndex = 3
        Me.CloseButton.Text = "閉じる"
        Me.CloseButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CloseButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'PrintButton
        '
        Me.PrintButton.Image = Global.Evdadex.DocumentPrint.My.Resources.Resources.print
        Me.PrintButton.Location = New System.Drawing.Point(1007, 3)
        Me.PrintButton.Name = "PrintButton"
        Me.PrintButton.Size = New System.Drawing.Size(125, 39)
        Me.PrintButton.TabIndex = 2
        Me.PrintButton.Text = "印刷"
        Me.PrintButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PrintButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.PrintButton.UseVisualStyleBackColor = True
        '
        'CngExcelButton
        '
        Me.CngExcelButton.Location = New System.Drawing.Point(882, 3)
        Me.CngExcelButton.Name = "CngExcelButton"
        Me.CngExcelButton.Size = New System.Drawing.Size(125, 39)
        Me.CngExcelButton.TabIndex = 1
        Me.CngExcelButton.Text = "ｴｸｾﾙﾃﾞｰﾀ変換"
        Me.CngExcelButton.UseVisualStyleBackColor = True
        '
        'ReferenceButton
        '
        Me.ReferenceButton.Image = Global.Evdadex.DocumentPrint.My.Resources.Resources.help
        Me.ReferenceButton.Location = New System.Drawing.Point(7, 3)
        Me.ReferenceButton.Name = "ReferenceButton"
        Me.ReferenceButton.Size = New System.Drawing.Size(125, 39)
        Me.ReferenceButton.TabIndex = 0
        Me.ReferenceButton.Text = "ヘルプ"
        Me.ReferenceButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ReferenceButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ReferenceButton.UseVisualStyleBackColor = True
        '
        'AllPanel
        '
        Me.AllPanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.AllPanel.Controls.Add(Me.KojiPanel0)
        Me.AllPanel.Controls.Add(Me.KojiPanel1)
        Me.AllPanel.Controls.Add(Me.KojiPanel2)
        Me.AllPanel.Controls.Add(Me.KojiPanel3)
        Me.AllPanel.Controls.Add(Me.PrintGroupBox)
        Me.AllPanel.Controls.Add(Me.ExpensesCorrectionPanel)
        Me.AllPanel.Location = New System.Drawing.Point(0, 48)
        Me.AllPanel.Name = "AllPanel"
        Me.AllPanel.Size = New System.Drawing.Size(1264, 609)
        Me.AllPanel.TabIndex = 1
        '
        'KojiPanel0
        '
        Me.KojiPanel0.Controls.Add(Me.AreaLabelEx1)
        Me.KojiPanel0.Controls.Add(Me.AreaLabelEx)
        Me.KojiPanel0.Controls.Add(Me.KousyuComboBoxEx)
        Me.KojiPanel0.Controls.Add(Me.KousyuLabelEx)
        Me.KojiPanel0.Location = New System.Drawing.Point(7, 4)
        Me.KojiPanel0.Name = "KojiPanel0"
        Me.KojiPanel0.Size = New System.Drawing.Size(1250, 28)
        Me.KojiPanel0.TabIndex = 0
        '
        'AreaLabelEx1
        '
        Me.AreaLabelEx1.AutoSize = True
        Me.AreaLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.AreaLabelEx1.FieldName = "tiku_name"
        Me.AreaLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AreaLabelEx1.Location = New System.Drawing.Point(144, 7)
        Me.AreaLabelEx1.Name = "AreaLabelEx1"
        Me.AreaLabelEx1.Size = New System.Drawing.Size(0, 13)
        Me.AreaLabelEx1.TabIndex = 1
        '
        'AreaLabelEx
        '
        Me.AreaLabelEx.AutoSize = True
        Me.AreaLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.AreaLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AreaLabelEx.Location = New System.Drawing.Point(26, 6)
        Me.AreaLabelEx.Name = "AreaLabelEx"
        Me.AreaLabelEx.Size = New System.Drawing.Size(35, 13)
        Me.AreaLabelEx.TabIndex = 0
        Me.AreaLabelEx.Text = "地区"
        '
        'KousyuComboBoxEx
        '
        Me.KousyuComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.KousyuComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.KousyuComboBoxEx.DropDownWidth = 125
        Me.KousyuComboBoxEx.FieldName = "kousyu"
        Me.KousyuComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KousyuComboBoxEx.FormattingEnabled = True
        Me.KousyuComboBoxEx.Location = New System.Drawing.Point(397, 3)
        Me.KousyuComboBoxEx.Name = "KousyuComboBoxEx"
        Me.KousyuComboBoxEx.Size = New System.Drawing.Size(305, 21)
        Me.KousyuComboBoxEx.TabIndex = 3
        '
        'KousyuLabelEx
        '
        Me.KousyuLabelEx.AutoSize = True
        Me.KousyuLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KousyuLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KousyuLabelEx.Location = New System.Drawing.Point(315, 7)
        Me.KousyuLabelEx.Name = "KousyuLabelEx"
        Me.KousyuLabelEx.Size = New System.Drawing.Size(49, 13)
        Me.KousyuLabelEx.TabIndex = 2
        Me.KousyuLabelEx.Text = "工種名"
        '
        'KojiPanel1
        '
        Me.KojiPanel1.Controls.Add(Me.UnitPriceAppYmdLabelEx2)
        Me.KojiPanel1.Controls.Add(Me.OrderOrganLabelEx2)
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
        Me.KojiPanel1.Location = New System.Drawing.Point(7, 35)
        Me.KojiPanel1.Name = "KojiPanel1"
        Me.KojiPanel1.Size = New System.Drawing.Size(1250, 98)
        Me.KojiPanel1.TabIndex = 1
        '
        'UnitPriceAppYmdLabelEx2
        '
        Me.UnitPriceAppYmdLabelEx2.AutoSize = True
        Me.UnitPriceAppYmdLabelEx2.BackColor = System.Drawing.SystemColors.Control
        Me.UnitPriceAppYmdLabelEx2.FieldName = "j_tan_tek_ymd"
        Me.UnitPriceAppYmdLabelEx2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UnitPriceAppYmdLabelEx2.Location = New System.Drawing.Point(1083, 11)
        Me.UnitPriceAppYmdLabelEx2.Name = "UnitPriceAppYmdLabelEx2"
        Me.UnitPriceAppYmdLabelEx2.Size = New System.Drawing.Size(119, 13)
        Me.UnitPriceAppYmdLabelEx2.TabIndex = 10
        Me.UnitPriceAppYmdLabelEx2.Text = "平成28年04月01日"
        '
        'OrderOrganLabelEx2
        '
        Me.OrderOrganLabelEx2.AutoSize = True
        Me.OrderOrganLabelEx2.BackColor = System.Drawing.SystemColors.Control
        Me.OrderOrganLabelEx2.FieldName = "hatyu_name"
        Me.OrderOrganLabelEx2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OrderOrganLabelEx2.Location = New System.Drawing.Point(1083, 67)
        Me.OrderOrganLabelEx2.Name = "OrderOrganLabelEx2"
        Me.OrderOrganLabelEx2.Size = New System.Drawing.Size(0, 13)
        Me.OrderOrganLabelEx2.TabIndex = 13
        '
        'KojiNameTextBoxEx
        '
        Me.KojiNameTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.KojiNameTextBoxEx.Enabled = False
        Me.KojiNameTextBoxEx.FieldName = "kouji_name"
        Me.KojiNameTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KojiNameTextBoxEx.Location = New System.Drawing.Point(146, 32)
        Me.KojiNameTextBoxEx.Name = "KojiNameTextBoxEx"
        Me.KojiNameTextBoxEx.Size = New System.Drawing.Size(805, 20)
        Me.KojiNameTextBoxEx.TabIndex = 5
        '
        'KojiNbrLabelEx2
        '
        Me.KojiNbrLabelEx2.AutoSize = True
        Me.KojiNbrLabelEx2.BackColor = System.Drawing.SystemColors.Control
        Me.KojiNbrLabelEx2.FieldName = "kouji_nbr"
        Me.KojiNbrLabelEx2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KojiNbrLabelEx2.Location = New System.Drawing.Point(144, 11)
        Me.KojiNbrLabelEx2.Name = "KojiNbrLabelEx2"
        Me.KojiNbrLabelEx2.Size = New System.Drawing.Size(42, 13)
        Me.KojiNbrLabelEx2.TabIndex = 3
        Me.KojiNbrLabelEx2.Text = "00001"
        '
        'KojiNbrLabelEx1
        '
        Me.KojiNbrLabelEx1.AutoSize = True
        Me.KojiNbrLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.KojiNbrLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KojiNbrLabelEx1.Location = New System.Drawing.Point(23, 11)
        Me.KojiNbrLabelEx1.Name = "KojiNbrLabelEx1"
        Me.KojiNbrLabelEx1.Size = New System.Drawing.Size(63, 13)
        Me.KojiNbrLabelEx1.TabIndex = 0
        Me.KojiNbrLabelEx1.Text = "工事番号"
        '
        'KojiNameLabelEx
        '
        Me.KojiNameLabelEx.AutoSize = True
        Me.KojiNameLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KojiNameLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KojiNameLabelEx.Location = New System.Drawing.Point(23, 39)
        Me.KojiNameLabelEx.Name = "KojiNameLabelEx"
        Me.KojiNameLabelEx.Size = New System.Drawing.Size(49, 13)
        Me.KojiNameLabelEx.TabIndex = 1
        Me.KojiNameLabelEx.Text = "工事名"
        '
        'OrderOrganLabelEx1
        '
        Me.OrderOrganLabelEx1.AutoSize = True
        Me.OrderOrganLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.OrderOrganLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OrderOrganLabelEx1.Location = New System.Drawing.Point(1000, 67)
        Me.OrderOrganLabelEx1.Name = "OrderOrganLabelEx1"
        Me.OrderOrganLabelEx1.Size = New System.Drawing.Size(63, 13)
        Me.OrderOrganLabelEx1.TabIndex = 9
        Me.OrderOrganLabelEx1.Text = "発注機関"
        '
        'KojiPlaceLabelEx
        '
        Me.KojiPlaceLabelEx.AutoSize = True
        Me.KojiPlaceLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KojiPlaceLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KojiPlaceLabelEx.Location = New System.Drawing.Point(23, 67)
        Me.KojiPlaceLabelEx.Name = "KojiPlaceLabelEx"
        Me.KojiPlaceLabelEx.Size = New System.Drawing.Size(63, 13)
        Me.KojiPlaceLabelEx.TabIndex = 2
        Me.KojiPlaceLabelEx.Text = "工事場所"
        '
        'ConsumptionTaxLabelEx2
        '
        Me.ConsumptionTaxLabelEx2.AutoSize = True
        Me.ConsumptionTaxLabelEx2.BackColor = System.Drawing.SystemColors.Control
        Me.ConsumptionTaxLabelEx2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ConsumptionTaxLabelEx2.Location = New System.Drawing.Point(1198, 39)
        Me.ConsumptionTaxLabelEx2.Name = "ConsumptionTaxLabelEx2"
        Me.ConsumptionTaxLabelEx2.Size = New System.Drawing.Size(14, 13)
        Me.ConsumptionTaxLabelEx2.TabIndex = 12
        Me.ConsumptionTaxLabelEx2.Text = "%"
        '
        'ConsumptionTaxTextBoxEx
        '
        Me.ConsumptionTaxTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.ConsumptionTaxTextBoxEx.FieldName = "shohi_zei"
        Me.ConsumptionTaxTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ConsumptionTaxTextBoxEx.Location = New System.Drawing.Point(1086, 36)
        Me.ConsumptionTaxTextBoxEx.Name = "ConsumptionTaxTextBoxEx"
        Me.ConsumptionTaxTextBoxEx.Size = New System.Drawing.Size(105, 20)
        Me.ConsumptionTaxTextBoxEx.TabIndex = 11
        Me.ConsumptionTaxTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ConsumptionTaxLabelEx1
        '
        Me.ConsumptionTaxLabelEx1.AutoSize = True
        Me.ConsumptionTaxLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.ConsumptionTaxLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ConsumptionTaxLabelEx1.Location = New System.Drawing.Point(1000, 39)
        Me.ConsumptionTaxLabelEx1.Name = "ConsumptionTaxLabelEx1"
        Me.ConsumptionTaxLabelEx1.Size = New System.Drawing.Size(49, 13)
        Me.ConsumptionTaxLabelEx1.TabIndex = 8
        Me.ConsumptionTaxLabelEx1.Text = "消費税"
        '
        'KojiPlaceTextBoxEx
        '
        Me.KojiPlaceTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.KojiPlaceTextBoxEx.FieldName = "kouji_basyo"
        Me.KojiPlaceTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KojiPlaceTextBoxEx.Location = New System.Drawing.Point(146, 64)
        Me.KojiPlaceTextBoxEx.Name = "KojiPlaceTextBoxEx"
        Me.KojiPlaceTextBoxEx.Size = New System.Drawing.Size(805, 20)
        Me.KojiPlaceTextBoxEx.TabIndex = 6
        '
        'UnitPriceAppYmdLabelEx1
        '
        Me.UnitPriceAppYmdLabelEx1.AutoSize = True
        Me.UnitPriceAppYmdLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.UnitPriceAppYmdLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UnitPriceAppYmdLabelEx1.Location = New System.Drawing.Point(1000, 11)
        Me.UnitPriceAppYmdLabelEx1.Name = "UnitPriceAppYmdLabelEx1"
        Me.UnitPriceAppYmdLabelEx1.Size = New System.Drawing.Size(77, 13)
        Me.UnitPriceAppYmdLabelEx1.TabIndex = 7
        Me.UnitPriceAppYmdLabelEx1.Text = "単価適用日"
        '
        'FirstOrChangeComboBoxEx
        '
        Me.FirstOrChangeComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.FirstOrChangeComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FirstOrChangeComboBoxEx.Enabled = False
        Me.FirstOrChangeComboBoxEx.FieldName = "kouji_kbn"
        Me.FirstOrChangeComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FirstOrChangeComboBoxEx.FormattingEnabled = True
        Me.FirstOrChangeComboBoxEx.Location = New System.Drawing.Point(400, 8)
        Me.FirstOrChangeComboBoxEx.Name = "FirstOrChangeComboBoxEx"
        Me.FirstOrChangeComboBoxEx.Size = New System.Drawing.Size(126, 21)
        Me.FirstOrChangeComboBoxEx.TabIndex = 4
        '
        'KojiPanel2
        '
        Me.KojiPanel2.Controls.Add(Me.TeichoHeightLabelEx2)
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
        Me.KojiPanel2.Location = New System.Drawing.Point(7, 135)
        Me.KojiPanel2.Name = "KojiPanel2"
        Me.KojiPanel2.Size = New System.Drawing.Size(1250, 35)
        Me.KojiPanel2.TabIndex = 2
        '
        'TeichoHeightLabelEx2
        '
        Me.TeichoHeightLabelEx2.AutoSize = True
        Me.TeichoHeightLabelEx2.BackColor = System.Drawing.SystemColors.Control
        Me.TeichoHeightLabelEx2.Enabled = False
        Me.TeichoHeightLabelEx2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TeichoHeightLabelEx2.Location = New System.Drawing.Point(758, 12)
        Me.TeichoHeightLabelEx2.Name = "TeichoHeightLabelEx2"
        Me.TeichoHeightLabelEx2.Size = New System.Drawing.Size(21, 13)
        Me.TeichoHeightLabelEx2.TabIndex = 8
        Me.TeichoHeightLabelEx2.Text = "ｍ"
        '
        'PriceRoundUpCheckBoxEx1
        '
        Me.PriceRoundUpCheckBoxEx1.AutoSize = True
        Me.PriceRoundUpCheckBoxEx1.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.PriceRoundUpCheckBoxEx1.BackColor = System.Drawing.SystemColors.Control
        Me.PriceRoundUpCheckBoxEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PriceRoundUpCheckBoxEx1.Location = New System.Drawing.Point(827, 12)
        Me.PriceRoundUpCheckBoxEx1.MinimumSize = New System.Drawing.Size(13, 13)
        Me.PriceRoundUpCheckBoxEx1.Name = "PriceRoundUpCheckBoxEx1"
        Me.PriceRoundUpCheckBoxEx1.Size = New System.Drawing.Size(124, 17)
        Me.PriceRoundUpCheckBoxEx1.TabIndex = 9
        Me.PriceRoundUpCheckBoxEx1.Text = "調査基準額切上"
        '
        'TeichoHeightTextBoxEx
        '
        Me.TeichoHeightTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.TeichoHeightTextBoxEx.DefaultValue = "0"
        Me.TeichoHeightTextBoxEx.Enabled = False
        Me.TeichoHeightTextBoxEx.FieldName = "takasa"
        Me.TeichoHeightTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TeichoHeightTextBoxEx.Location = New System.Drawing.Point(652, 9)
        Me.TeichoHeightTextBoxEx.Name = "TeichoHeightTextBoxEx"
        Me.TeichoHeightTextBoxEx.Size = New System.Drawing.Size(100, 20)
        Me.TeichoHeightTextBoxEx.TabIndex = 7
        Me.TeichoHeightTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TeichoHeightLabelEx1
        '
        Me.TeichoHeightLabelEx1.AutoSize = True
        Me.TeichoHeightLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.TeichoHeightLabelEx1.Enabled = False
        Me.TeichoHeightLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TeichoHeightLabelEx1.Location = New System.Drawing.Point(566, 12)
        Me.TeichoHeightLabelEx1.Name = "TeichoHeightLabelEx1"
        Me.TeichoHeightLabelEx1.Size = New System.Drawing.Size(63, 13)
        Me.TeichoHeightLabelEx1.TabIndex = 6
        Me.TeichoHeightLabelEx1.Text = "堤頂高さ"
        '
        'HosyoComboBoxEx
        '
        Me.HosyoComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HosyoComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HosyoComboBoxEx.FieldName = "hosyou"
        Me.HosyoComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HosyoComboBoxEx.FormattingEnabled = True
        Me.HosyoComboBoxEx.Location = New System.Drawing.Point(1086, 9)
        Me.HosyoComboBoxEx.Name = "HosyoComboBoxEx"
        Me.HosyoComboBoxEx.Size = New System.Drawing.Size(126, 21)
        Me.HosyoComboBoxEx.TabIndex = 11
        '
        'HosyoLabelEx
        '
        Me.HosyoLabelEx.AutoSize = True
        Me.HosyoLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.HosyoLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HosyoLabelEx.Location = New System.Drawing.Point(1000, 12)
        Me.HosyoLabelEx.Name = "HosyoLabelEx"
        Me.HosyoLabelEx.Size = New System.Drawing.Size(63, 13)
        Me.HosyoLabelEx.TabIndex = 10
        Me.HosyoLabelEx.Text = "補償方法"
        '
        'BeforPayLateLabelEx1
        '
        Me.BeforPayLateLabelEx1.AutoSize = True
        Me.BeforPayLateLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.BeforPayLateLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BeforPayLateLabelEx1.Location = New System.Drawing.Point(23, 12)
        Me.BeforPayLateLabelEx1.Name = "BeforPayLateLabelEx1"
        Me.BeforPayLateLabelEx1.Size = New System.Drawing.Size(63, 13)
        Me.BeforPayLateLabelEx1.TabIndex = 0
        Me.BeforPayLateLabelEx1.Text = "前払金率"
        '
        'BeforPayRateTextBoxEx
        '
        Me.BeforPayRateTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.BeforPayRateTextBoxEx.DefaultValue = "0"
        Me.BeforPayRateTextBoxEx.FieldName = "maebarai"
        Me.BeforPayRateTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.BeforPayRateTextBoxEx.Location = New System.Drawing.Point(146, 9)
        Me.BeforPayRateTextBoxEx.Name = "BeforPayRateTextBoxEx"
        Me.BeforPayRateTextBoxEx.Size = New System.Drawing.Size(105, 20)
        Me.BeforPayRateTextBoxEx.TabIndex = 1
        Me.BeforPayRateTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BeforPayRateLabelEx2
        '
        Me.BeforPayRateLabelEx2.AutoSize = True
        Me.BeforPayRateLabelEx2.BackColor = System.Drawing.SystemColors.Control
        Me.BeforPayRateLabelEx2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BeforPayRateLabelEx2.Location = New System.Drawing.Point(258, 13)
        Me.BeforPayRateLabelEx2.Name = "BeforPayRateLabelEx2"
        Me.BeforPayRateLabelEx2.Size = New System.Drawing.Size(14, 13)
        Me.BeforPayRateLabelEx2.TabIndex = 2
        Me.BeforPayRateLabelEx2.Text = "%"
        '
        'JikiHoseiLabelEx2
        '
        Me.JikiHoseiLabelEx2.AutoSize = True
        Me.JikiHoseiLabelEx2.BackColor = System.Drawing.SystemColors.Control
        Me.JikiHoseiLabelEx2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.JikiHoseiLabelEx2.Location = New System.Drawing.Point(503, 13)
        Me.JikiHoseiLabelEx2.Name = "JikiHoseiLabelEx2"
        Me.JikiHoseiLabelEx2.Size = New System.Drawing.Size(14, 13)
        Me.JikiHoseiLabelEx2.TabIndex = 5
        Me.JikiHoseiLabelEx2.Text = "%"
        '
        'JikiHoseiTextBoxEx
        '
        Me.JikiHoseiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.JikiHoseiTextBoxEx.DefaultValue = "0"
        Me.JikiHoseiTextBoxEx.FieldName = "jiki_hosei"
        Me.JikiHoseiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.JikiHoseiTextBoxEx.Location = New System.Drawing.Point(397, 9)
        Me.JikiHoseiTextBoxEx.Name = "JikiHoseiTextBoxEx"
        Me.JikiHoseiTextBoxEx.Size = New System.Drawing.Size(100, 20)
        Me.JikiHoseiTextBoxEx.TabIndex = 4
        Me.JikiHoseiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'JikiHoseiLabelEx1
        '
        Me.JikiHoseiLabelEx1.AutoSize = True
        Me.JikiHoseiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.JikiHoseiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.JikiHoseiLabelEx1.Location = New System.Drawing.Point(315, 13)
        Me.JikiHoseiLabelEx1.Name = "JikiHoseiLabelEx1"
        Me.JikiHoseiLabelEx1.Size = New System.Drawing.Size(63, 13)
        Me.JikiHoseiLabelEx1.TabIndex = 3
        Me.JikiHoseiLabelEx1.Text = "時期補正"
        '
        'KojiPanel3
        '
        Me.KojiPanel3.Controls.Add(Me.WaterGroupBox1)
        Me.KojiPanel3.Controls.Add(Me.SignDigitLabelEx2)
        Me.KojiPanel3.Controls.Add(Me.SingDigitLabelEx1)
        Me.KojiPanel3.Controls.Add(Me.ExpensesLabelEx2)
        Me.KojiPanel3.Controls.Add(Me.ExpensesTextBoxEx)
        Me.KojiPanel3.Controls.Add(Me.ExpensesLabelEx1)
        Me.KojiPanel3.Controls.Add(Me.AreaCorrectionComboBoxEx)
        Me.KojiPanel3.Controls.Add(Me.AreaCorrectionLabelEx)
        Me.KojiPanel3.Controls.Add(Me.RinsetuKojiExpTextBoxEx)
        Me.KojiPanel3.Controls.Add(Me.RinsetuKojiExpLabelEx)
        Me.KojiPanel3.Controls.Add(Me.ImageUpLabelEx)
        Me.KojiPanel3.Controls.Add(Me.RinsetuKojiHiLabelEx1)
        Me.KojiPanel3.Controls.Add(Me.ImageUpComboBoxEx)
        Me.KojiPanel3.Controls.Add(Me.RinsetuKojiHiTextBoxEx)
        Me.KojiPanel3.Controls.Add(Me.RinsetuKojiHiLabelEx2)
        Me.KojiPanel3.Location = New System.Drawing.Point(7, 171)
        Me.KojiPanel3.Name = "KojiPanel3"
        Me.KojiPanel3.Size = New System.Drawing.Size(1250, 169)
        Me.KojiPanel3.TabIndex = 3
        '
        'WaterGroupBox1
        '
        Me.WaterGroupBox1.Controls.Add(Me.HasuComboBoxEx1)
        Me.WaterGroupBox1.Controls.Add(Me.HasuLabelEx1)
        Me.WaterGroupBox1.Controls.Add(Me.HasuCheckBoxEx1)
        Me.WaterGroupBox1.Controls.Add(Me.ImageUpRadioButtonEx)
        Me.WaterGroupBox1.Controls.Add(Me.ImageUpRadioButtonEx1)
        Me.WaterGroupBox1.Location = New System.Drawing.Point(823, 67)
        Me.WaterGroupBox1.Name = "WaterGroupBox1"
        Me.WaterGroupBox1.Size = New System.Drawing.Size(389, 90)
        Me.WaterGroupBox1.TabIndex = 14
        Me.WaterGroupBox1.TabStop = False
        Me.WaterGroupBox1.Text = "水道工事における管材費の現場環境改善費対象額"
        Me.WaterGroupBox1.Visible = False
        '
        'HasuComboBoxEx1
        '
        Me.HasuComboBoxEx1.BackColor = System.Drawing.SystemColors.Window
        Me.HasuComboBoxEx1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HasuComboBoxEx1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HasuComboBoxEx1.FormattingEnabled = True
        Me.HasuComboBoxEx1.Location = New System.Drawing.Point(258, 60)
        Me.HasuComboBoxEx1.Name = "HasuComboBoxEx1"
        Me.HasuComboBoxEx1.Size = New System.Drawing.Size(105, 21)
        Me.HasuComboBoxEx1.TabIndex = 4
        '
        'HasuLabelEx1
        '
        Me.HasuLabelEx1.AutoSize = True
        Me.HasuLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HasuLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HasuLabelEx1.Location = New System.Drawing.Point(235, 65)
        Me.HasuLabelEx1.Name = "HasuLabelEx1"
        Me.HasuLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.HasuLabelEx1.TabIndex = 3
        Me.HasuLabelEx1.Text = "第"
        '
        'HasuCheckBoxEx1
        '
        Me.HasuCheckBoxEx1.AutoSize = True
        Me.HasuCheckBoxEx1.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.HasuCheckBoxEx1.BackColor = System.Drawing.SystemColors.Control
        Me.HasuCheckBoxEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HasuCheckBoxEx1.Location = New System.Drawing.Point(50, 64)
        Me.HasuCheckBoxEx1.MinimumSize = New System.Drawing.Size(13, 13)
        Me.HasuCheckBoxEx1.Name = "HasuCheckBoxEx1"
        Me.HasuCheckBoxEx1.Size = New System.Drawing.Size(166, 17)
        Me.HasuCheckBoxEx1.TabIndex = 2
        Me.HasuCheckBoxEx1.Text = "工種の端数調整をする"
        '
        'ImageUpRadioButtonEx
        '
        Me.ImageUpRadioButtonEx.AutoSize = True
        Me.ImageUpRadioButtonEx.BackColor = System.Drawing.SystemColors.Control
        Me.ImageUpRadioButtonEx.ButtonSelectionColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.ImageUpRadioButtonEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ImageUpRadioButtonEx.Location = New System.Drawing.Point(50, 19)
        Me.ImageUpRadioButtonEx.Name = "ImageUpRadioButtonEx"
        Me.ImageUpRadioButtonEx.Size = New System.Drawing.Size(221, 17)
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
        Me.ImageUpRadioButtonEx1.Location = New System.Drawing.Point(50, 41)
        Me.ImageUpRadioButtonEx1.Name = "ImageUpRadioButtonEx1"
        Me.ImageUpRadioButtonEx1.Size = New System.Drawing.Size(319, 17)
        Me.ImageUpRadioButtonEx1.TabIndex = 1
        Me.ImageUpRadioButtonEx1.TabStop = True
        Me.ImageUpRadioButtonEx1.Text = "現場環境改善費(管材費の全額)薩摩川内市のみ"
        Me.ImageUpRadioButtonEx1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'SignDigitLabelEx2
        '
        Me.SignDigitLabelEx2.AutoSize = True
        Me.SignDigitLabelEx2.BackColor = System.Drawing.SystemColors.Control
        Me.SignDigitLabelEx2.FieldName = "kurai_name"
        Me.SignDigitLabelEx2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SignDigitLabelEx2.Location = New System.Drawing.Point(1083, 44)
        Me.SignDigitLabelEx2.Name = "SignDigitLabelEx2"
        Me.SignDigitLabelEx2.Size = New System.Drawing.Size(0, 13)
        Me.SignDigitLabelEx2.TabIndex = 13
        '
        'SingDigitLabelEx1
        '
        Me.SingDigitLabelEx1.AutoSize = True
        Me.SingDigitLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.SingDigitLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SingDigitLabelEx1.Location = New System.Drawing.Point(1000, 44)
        Me.SingDigitLabelEx1.Name = "SingDigitLabelEx1"
        Me.SingDigitLabelEx1.Size = New System.Drawing.Size(49, 13)
        Me.SingDigitLabelEx1.TabIndex = 10
        Me.SingDigitLabelEx1.Text = "有効桁"
        '
        'ExpensesLabelEx2
        '
        Me.ExpensesLabelEx2.AutoSize = True
        Me.ExpensesLabelEx2.BackColor = System.Drawing.SystemColors.Control
        Me.ExpensesLabelEx2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExpensesLabelEx2.Location = New System.Drawing.Point(1198, 16)
        Me.ExpensesLabelEx2.Name = "ExpensesLabelEx2"
        Me.ExpensesLabelEx2.Size = New System.Drawing.Size(14, 13)
        Me.ExpensesLabelEx2.TabIndex = 12
        Me.ExpensesLabelEx2.Text = "%"
        '
        'ExpensesTextBoxEx
        '
        Me.ExpensesTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.ExpensesTextBoxEx.FieldName = "keihi_ritsu"
        Me.ExpensesTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ExpensesTextBoxEx.Location = New System.Drawing.Point(1086, 13)
        Me.ExpensesTextBoxEx.Name = "ExpensesTextBoxEx"
        Me.ExpensesTextBoxEx.Size = New System.Drawing.Size(100, 20)
        Me.ExpensesTextBoxEx.TabIndex = 11
        Me.ExpensesTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ExpensesLabelEx1
        '
        Me.ExpensesLabelEx1.AutoSize = True
        Me.ExpensesLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.ExpensesLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExpensesLabelEx1.Location = New System.Drawing.Point(1000, 16)
        Me.ExpensesLabelEx1.Name = "ExpensesLabelEx1"
        Me.ExpensesLabelEx1.Size = New System.Drawing.Size(49, 13)
        Me.ExpensesLabelEx1.TabIndex = 9
        Me.ExpensesLabelEx1.Text = "経費率"
        '
        'AreaCorrectionComboBoxEx
        '
        Me.AreaCorrectionComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.AreaCorrectionComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AreaCorrectionComboBoxEx.FieldName = "tiku_hosei"
        Me.AreaCorrectionComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.AreaCorrectionComboBoxEx.FormattingEnabled = True
        Me.AreaCorrectionComboBoxEx.Location = New System.Drawing.Point(511, 13)
        Me.AreaCorrectionComboBoxEx.Name = "AreaCorrectionComboBoxEx"
        Me.AreaCorrectionComboBoxEx.Size = New System.Drawing.Size(306, 21)
        Me.AreaCorrectionComboBoxEx.TabIndex = 7
        '
        'AreaCorrectionLabelEx
        '
        Me.AreaCorrectionLabelEx.AutoSize = True
        Me.AreaCorrectionLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.AreaCorrectionLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AreaCorrectionLabelEx.Location = New System.Drawing.Point(442, 16)
        Me.AreaCorrectionLabelEx.Name = "AreaCorrectionLabelEx"
        Me.AreaCorrectionLabelEx.Size = New System.Drawing.Size(63, 13)
        Me.AreaCorrectionLabelEx.TabIndex = 5
        Me.AreaCorrectionLabelEx.Text = "地区補正"
        '
        'RinsetuKojiExpTextBoxEx
        '
        Me.RinsetuKojiExpTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.RinsetuKojiExpTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.RinsetuKojiExpTextBoxEx.Location = New System.Drawing.Point(511, 44)
        Me.RinsetuKojiExpTextBoxEx.Multiline = True
        Me.RinsetuKojiExpTextBoxEx.Name = "RinsetuKojiExpTextBoxEx"
        Me.RinsetuKojiExpTextBoxEx.Size = New System.Drawing.Size(306, 113)
        Me.RinsetuKojiExpTextBoxEx.TabIndex = 8
        '
        'RinsetuKojiExpLabelEx
        '
        Me.RinsetuKojiExpLabelEx.AutoSize = True
        Me.RinsetuKojiExpLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.RinsetuKojiExpLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RinsetuKojiExpLabelEx.Location = New System.Drawing.Point(400, 47)
        Me.RinsetuKojiExpLabelEx.Name = "RinsetuKojiExpLabelEx"
        Me.RinsetuKojiExpLabelEx.Size = New System.Drawing.Size(105, 13)
        Me.RinsetuKojiExpLabelEx.TabIndex = 6
        Me.RinsetuKojiExpLabelEx.Text = "隣接工事費説明"
        '
        'ImageUpLabelEx
        '
        Me.ImageUpLabelEx.AutoSize = True
        Me.ImageUpLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.ImageUpLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ImageUpLabelEx.Location = New System.Drawing.Point(23, 16)
        Me.ImageUpLabelEx.Name = "ImageUpLabelEx"
        Me.ImageUpLabelEx.Size = New System.Drawing.Size(105, 13)
        Me.ImageUpLabelEx.TabIndex = 0
        Me.ImageUpLabelEx.Text = "現場環境改善費"
        '
        'RinsetuKojiHiLabelEx1
        '
        Me.RinsetuKojiHiLabelEx1.AutoSize = True
        Me.RinsetuKojiHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.RinsetuKojiHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RinsetuKojiHiLabelEx1.Location = New System.Drawing.Point(23, 44)
        Me.RinsetuKojiHiLabelEx1.Name = "RinsetuKojiHiLabelEx1"
        Me.RinsetuKojiHiLabelEx1.Size = New System.Drawing.Size(77, 13)
        Me.RinsetuKojiHiLabelEx1.TabIndex = 1
        Me.RinsetuKojiHiLabelEx1.Text = "隣接工事費"
        '
        'ImageUpComboBoxEx
        '
        Me.ImageUpComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.ImageUpComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ImageUpComboBoxEx.FieldName = "image_up"
        Me.ImageUpComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ImageUpComboBoxEx.FormattingEnabled = True
        Me.ImageUpComboBoxEx.Location = New System.Drawing.Point(147, 13)
        Me.ImageUpComboBoxEx.Name = "ImageUpComboBoxEx"
        Me.ImageUpComboBoxEx.Size = New System.Drawing.Size(231, 21)
        Me.ImageUpComboBoxEx.TabIndex = 2
        '
        'RinsetuKojiHiTextBoxEx
        '
        Me.RinsetuKojiHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.RinsetuKojiHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.RinsetuKojiHiTextBoxEx.Location = New System.Drawing.Point(147, 41)
        Me.RinsetuKojiHiTextBoxEx.Name = "RinsetuKojiHiTextBoxEx"
        Me.RinsetuKojiHiTextBoxEx.Size = New System.Drawing.Size(138, 20)
        Me.RinsetuKojiHiTextBoxEx.TabIndex = 3
        '
        'RinsetuKojiHiLabelEx2
        '
        Me.RinsetuKojiHiLabelEx2.AutoSize = True
        Me.RinsetuKojiHiLabelEx2.BackColor = System.Drawing.SystemColors.Control
        Me.RinsetuKojiHiLabelEx2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RinsetuKojiHiLabelEx2.Location = New System.Drawing.Point(293, 44)
        Me.RinsetuKojiHiLabelEx2.Name = "RinsetuKojiHiLabelEx2"
        Me.RinsetuKojiHiLabelEx2.Size = New System.Drawing.Size(21, 13)
        Me.RinsetuKojiHiLabelEx2.TabIndex = 4
        Me.RinsetuKojiHiLabelEx2.Text = "円"
        '
        'PrintGroupBox
        '
        Me.PrintGroupBox.Controls.Add(Me.OwnerNameComboBoxEx1)
        Me.PrintGroupBox.Controls.Add(Me.MarumePanel)
        Me.PrintGroupBox.Controls.Add(Me.FormatPanel)
        Me.PrintGroupBox.Controls.Add(Me.DispKuraiComboBoxEx)
        Me.PrintGroupBox.Controls.Add(Me.TankaRateTextBoxEx)
        Me.PrintGroupBox.Controls.Add(Me.OwnerNameTextBoxEx)
        Me.PrintGroupBox.Controls.Add(Me.TraderAdrsTextBoxEx)
        Me.PrintGroupBox.Controls.Add(Me.TraderNameTextBoxEx)
        Me.PrintGroupBox.Controls.Add(Me.MarumeLabelEx)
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
        Me.PrintGroupBox.Location = New System.Drawing.Point(518, 346)
        Me.PrintGroupBox.Name = "PrintGroupBox"
        Me.PrintGroupBox.Size = New System.Drawing.Size(739, 260)
        Me.PrintGroupBox.TabIndex = 5
        Me.PrintGroupBox.TabStop = False
        Me.PrintGroupBox.Text = "印刷内容"
        '
        'OwnerNameComboBoxEx1
        '
        Me.OwnerNameComboBoxEx1.BackColor = System.Drawing.SystemColors.Window
        Me.OwnerNameComboBoxEx1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OwnerNameComboBoxEx1.FormattingEnabled = True
        Me.OwnerNameComboBoxEx1.Location = New System.Drawing.Point(141, 172)
        Me.OwnerNameComboBoxEx1.Name = "OwnerNameComboBoxEx1"
        Me.OwnerNameComboBoxEx1.Size = New System.Drawing.Size(176, 21)
        Me.OwnerNameComboBoxEx1.TabIndex = 14
        '
        'MarumePanel
        '
        Me.MarumePanel.Controls.Add(Me.MarumeRadioButtonEx2)
        Me.MarumePanel.Controls.Add(Me.MarumeRadioButtonEx1)
        Me.MarumePanel.Location = New System.Drawing.Point(141, 227)
        Me.MarumePanel.Name = "MarumePanel"
        Me.MarumePanel.Size = New System.Drawing.Size(527, 28)
        Me.MarumePanel.TabIndex = 19
        '
        'MarumeRadioButtonEx2
        '
        Me.MarumeRadioButtonEx2.AutoSize = True
        Me.MarumeRadioButtonEx2.BackColor = System.Drawing.SystemColors.Control
        Me.MarumeRadioButtonEx2.ButtonSelectionColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.MarumeRadioButtonEx2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MarumeRadioButtonEx2.Location = New System.Drawing.Point(163, 3)
        Me.MarumeRadioButtonEx2.Name = "MarumeRadioButtonEx2"
        Me.MarumeRadioButtonEx2.Size = New System.Drawing.Size(165, 17)
        Me.MarumeRadioButtonEx2.TabIndex = 0
        Me.MarumeRadioButtonEx2.TabStop = True
        Me.MarumeRadioButtonEx2.Text = "消費税込みで千円丸め"
        '
        'MarumeRadioButtonEx1
        '
        Me.MarumeRadioButtonEx1.AutoSize = True
        Me.MarumeRadioButtonEx1.BackColor = System.Drawing.SystemColors.Control
        Me.MarumeRadioButtonEx1.ButtonSelectionColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.MarumeRadioButtonEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MarumeRadioButtonEx1.Location = New System.Drawing.Point(3, 3)
        Me.MarumeRadioButtonEx1.Name = "MarumeRadioButtonEx1"
        Me.MarumeRadioButtonEx1.Size = New System.Drawing.Size(151, 17)
        Me.MarumeRadioButtonEx1.TabIndex = 1
        Me.MarumeRadioButtonEx1.TabStop = True
        Me.MarumeRadioButtonEx1.Text = "工事価格で千円丸め"
        '
        'FormatPanel
        '
        Me.FormatPanel.Controls.Add(Me.FormatRadioButtonEx1)
        Me.FormatPanel.Controls.Add(Me.FormatRadioButtonEx2)
        Me.FormatPanel.Location = New System.Drawing.Point(141, 25)
        Me.FormatPanel.Name = "FormatPanel"
        Me.FormatPanel.Size = New System.Drawing.Size(370, 30)
        Me.FormatPanel.TabIndex = 8
        '
        'FormatRadioButtonEx1
        '
        Me.FormatRadioButtonEx1.AutoSize = True
        Me.FormatRadioButtonEx1.BackColor = System.Drawing.SystemColors.Control
        Me.FormatRadioButtonEx1.ButtonSelectionColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.FormatRadioButtonEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FormatRadioButtonEx1.Location = New System.Drawing.Point(3, 7)
        Me.FormatRadioButtonEx1.Name = "FormatRadioButtonEx1"
        Me.FormatRadioButtonEx1.Size = New System.Drawing.Size(81, 17)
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
        Me.FormatRadioButtonEx2.Size = New System.Drawing.Size(165, 17)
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
        Me.DispKuraiComboBoxEx.Location = New System.Drawing.Point(446, 201)
        Me.DispKuraiComboBoxEx.Name = "DispKuraiComboBoxEx"
        Me.DispKuraiComboBoxEx.Size = New System.Drawing.Size(121, 21)
        Me.DispKuraiComboBoxEx.TabIndex = 18
        '
        'TankaRateTextBoxEx
        '
        Me.TankaRateTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.TankaRateTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Empty
        Me.TankaRateTextBoxEx.DefaultValue = "1.000"
        Me.TankaRateTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TankaRateTextBoxEx.Location = New System.Drawing.Point(141, 200)
        Me.TankaRateTextBoxEx.Name = "TankaRateTextBoxEx"
        Me.TankaRateTextBoxEx.Size = New System.Drawing.Size(176, 20)
        Me.TankaRateTextBoxEx.TabIndex = 16
        Me.TankaRateTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'OwnerNameTextBoxEx
        '
        Me.OwnerNameTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.OwnerNameTextBoxEx.FieldName = "representative"
        Me.OwnerNameTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OwnerNameTextBoxEx.Location = New System.Drawing.Point(338, 172)
        Me.OwnerNameTextBoxEx.Name = "OwnerNameTextBoxEx"
        Me.OwnerNameTextBoxEx.Size = New System.Drawing.Size(303, 20)
        Me.OwnerNameTextBoxEx.TabIndex = 15
        '
        'TraderAdrsTextBoxEx
        '
        Me.TraderAdrsTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.TraderAdrsTextBoxEx.FieldName = "address"
        Me.TraderAdrsTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TraderAdrsTextBoxEx.Location = New System.Drawing.Point(141, 145)
        Me.TraderAdrsTextBoxEx.Name = "TraderAdrsTextBoxEx"
        Me.TraderAdrsTextBoxEx.Size = New System.Drawing.Size(500, 20)
        Me.TraderAdrsTextBoxEx.TabIndex = 13
        '
        'TraderNameTextBoxEx
        '
        Me.TraderNameTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.TraderNameTextBoxEx.FieldName = "contract_name"
        Me.TraderNameTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TraderNameTextBoxEx.Location = New System.Drawing.Point(141, 117)
        Me.TraderNameTextBoxEx.Name = "TraderNameTextBoxEx"
        Me.TraderNameTextBoxEx.Size = New System.Drawing.Size(500, 20)
        Me.TraderNameTextBoxEx.TabIndex = 12
        '
        'MarumeLabelEx
        '
        Me.MarumeLabelEx.AutoSize = True
        Me.MarumeLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.MarumeLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MarumeLabelEx.Location = New System.Drawing.Point(28, 232)
        Me.MarumeLabelEx.Name = "MarumeLabelEx"
        Me.MarumeLabelEx.Size = New System.Drawing.Size(105, 13)
        Me.MarumeLabelEx.TabIndex = 7
        Me.MarumeLabelEx.Text = "工事費等丸め方"
        '
        'DispKuraiLabelEx
        '
        Me.DispKuraiLabelEx.AutoSize = True
        Me.DispKuraiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.DispKuraiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DispKuraiLabelEx.Location = New System.Drawing.Point(335, 204)
        Me.DispKuraiLabelEx.Name = "DispKuraiLabelEx"
        Me.DispKuraiLabelEx.Size = New System.Drawing.Size(105, 13)
        Me.DispKuraiLabelEx.TabIndex = 17
        Me.DispKuraiLabelEx.Text = "入札金額表示位"
        '
        'TankaRateLabelEx
        '
        Me.TankaRateLabelEx.AutoSize = True
        Me.TankaRateLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.TankaRateLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TankaRateLabelEx.Location = New System.Drawing.Point(28, 204)
        Me.TankaRateLabelEx.Name = "TankaRateLabelEx"
        Me.TankaRateLabelEx.Size = New System.Drawing.Size(63, 13)
        Me.TankaRateLabelEx.TabIndex = 6
        Me.TankaRateLabelEx.Text = "単価比率"
        '
        'OwnerNameLabelEx
        '
        Me.OwnerNameLabelEx.AutoSize = True
        Me.OwnerNameLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.OwnerNameLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OwnerNameLabelEx.Location = New System.Drawing.Point(28, 176)
        Me.OwnerNameLabelEx.Name = "OwnerNameLabelEx"
        Me.OwnerNameLabelEx.Size = New System.Drawing.Size(63, 13)
        Me.OwnerNameLabelEx.TabIndex = 5
        Me.OwnerNameLabelEx.Text = "代表者名"
        '
        'TraderAdrsLabelEx
        '
        Me.TraderAdrsLabelEx.AutoSize = True
        Me.TraderAdrsLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.TraderAdrsLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TraderAdrsLabelEx.Location = New System.Drawing.Point(28, 148)
        Me.TraderAdrsLabelEx.Name = "TraderAdrsLabelEx"
        Me.TraderAdrsLabelEx.Size = New System.Drawing.Size(63, 13)
        Me.TraderAdrsLabelEx.TabIndex = 4
        Me.TraderAdrsLabelEx.Text = "業者住所"
        '
        'TraderNameLabelEx
        '
        Me.TraderNameLabelEx.AutoSize = True
        Me.TraderNameLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.TraderNameLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TraderNameLabelEx.Location = New System.Drawing.Point(28, 120)
        Me.TraderNameLabelEx.Name = "TraderNameLabelEx"
        Me.TraderNameLabelEx.Size = New System.Drawing.Size(77, 13)
        Me.TraderNameLabelEx.TabIndex = 3
        Me.TraderNameLabelEx.Text = "打出業者名"
        '
        'KeisyoComboBoxEx
        '
        Me.KeisyoComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.KeisyoComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.KeisyoComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KeisyoComboBoxEx.FormattingEnabled = True
        Me.KeisyoComboBoxEx.Location = New System.Drawing.Point(520, 89)
        Me.KeisyoComboBoxEx.Name = "KeisyoComboBoxEx"
        Me.KeisyoComboBoxEx.Size = New System.Drawing.Size(121, 21)
        Me.KeisyoComboBoxEx.TabIndex = 11
        '
        'Atena1ComboBoxEx
        '
        Me.Atena1ComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.Atena1ComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Atena1ComboBoxEx.FormattingEnabled = True
        Me.Atena1ComboBoxEx.Location = New System.Drawing.Point(141, 89)
        Me.Atena1ComboBoxEx.Name = "Atena1ComboBoxEx"
        Me.Atena1ComboBoxEx.Size = New System.Drawing.Size(370, 21)
        Me.Atena1ComboBoxEx.TabIndex = 10
        '
        'Atena0ComboBoxEx
        '
        Me.Atena0ComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.Atena0ComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Atena0ComboBoxEx.FormattingEnabled = True
        Me.Atena0ComboBoxEx.Location = New System.Drawing.Point(141, 61)
        Me.Atena0ComboBoxEx.Name = "Atena0ComboBoxEx"
        Me.Atena0ComboBoxEx.Size = New System.Drawing.Size(370, 21)
        Me.Atena0ComboBoxEx.TabIndex = 9
        '
        'Atena1LabelEx
        '
        Me.Atena1LabelEx.AutoSize = True
        Me.Atena1LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Atena1LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Atena1LabelEx.Location = New System.Drawing.Point(28, 92)
        Me.Atena1LabelEx.Name = "Atena1LabelEx"
        Me.Atena1LabelEx.Size = New System.Drawing.Size(49, 13)
        Me.Atena1LabelEx.TabIndex = 2
        Me.Atena1LabelEx.Text = "宛名１"
        '
        'Atena0LabelEx
        '
        Me.Atena0LabelEx.AutoSize = True
        Me.Atena0LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Atena0LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Atena0LabelEx.Location = New System.Drawing.Point(28, 64)
        Me.Atena0LabelEx.Name = "Atena0LabelEx"
        Me.Atena0LabelEx.Size = New System.Drawing.Size(49, 13)
        Me.Atena0LabelEx.TabIndex = 1
        Me.Atena0LabelEx.Text = "宛名０"
        '
        'FormatLabelEx
        '
        Me.FormatLabelEx.AutoSize = True
        Me.FormatLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.FormatLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FormatLabelEx.Location = New System.Drawing.Point(28, 36)
        Me.FormatLabelEx.Name = "FormatLabelEx"
        Me.FormatLabelEx.Size = New System.Drawing.Size(35, 13)
        Me.FormatLabelEx.TabIndex = 0
        Me.FormatLabelEx.Text = "書式"
        '
        'ExpensesCorrectionPanel
        '
        Me.ExpensesCorrectionPanel.Controls.Add(Me.ECKojiCngTextBoxEx)
        Me.ExpensesCorrectionPanel.Controls.Add(Me.ECKojiFirstTextBoxEx)
        Me.ExpensesCorrectionPanel.Controls.Add(Me.ECKojiLabelEx)
        Me.ExpensesCorrectionPanel.Controls.Add(Me.ECIppanCngTextBoxEx)
        Me.ExpensesCorrectionPanel.Controls.Add(Me.ECIppanFirstTextBoxEx)
        Me.ExpensesCorrectionPanel.Controls.Add(Me.ECIppanLabelEx)
        Me.ExpensesCorrectionPanel.Controls.Add(Me.ECGenbaCngTextBoxEx)
        Me.ExpensesCorrectionPanel.Controls.Add(Me.ECGenbaFirstTextBoxEx)
        Me.ExpensesCorrectionPanel.Controls.Add(Me.ECGenbaLabelEx)
        Me.ExpensesCorrectionPanel.Controls.Add(Me.ECImageUpCngTextBoxEx)
        Me.ExpensesCorrectionPanel.Controls.Add(Me.ECImageUpFirstTextBoxEx)
        Me.ExpensesCorrectionPanel.Controls.Add(Me.ECImageUpLabelEx)
        Me.ExpensesCorrectionPanel.Controls.Add(Me.ECKasetuHiCngTextBoxEx)
        Me.ExpensesCorrectionPanel.Controls.Add(Me.ECKasetuHiFirstTextBoxEx)
        Me.ExpensesCorrectionPanel.Controls.Add(Me.ECKasetuHiLabelEx)
        Me.ExpensesCorrectionPanel.Controls.Add(Me.ChangeLabelEx)
        Me.ExpensesCorrectionPanel.Controls.Add(Me.FirstLabelEx)
        Me.ExpensesCorrectionPanel.Controls.Add(Me.ExpensesCorrectionLabelEx)
        Me.ExpensesCorrectionPanel.Location = New System.Drawing.Point(7, 346)
        Me.ExpensesCorrectionPanel.Name = "ExpensesCorrectionPanel"
        Me.ExpensesCorrectionPanel.Size = New System.Drawing.Size(505, 260)
        Me.ExpensesCorrectionPanel.TabIndex = 4
        '
        'ECKojiCngTextBoxEx
        '
        Me.ECKojiCngTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.ECKojiCngTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ECKojiCngTextBoxEx.Location = New System.Drawing.Point(296, 178)
        Me.ECKojiCngTextBoxEx.Name = "ECKojiCngTextBoxEx"
        Me.ECKojiCngTextBoxEx.Size = New System.Drawing.Size(115, 20)
        Me.ECKojiCngTextBoxEx.TabIndex = 17
        '
        'ECKojiFirstTextBoxEx
        '
        Me.ECKojiFirstTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.ECKojiFirstTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ECKojiFirstTextBoxEx.Location = New System.Drawing.Point(147, 178)
        Me.ECKojiFirstTextBoxEx.Name = "ECKojiFirstTextBoxEx"
        Me.ECKojiFirstTextBoxEx.Size = New System.Drawing.Size(115, 20)
        Me.ECKojiFirstTextBoxEx.TabIndex = 12
        '
        'ECKojiLabelEx
        '
        Me.ECKojiLabelEx.AutoSize = True
        Me.ECKojiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.ECKojiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ECKojiLabelEx.Location = New System.Drawing.Point(26, 181)
        Me.ECKojiLabelEx.Name = "ECKojiLabelEx"
        Me.ECKojiLabelEx.Size = New System.Drawing.Size(63, 13)
        Me.ECKojiLabelEx.TabIndex = 5
        Me.ECKojiLabelEx.Text = "工事価格"
        '
        'ECIppanCngTextBoxEx
        '
        Me.ECIppanCngTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.ECIppanCngTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ECIppanCngTextBoxEx.Location = New System.Drawing.Point(296, 149)
        Me.ECIppanCngTextBoxEx.Name = "ECIppanCngTextBoxEx"
        Me.ECIppanCngTextBoxEx.Size = New System.Drawing.Size(115, 20)
        Me.ECIppanCngTextBoxEx.TabIndex = 16
        '
        'ECIppanFirstTextBoxEx
        '
        Me.ECIppanFirstTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.ECIppanFirstTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ECIppanFirstTextBoxEx.Location = New System.Drawing.Point(147, 149)
        Me.ECIppanFirstTextBoxEx.Name = "ECIppanFirstTextBoxEx"
        Me.ECIppanFirstTextBoxEx.Size = New System.Drawing.Size(115, 20)
        Me.ECIppanFirstTextBoxEx.TabIndex = 11
        '
        'ECIppanLabelEx
        '
        Me.ECIppanLabelEx.AutoSize = True
        Me.ECIppanLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.ECIppanLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ECIppanLabelEx.Location = New System.Drawing.Point(26, 152)
        Me.ECIppanLabelEx.Name = "ECIppanLabelEx"
        Me.ECIppanLabelEx.Size = New System.Drawing.Size(77, 13)
        Me.ECIppanLabelEx.TabIndex = 4
        Me.ECIppanLabelEx.Text = "一般管理費"
        '
        'ECGenbaCngTextBoxEx
        '
        Me.ECGenbaCngTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.ECGenbaCngTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ECGenbaCngTextBoxEx.Location = New System.Drawing.Point(296, 120)
        Me.ECGenbaCngTextBoxEx.Name = "ECGenbaCngTextBoxEx"
        Me.ECGenbaCngTextBoxEx.Size = New System.Drawing.Size(115, 20)
        Me.ECGenbaCngTextBoxEx.TabIndex = 15
        '
        'ECGenbaFirstTextBoxEx
        '
        Me.ECGenbaFirstTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.ECGenbaFirstTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ECGenbaFirstTextBoxEx.Location = New System.Drawing.Point(146, 120)
        Me.ECGenbaFirstTextBoxEx.Name = "ECGenbaFirstTextBoxEx"
        Me.ECGenbaFirstTextBoxEx.Size = New System.Drawing.Size(115, 20)
        Me.ECGenbaFirstTextBoxEx.TabIndex = 10
        '
        'ECGenbaLabelEx
        '
        Me.ECGenbaLabelEx.AutoSize = True
        Me.ECGenbaLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.ECGenbaLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ECGenbaLabelEx.Location = New System.Drawing.Point(26, 123)
        Me.ECGenbaLabelEx.Name = "ECGenbaLabelEx"
        Me.ECGenbaLabelEx.Size = New System.Drawing.Size(77, 13)
        Me.ECGenbaLabelEx.TabIndex = 3
        Me.ECGenbaLabelEx.Text = "現場管理費"
        '
        'ECImageUpCngTextBoxEx
        '
        Me.ECImageUpCngTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.ECImageUpCngTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ECImageUpCngTextBoxEx.Location = New System.Drawing.Point(296, 91)
        Me.ECImageUpCngTextBoxEx.Name = "ECImageUpCngTextBoxEx"
        Me.ECImageUpCngTextBoxEx.Size = New System.Drawing.Size(115, 20)
        Me.ECImageUpCngTextBoxEx.TabIndex = 14
        '
        'ECImageUpFirstTextBoxEx
        '
        Me.ECImageUpFirstTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.ECImageUpFirstTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ECImageUpFirstTextBoxEx.Location = New System.Drawing.Point(147, 91)
        Me.ECImageUpFirstTextBoxEx.Name = "ECImageUpFirstTextBoxEx"
        Me.ECImageUpFirstTextBoxEx.Size = New System.Drawing.Size(115, 20)
        Me.ECImageUpFirstTextBoxEx.TabIndex = 9
        '
        'ECImageUpLabelEx
        '
        Me.ECImageUpLabelEx.AutoSize = True
        Me.ECImageUpLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.ECImageUpLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ECImageUpLabelEx.Location = New System.Drawing.Point(26, 94)
        Me.ECImageUpLabelEx.Name = "ECImageUpLabelEx"
        Me.ECImageUpLabelEx.Size = New System.Drawing.Size(105, 13)
        Me.ECImageUpLabelEx.TabIndex = 2
        Me.ECImageUpLabelEx.Text = "イメージアップ"
        '
        'ECKasetuHiCngTextBoxEx
        '
        Me.ECKasetuHiCngTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.ECKasetuHiCngTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ECKasetuHiCngTextBoxEx.Location = New System.Drawing.Point(296, 61)
        Me.ECKasetuHiCngTextBoxEx.Name = "ECKasetuHiCngTextBoxEx"
        Me.ECKasetuHiCngTextBoxEx.Size = New System.Drawing.Size(115, 20)
        Me.ECKasetuHiCngTextBoxEx.TabIndex = 13
        '
        'ECKasetuHiFirstTextBoxEx
        '
        Me.ECKasetuHiFirstTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.ECKasetuHiFirstTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ECKasetuHiFirstTextBoxEx.Location = New System.Drawing.Point(147, 61)
        Me.ECKasetuHiFirstTextBoxEx.Name = "ECKasetuHiFirstTextBoxEx"
        Me.ECKasetuHiFirstTextBoxEx.Size = New System.Drawing.Size(115, 20)
        Me.ECKasetuHiFirstTextBoxEx.TabIndex = 8
        '
        'ECKasetuHiLabelEx
        '
        Me.ECKasetuHiLabelEx.AutoSize = True
        Me.ECKasetuHiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.ECKasetuHiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ECKasetuHiLabelEx.Location = New System.Drawing.Point(26, 65)
        Me.ECKasetuHiLabelEx.Name = "ECKasetuHiLabelEx"
        Me.ECKasetuHiLabelEx.Size = New System.Drawing.Size(77, 13)
        Me.ECKasetuHiLabelEx.TabIndex = 1
        Me.ECKasetuHiLabelEx.Text = "共通仮設費"
        '
        'ChangeLabelEx
        '
        Me.ChangeLabelEx.AutoSize = True
        Me.ChangeLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.ChangeLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChangeLabelEx.Location = New System.Drawing.Point(336, 36)
        Me.ChangeLabelEx.Name = "ChangeLabelEx"
        Me.ChangeLabelEx.Size = New System.Drawing.Size(35, 13)
        Me.ChangeLabelEx.TabIndex = 7
        Me.ChangeLabelEx.Text = "変更"
        '
        'FirstLabelEx
        '
        Me.FirstLabelEx.AutoSize = True
        Me.FirstLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.FirstLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FirstLabelEx.Location = New System.Drawing.Point(189, 36)
        Me.FirstLabelEx.Name = "FirstLabelEx"
        Me.FirstLabelEx.Size = New System.Drawing.Size(35, 13)
        Me.FirstLabelEx.TabIndex = 6
        Me.FirstLabelEx.Text = "当初"
        '
        'ExpensesCorrectionLabelEx
        '
        Me.ExpensesCorrectionLabelEx.AutoSize = True
        Me.ExpensesCorrectionLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.ExpensesCorrectionLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExpensesCorrectionLabelEx.Location = New System.Drawing.Point(26, 36)
        Me.ExpensesCorrectionLabelEx.Name = "ExpensesCorrectionLabelEx"
        Me.ExpensesCorrectionLabelEx.Size = New System.Drawing.Size(77, 13)
        Me.ExpensesCorrectionLabelEx.TabIndex = 0
        Me.ExpensesCorrectionLabelEx.Text = "経費率補正"
        '
        'C0220Form
        '
        Me.ClientSize = New System.Drawing.Size(1264, 682)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.AllPanel)
        Me.DatabaseConnectionName = "local"
        Me.KeyPreview = True
        Me.Name = "C0220Form"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Evdadex - [ {0} ] 内訳明細書印刷"
        Me.Controls.SetChildIndex(Me.AllPanel, 0)
        Me.Controls.SetChildIndex(Me.HeaderPanel, 0)
        Me.HeaderPanel.ResumeLayout(False)
        Me.AllPanel.ResumeLayout(False)
        Me.KojiPanel0.ResumeLayout(False)
        Me.KojiPanel0.PerformLayout()
        Me.KojiPanel1.ResumeLayout(False)
        Me.KojiPanel1.PerformLayout()
        Me.KojiPanel2.ResumeLayout(False)
        Me.KojiPanel2.PerformLayout()
        Me.KojiPanel3.ResumeLayout(False)
        Me.KojiPanel3.PerformLayout()
        Me.WaterGroupBox1.ResumeLayout(False)
        Me.WaterGroupBox1.PerformLayout()
        Me.PrintGroupBox.ResumeLayout(False)
        Me.PrintGroupBox.PerformLayout()
        Me.MarumePanel.ResumeLayout(False)
        Me.MarumePanel.PerformLayout()
        Me.FormatPanel.ResumeLayout(False)
        Me.FormatPanel.PerformLayout()
        Me.ExpensesCorrectionPanel.ResumeLayout(False)
        Me.ExpensesCorrectionPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
