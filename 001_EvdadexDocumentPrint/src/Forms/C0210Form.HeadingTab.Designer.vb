Namespace Forms
Partial Public Class C0210Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeHeadingTabComponents()
        '
        'Atena0LabelEx
        '
        Me.Atena0LabelEx.Size = New System.Drawing.Size(62, 17)
        Me.Atena0LabelEx.TabIndex = 1
        Me.Atena0LabelEx.Text = "宛名０"
        '
        'NyusatuYmdLabelEx
        '
        Me.NyusatuYmdLabelEx.AutoSize = True
        Me.NyusatuYmdLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.NyusatuYmdLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NyusatuYmdLabelEx.Location = New System.Drawing.Point(9, 26)
        Me.NyusatuYmdLabelEx.Name = "NyusatuYmdLabelEx"
        Me.NyusatuYmdLabelEx.Size = New System.Drawing.Size(98, 17)
        Me.NyusatuYmdLabelEx.TabIndex = 0
        Me.NyusatuYmdLabelEx.Text = "入札年月日"
        '
        'KoujiKakakuHenTextBoxEx
        '
        Me.KoujiKakakuHenTextBoxEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KoujiKakakuHenTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.KoujiKakakuHenTextBoxEx.DecimalPlacesDigits = 8
        Me.KoujiKakakuHenTextBoxEx.FieldName = "kouji_kakaku2"
        Me.KoujiKakakuHenTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KoujiKakakuHenTextBoxEx.IntegerPartDigits = 3
        Me.KoujiKakakuHenTextBoxEx.Location = New System.Drawing.Point(1058, 327)
        Me.KoujiKakakuHenTextBoxEx.MaxLength = 8
        Me.KoujiKakakuHenTextBoxEx.Name = "KoujiKakakuHenTextBoxEx"
        Me.KoujiKakakuHenTextBoxEx.Size = New System.Drawing.Size(144, 24)
        Me.KoujiKakakuHenTextBoxEx.TabIndex = 68
        Me.KoujiKakakuHenTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.KoujiKakakuHenTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Number
        '
        'KojiKakakuTouTextBoxEx
        '
        Me.KojiKakakuTouTextBoxEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KojiKakakuTouTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.KojiKakakuTouTextBoxEx.DecimalPlacesDigits = 8
        Me.KojiKakakuTouTextBoxEx.FieldName = "kouji_kakaku"
        Me.KojiKakakuTouTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KojiKakakuTouTextBoxEx.IntegerPartDigits = 3
        Me.KojiKakakuTouTextBoxEx.Location = New System.Drawing.Point(907, 327)
        Me.KojiKakakuTouTextBoxEx.MaxLength = 8
        Me.KojiKakakuTouTextBoxEx.Name = "KojiKakakuTouTextBoxEx"
        Me.KojiKakakuTouTextBoxEx.Size = New System.Drawing.Size(144, 24)
        Me.KojiKakakuTouTextBoxEx.TabIndex = 63
        Me.KojiKakakuTouTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.KojiKakakuTouTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Number
        '
        'KojiKakakuLabelEx
        '
        Me.KojiKakakuLabelEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KojiKakakuLabelEx.AutoSize = True
        Me.KojiKakakuLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KojiKakakuLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KojiKakakuLabelEx.Location = New System.Drawing.Point(836, 331)
        Me.KojiKakakuLabelEx.Name = "KojiKakakuLabelEx"
        Me.KojiKakakuLabelEx.Size = New System.Drawing.Size(80, 17)
        Me.KojiKakakuLabelEx.TabIndex = 58
        Me.KojiKakakuLabelEx.Text = "工事価格"
        '
        'IppanKanriHenTextBoxEx
        '
        Me.IppanKanriHenTextBoxEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IppanKanriHenTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.IppanKanriHenTextBoxEx.DecimalPlacesDigits = 8
        Me.IppanKanriHenTextBoxEx.FieldName = "ipn_hosei2"
        Me.IppanKanriHenTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.IppanKanriHenTextBoxEx.IntegerPartDigits = 3
        Me.IppanKanriHenTextBoxEx.Location = New System.Drawing.Point(1058, 302)
        Me.IppanKanriHenTextBoxEx.MaxLength = 8
        Me.IppanKanriHenTextBoxEx.Name = "IppanKanriHenTextBoxEx"
        Me.IppanKanriHenTextBoxEx.Size = New System.Drawing.Size(144, 24)
        Me.IppanKanriHenTextBoxEx.TabIndex = 67
        Me.IppanKanriHenTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.IppanKanriHenTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Number
        '
        'IppanKanriTouTextBoxEx
        '
        Me.IppanKanriTouTextBoxEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IppanKanriTouTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.IppanKanriTouTextBoxEx.DecimalPlacesDigits = 8
        Me.IppanKanriTouTextBoxEx.FieldName = "ipn_hosei"
        Me.IppanKanriTouTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.IppanKanriTouTextBoxEx.IntegerPartDigits = 3
        Me.IppanKanriTouTextBoxEx.Location = New System.Drawing.Point(907, 302)
        Me.IppanKanriTouTextBoxEx.MaxLength = 8
        Me.IppanKanriTouTextBoxEx.Name = "IppanKanriTouTextBoxEx"
        Me.IppanKanriTouTextBoxEx.Size = New System.Drawing.Size(144, 24)
        Me.IppanKanriTouTextBoxEx.TabIndex = 62
        Me.IppanKanriTouTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.IppanKanriTouTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Number
        '
        'IppanKanriLabelEx
        '
        Me.IppanKanriLabelEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IppanKanriLabelEx.AutoSize = True
        Me.IppanKanriLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.IppanKanriLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IppanKanriLabelEx.Location = New System.Drawing.Point(822, 306)
        Me.IppanKanriLabelEx.Name = "IppanKanriLabelEx"
        Me.IppanKanriLabelEx.Size = New System.Drawing.Size(98, 17)
        Me.IppanKanriLabelEx.TabIndex = 57
        Me.IppanKanriLabelEx.Text = "一般管理費"
        '
        'GenbaKanriHenTextBoxEx
        '
        Me.GenbaKanriHenTextBoxEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GenbaKanriHenTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.GenbaKanriHenTextBoxEx.DecimalPlacesDigits = 8
        Me.GenbaKanriHenTextBoxEx.FieldName = "gen_hosei2"
        Me.GenbaKanriHenTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GenbaKanriHenTextBoxEx.IntegerPartDigits = 3
        Me.GenbaKanriHenTextBoxEx.Location = New System.Drawing.Point(1058, 276)
        Me.GenbaKanriHenTextBoxEx.MaxLength = 8
        Me.GenbaKanriHenTextBoxEx.Name = "GenbaKanriHenTextBoxEx"
        Me.GenbaKanriHenTextBoxEx.Size = New System.Drawing.Size(144, 24)
        Me.GenbaKanriHenTextBoxEx.TabIndex = 66
        Me.GenbaKanriHenTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GenbaKanriHenTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Number
        '
        'GenbaKanriTouTextBoxEx
        '
        Me.GenbaKanriTouTextBoxEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GenbaKanriTouTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.GenbaKanriTouTextBoxEx.DecimalPlacesDigits = 8
        Me.GenbaKanriTouTextBoxEx.FieldName = "gen_hosei"
        Me.GenbaKanriTouTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GenbaKanriTouTextBoxEx.IntegerPartDigits = 3
        Me.GenbaKanriTouTextBoxEx.Location = New System.Drawing.Point(907, 276)
        Me.GenbaKanriTouTextBoxEx.MaxLength = 8
        Me.GenbaKanriTouTextBoxEx.Name = "GenbaKanriTouTextBoxEx"
        Me.GenbaKanriTouTextBoxEx.Size = New System.Drawing.Size(144, 24)
        Me.GenbaKanriTouTextBoxEx.TabIndex = 61
        Me.GenbaKanriTouTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.GenbaKanriTouTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Number
        '
        'GenbaKanriLabelEx
        '
        Me.GenbaKanriLabelEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GenbaKanriLabelEx.AutoSize = True
        Me.GenbaKanriLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.GenbaKanriLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GenbaKanriLabelEx.Location = New System.Drawing.Point(822, 280)
        Me.GenbaKanriLabelEx.Name = "GenbaKanriLabelEx"
        Me.GenbaKanriLabelEx.Size = New System.Drawing.Size(98, 17)
        Me.GenbaKanriLabelEx.TabIndex = 56
        Me.GenbaKanriLabelEx.Text = "現場管理費"
        '
        'ImageUpKeiHenTextBoxEx
        '
        Me.ImageUpKeiHenTextBoxEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ImageUpKeiHenTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.ImageUpKeiHenTextBoxEx.DecimalPlacesDigits = 8
        Me.ImageUpKeiHenTextBoxEx.FieldName = "image_hosei2"
        Me.ImageUpKeiHenTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ImageUpKeiHenTextBoxEx.IntegerPartDigits = 3
        Me.ImageUpKeiHenTextBoxEx.Location = New System.Drawing.Point(1058, 250)
        Me.ImageUpKeiHenTextBoxEx.MaxLength = 8
        Me.ImageUpKeiHenTextBoxEx.Name = "ImageUpKeiHenTextBoxEx"
        Me.ImageUpKeiHenTextBoxEx.Size = New System.Drawing.Size(144, 24)
        Me.ImageUpKeiHenTextBoxEx.TabIndex = 65
        Me.ImageUpKeiHenTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ImageUpKeiHenTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Number
        '
        'ImageUpKeiTouTextBoxEx
        '
        Me.ImageUpKeiTouTextBoxEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ImageUpKeiTouTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.ImageUpKeiTouTextBoxEx.DecimalPlacesDigits = 8
        Me.ImageUpKeiTouTextBoxEx.FieldName = "image_hosei"
        Me.ImageUpKeiTouTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ImageUpKeiTouTextBoxEx.IntegerPartDigits = 3
        Me.ImageUpKeiTouTextBoxEx.Location = New System.Drawing.Point(907, 250)
        Me.ImageUpKeiTouTextBoxEx.MaxLength = 8
        Me.ImageUpKeiTouTextBoxEx.Name = "ImageUpKeiTouTextBoxEx"
        Me.ImageUpKeiTouTextBoxEx.Size = New System.Drawing.Size(144, 24)
        Me.ImageUpKeiTouTextBoxEx.TabIndex = 60
        Me.ImageUpKeiTouTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ImageUpKeiTouTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Number
        '
        'ImageUpKeiLabelEx
        '
        Me.ImageUpKeiLabelEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ImageUpKeiLabelEx.AutoSize = True
        Me.ImageUpKeiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.ImageUpKeiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ImageUpKeiLabelEx.Location = New System.Drawing.Point(794, 254)
        Me.ImageUpKeiLabelEx.Name = "ImageUpKeiLabelEx"
        Me.ImageUpKeiLabelEx.Size = New System.Drawing.Size(134, 17)
        Me.ImageUpKeiLabelEx.TabIndex = 55
        Me.ImageUpKeiLabelEx.Text = "現場環境改善費"
        '
        'KyotuKasetuHenTextBoxEx
        '
        Me.KyotuKasetuHenTextBoxEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KyotuKasetuHenTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.KyotuKasetuHenTextBoxEx.DecimalPlacesDigits = 8
        Me.KyotuKasetuHenTextBoxEx.FieldName = "kyo_hosei2"
        Me.KyotuKasetuHenTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KyotuKasetuHenTextBoxEx.IntegerPartDigits = 3
        Me.KyotuKasetuHenTextBoxEx.Location = New System.Drawing.Point(1058, 224)
        Me.KyotuKasetuHenTextBoxEx.MaxLength = 8
        Me.KyotuKasetuHenTextBoxEx.Name = "KyotuKasetuHenTextBoxEx"
        Me.KyotuKasetuHenTextBoxEx.Size = New System.Drawing.Size(144, 24)
        Me.KyotuKasetuHenTextBoxEx.TabIndex = 64
        Me.KyotuKasetuHenTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.KyotuKasetuHenTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Number
        '
        'KyotuKasetuTouTextBoxEx
        '
        Me.KyotuKasetuTouTextBoxEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KyotuKasetuTouTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.KyotuKasetuTouTextBoxEx.DecimalPlacesDigits = 8
        Me.KyotuKasetuTouTextBoxEx.FieldName = "kyo_hosei"
        Me.KyotuKasetuTouTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KyotuKasetuTouTextBoxEx.IntegerPartDigits = 3
        Me.KyotuKasetuTouTextBoxEx.Location = New System.Drawing.Point(907, 224)
        Me.KyotuKasetuTouTextBoxEx.MaxLength = 8
        Me.KyotuKasetuTouTextBoxEx.Name = "KyotuKasetuTouTextBoxEx"
        Me.KyotuKasetuTouTextBoxEx.Size = New System.Drawing.Size(144, 24)
        Me.KyotuKasetuTouTextBoxEx.TabIndex = 59
        Me.KyotuKasetuTouTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.KyotuKasetuTouTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Number
        '
        'KyotuKasetuLabelEx
        '
        Me.KyotuKasetuLabelEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KyotuKasetuLabelEx.AutoSize = True
        Me.KyotuKasetuLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KyotuKasetuLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KyotuKasetuLabelEx.Location = New System.Drawing.Point(822, 228)
        Me.KyotuKasetuLabelEx.Name = "KyotuKasetuLabelEx"
        Me.KyotuKasetuLabelEx.Size = New System.Drawing.Size(98, 17)
        Me.KyotuKasetuLabelEx.TabIndex = 54
        Me.KyotuKasetuLabelEx.Text = "共通仮設費"
        '
        'Hen1LabelEx
        '
        Me.Hen1LabelEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Hen1LabelEx.AutoSize = True
        Me.Hen1LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Hen1LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Hen1LabelEx.Location = New System.Drawing.Point(1105, 162)
        Me.Hen1LabelEx.Name = "Hen1LabelEx"
        Me.Hen1LabelEx.Size = New System.Drawing.Size(44, 17)
        Me.Hen1LabelEx.TabIndex = 50
        Me.Hen1LabelEx.Text = "変更"
        '
        'Tou1LabelEx
        '
        Me.Tou1LabelEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Tou1LabelEx.AutoSize = True
        Me.Tou1LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Tou1LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Tou1LabelEx.Location = New System.Drawing.Point(963, 162)
        Me.Tou1LabelEx.Name = "Tou1LabelEx"
        Me.Tou1LabelEx.Size = New System.Drawing.Size(44, 17)
        Me.Tou1LabelEx.TabIndex = 49
        Me.Tou1LabelEx.Text = "当初"
        '
        'KeihiRituHoseiLabelEx
        '
        Me.KeihiRituHoseiLabelEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KeihiRituHoseiLabelEx.AutoSize = True
        Me.KeihiRituHoseiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KeihiRituHoseiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KeihiRituHoseiLabelEx.Location = New System.Drawing.Point(780, 204)
        Me.KeihiRituHoseiLabelEx.Name = "KeihiRituHoseiLabelEx"
        Me.KeihiRituHoseiLabelEx.Size = New System.Drawing.Size(98, 17)
        Me.KeihiRituHoseiLabelEx.TabIndex = 53
        Me.KeihiRituHoseiLabelEx.Text = "経費率補正"
        '
        'KojiDataGridViewEx
        '
        Me.KojiDataGridViewEx.AllowUserToAddRows = False
        Me.KojiDataGridViewEx.AllowUserToDeleteRows = False
        Me.KojiDataGridViewEx.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KojiDataGridViewEx.BackgroundColor = System.Drawing.SystemColors.AppWorkspace
        Me.KojiDataGridViewEx.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.KojiDataGridViewEx.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.KojiNbrColumn, Me.KoujiNameColumn})
        Me.KojiDataGridViewEx.Location = New System.Drawing.Point(6, 254)
        Me.KojiDataGridViewEx.Name = "KojiDataGridViewEx"
        Me.KojiDataGridViewEx.ReadOnly = True
        Me.KojiDataGridViewEx.RowHeadersWidth = 51
        Me.KojiDataGridViewEx.RowTemplate.Height = 21
        Me.KojiDataGridViewEx.Size = New System.Drawing.Size(365, 316)
        Me.KojiDataGridViewEx.TabIndex = 29
        '
        'KojiNbrColumn
        '
        Me.KojiNbrColumn.DataPropertyName = "KoujiNbr"
        Me.KojiNbrColumn.HeaderText = "工事番号"
        Me.KojiNbrColumn.MinimumWidth = 6
        Me.KojiNbrColumn.Name = "KojiNbrColumn"
        Me.KojiNbrColumn.ReadOnly = True
        Me.KojiNbrColumn.Width = 80
        '
        'KoujiNameColumn
        '
        Me.KoujiNameColumn.DataPropertyName = "KoujiName"
        Me.KoujiNameColumn.HeaderText = "工事名"
        Me.KoujiNameColumn.MinimumWidth = 6
        Me.KoujiNameColumn.Name = "KoujiNameColumn"
        Me.KoujiNameColumn.ReadOnly = True
        Me.KoujiNameColumn.Width = 270
        '
        'KosyuLevelComboBoxEx
        '
        Me.KosyuLevelComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.KosyuLevelComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.KosyuLevelComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KosyuLevelComboBoxEx.FormattingEnabled = True
        Me.KosyuLevelComboBoxEx.Location = New System.Drawing.Point(674, 195)
        Me.KosyuLevelComboBoxEx.Name = "KosyuLevelComboBoxEx"
        Me.KosyuLevelComboBoxEx.Size = New System.Drawing.Size(100, 24)
        Me.KosyuLevelComboBoxEx.TabIndex = 33
        '
        'KosyuLevelLabelEx
        '
        Me.KosyuLevelLabelEx.AutoSize = True
        Me.KosyuLevelLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KosyuLevelLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KosyuLevelLabelEx.Location = New System.Drawing.Point(563, 200)
        Me.KosyuLevelLabelEx.Name = "KosyuLevelLabelEx"
        Me.KosyuLevelLabelEx.Size = New System.Drawing.Size(134, 17)
        Me.KosyuLevelLabelEx.TabIndex = 32
        Me.KosyuLevelLabelEx.Text = "工種金額表示位"
        '
        'KosyuSuComboBoxEx
        '
        Me.KosyuSuComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.KosyuSuComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.KosyuSuComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KosyuSuComboBoxEx.FormattingEnabled = True
        Me.KosyuSuComboBoxEx.Location = New System.Drawing.Point(467, 195)
        Me.KosyuSuComboBoxEx.Name = "KosyuSuComboBoxEx"
        Me.KosyuSuComboBoxEx.Size = New System.Drawing.Size(80, 24)
        Me.KosyuSuComboBoxEx.TabIndex = 31
        '
        'KosyuSuLabelEx
        '
        Me.KosyuSuLabelEx.AutoSize = True
        Me.KosyuSuLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KosyuSuLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KosyuSuLabelEx.Location = New System.Drawing.Point(390, 200)
        Me.KosyuSuLabelEx.Name = "KosyuSuLabelEx"
        Me.KosyuSuLabelEx.Size = New System.Drawing.Size(62, 17)
        Me.KosyuSuLabelEx.TabIndex = 30
        Me.KosyuSuLabelEx.Text = "工種数"
        '
        'KeihiRituHoseiCheckBoxEx
        '
        Me.KeihiRituHoseiCheckBoxEx.AutoSize = True
        Me.KeihiRituHoseiCheckBoxEx.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.KeihiRituHoseiCheckBoxEx.BackColor = System.Drawing.SystemColors.Control
        Me.KeihiRituHoseiCheckBoxEx.FieldName = "kaijyo_hosei"
        Me.KeihiRituHoseiCheckBoxEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KeihiRituHoseiCheckBoxEx.Location = New System.Drawing.Point(6, 195)
        Me.KeihiRituHoseiCheckBoxEx.MinimumSize = New System.Drawing.Size(13, 13)
        Me.KeihiRituHoseiCheckBoxEx.Name = "KeihiRituHoseiCheckBoxEx"
        Me.KeihiRituHoseiCheckBoxEx.Size = New System.Drawing.Size(138, 17)
        Me.KeihiRituHoseiCheckBoxEx.TabIndex = 28
        Me.KeihiRituHoseiCheckBoxEx.Text = "海上輸送修正あり"
        '
        'LabelEx1
        '
        Me.LabelEx1.AutoSize = True
        Me.LabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.LabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelEx1.Location = New System.Drawing.Point(155, 168)
        Me.LabelEx1.Name = "LabelEx1"
        Me.LabelEx1.Size = New System.Drawing.Size(17, 17)
        Me.LabelEx1.TabIndex = 27
        Me.LabelEx1.Text = "%"
        '
        'KeihiRituTextBoxEx
        '
        Me.KeihiRituTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.KeihiRituTextBoxEx.CallNameLinkingLabel = "KeihiRituLabelEx"
        Me.KeihiRituTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.NoneCrear
        Me.KeihiRituTextBoxEx.DefaultValue = "0"
        Me.KeihiRituTextBoxEx.FieldName = "keihi_ritsu"
        Me.KeihiRituTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KeihiRituTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumberOnly
        Me.KeihiRituTextBoxEx.Location = New System.Drawing.Point(89, 163)
        Me.KeihiRituTextBoxEx.MaxLength = 2
        Me.KeihiRituTextBoxEx.Name = "KeihiRituTextBoxEx"
        Me.KeihiRituTextBoxEx.Required = True
        Me.KeihiRituTextBoxEx.Size = New System.Drawing.Size(60, 24)
        Me.KeihiRituTextBoxEx.TabIndex = 26
        Me.KeihiRituTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.KeihiRituTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Number
        '
        'KeihiRituLabelEx
        '
        Me.KeihiRituLabelEx.AutoSize = True
        Me.KeihiRituLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KeihiRituLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KeihiRituLabelEx.Location = New System.Drawing.Point(6, 168)
        Me.KeihiRituLabelEx.Name = "KeihiRituLabelEx"
        Me.KeihiRituLabelEx.Size = New System.Drawing.Size(62, 17)
        Me.KeihiRituLabelEx.TabIndex = 25
        Me.KeihiRituLabelEx.Text = "経費率"
        '
        'KetaLabelEx
        '
        Me.KetaLabelEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KetaLabelEx.AutoSize = True
        Me.KetaLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KetaLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KetaLabelEx.Location = New System.Drawing.Point(850, 139)
        Me.KetaLabelEx.Name = "KetaLabelEx"
        Me.KetaLabelEx.Size = New System.Drawing.Size(62, 17)
        Me.KetaLabelEx.TabIndex = 46
        Me.KetaLabelEx.Text = "有効桁"
        '
        'TikuHoseiComboBoxEx
        '
        Me.TikuHoseiComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.TikuHoseiComboBoxEx.FieldName = "tiku_hosei"
        Me.TikuHoseiComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TikuHoseiComboBoxEx.FormattingEnabled = True
        Me.TikuHoseiComboBoxEx.Location = New System.Drawing.Point(467, 137)
        Me.TikuHoseiComboBoxEx.Name = "TikuHoseiComboBoxEx"
        Me.TikuHoseiComboBoxEx.Size = New System.Drawing.Size(307, 24)
        Me.TikuHoseiComboBoxEx.TabIndex = 24
        '
        'TikuHoseiLabelEx
        '
        Me.TikuHoseiLabelEx.AutoSize = True
        Me.TikuHoseiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.TikuHoseiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TikuHoseiLabelEx.Location = New System.Drawing.Point(390, 141)
        Me.TikuHoseiLabelEx.Name = "TikuHoseiLabelEx"
        Me.TikuHoseiLabelEx.Size = New System.Drawing.Size(80, 17)
        Me.TikuHoseiLabelEx.TabIndex = 23
        Me.TikuHoseiLabelEx.Text = "地区補正"
        '
        'ImageUpComboBoxEx
        '
        Me.ImageUpComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.ImageUpComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ImageUpComboBoxEx.FieldName = "image_up"
        Me.ImageUpComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ImageUpComboBoxEx.FormattingEnabled = True
        Me.ImageUpComboBoxEx.Location = New System.Drawing.Point(147, 136)
        Me.ImageUpComboBoxEx.Name = "ImageUpComboBoxEx"
        Me.ImageUpComboBoxEx.Size = New System.Drawing.Size(204, 24)
        Me.ImageUpComboBoxEx.TabIndex = 22
        '
        'ImageUpLabelEx
        '
        Me.ImageUpLabelEx.AutoSize = True
        Me.ImageUpLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.ImageUpLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ImageUpLabelEx.Location = New System.Drawing.Point(6, 140)
        Me.ImageUpLabelEx.Name = "ImageUpLabelEx"
        Me.ImageUpLabelEx.Size = New System.Drawing.Size(134, 17)
        Me.ImageUpLabelEx.TabIndex = 5
        Me.ImageUpLabelEx.Text = "現場環境改善費"
        '
        'HosyoHohoComboBoxEx
        '
        Me.HosyoHohoComboBoxEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HosyoHohoComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HosyoHohoComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HosyoHohoComboBoxEx.FieldName = "hosyou"
        Me.HosyoHohoComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HosyoHohoComboBoxEx.FormattingEnabled = True
        Me.HosyoHohoComboBoxEx.Location = New System.Drawing.Point(908, 111)
        Me.HosyoHohoComboBoxEx.Name = "HosyoHohoComboBoxEx"
        Me.HosyoHohoComboBoxEx.Size = New System.Drawing.Size(211, 24)
        Me.HosyoHohoComboBoxEx.TabIndex = 45
        '
        'HosyoHohoLabelEx
        '
        Me.HosyoHohoLabelEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HosyoHohoLabelEx.AutoSize = True
        Me.HosyoHohoLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.HosyoHohoLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HosyoHohoLabelEx.Location = New System.Drawing.Point(836, 113)
        Me.HosyoHohoLabelEx.Name = "HosyoHohoLabelEx"
        Me.HosyoHohoLabelEx.Size = New System.Drawing.Size(80, 17)
        Me.HosyoHohoLabelEx.TabIndex = 44
        Me.HosyoHohoLabelEx.Text = "補償方法"
        '
        'KiriageCheckBoxEx
        '
        Me.KiriageCheckBoxEx.AutoSize = True
        Me.KiriageCheckBoxEx.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.KiriageCheckBoxEx.BackColor = System.Drawing.SystemColors.Control
        Me.KiriageCheckBoxEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KiriageCheckBoxEx.Location = New System.Drawing.Point(636, 114)
        Me.KiriageCheckBoxEx.MinimumSize = New System.Drawing.Size(13, 13)
        Me.KiriageCheckBoxEx.Name = "KiriageCheckBoxEx"
        Me.KiriageCheckBoxEx.Size = New System.Drawing.Size(138, 17)
        Me.KiriageCheckBoxEx.TabIndex = 21
        Me.KiriageCheckBoxEx.Text = "調査基準価格切上"
        '
        'MeterLabelEx
        '
        Me.MeterLabelEx.AutoSize = True
        Me.MeterLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.MeterLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MeterLabelEx.Location = New System.Drawing.Point(533, 115)
        Me.MeterLabelEx.Name = "MeterLabelEx"
        Me.MeterLabelEx.Size = New System.Drawing.Size(17, 17)
        Me.MeterLabelEx.TabIndex = 20
        Me.MeterLabelEx.Text = "m"
        '
        'TeityoTextBoxEx
        '
        Me.TeityoTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.TeityoTextBoxEx.CallNameLinkingLabel = "TeityoLabelEx"
        Me.TeityoTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.NoneCrear
        Me.TeityoTextBoxEx.DefaultValue = "0"
        Me.TeityoTextBoxEx.FieldName = "takasa"
        Me.TeityoTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TeityoTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumberOnly
        Me.TeityoTextBoxEx.Location = New System.Drawing.Point(467, 111)
        Me.TeityoTextBoxEx.MaxLength = 4
        Me.TeityoTextBoxEx.Name = "TeityoTextBoxEx"
        Me.TeityoTextBoxEx.Required = True
        Me.TeityoTextBoxEx.Size = New System.Drawing.Size(60, 24)
        Me.TeityoTextBoxEx.TabIndex = 19
        Me.TeityoTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TeityoTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Number
        '
        'TeityoLabelEx
        '
        Me.TeityoLabelEx.AutoSize = True
        Me.TeityoLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.TeityoLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TeityoLabelEx.Location = New System.Drawing.Point(390, 115)
        Me.TeityoLabelEx.Name = "TeityoLabelEx"
        Me.TeityoLabelEx.Size = New System.Drawing.Size(80, 17)
        Me.TeityoLabelEx.TabIndex = 18
        Me.TeityoLabelEx.Text = "堤頂高さ"
        '
        'JikiHoseiTextBoxEx
        '
        Me.JikiHoseiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.JikiHoseiTextBoxEx.CallNameLinkingLabel = "JikiHoseiLabelEx"
        Me.JikiHoseiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.NoneCrear
        Me.JikiHoseiTextBoxEx.DefaultValue = "0"
        Me.JikiHoseiTextBoxEx.FieldName = "jiki_hosei"
        Me.JikiHoseiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.JikiHoseiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumberOnly
        Me.JikiHoseiTextBoxEx.Location = New System.Drawing.Point(271, 110)
        Me.JikiHoseiTextBoxEx.MaxLength = 2
        Me.JikiHoseiTextBoxEx.Name = "JikiHoseiTextBoxEx"
        Me.JikiHoseiTextBoxEx.Required = True
        Me.JikiHoseiTextBoxEx.Size = New System.Drawing.Size(60, 24)
        Me.JikiHoseiTextBoxEx.TabIndex = 16
        Me.JikiHoseiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.JikiHoseiTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Number
        '
        'Per2LabelEx
        '
        Me.Per2LabelEx.AutoSize = True
        Me.Per2LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Per2LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Per2LabelEx.Location = New System.Drawing.Point(337, 114)
        Me.Per2LabelEx.Name = "Per2LabelEx"
        Me.Per2LabelEx.Size = New System.Drawing.Size(17, 17)
        Me.Per2LabelEx.TabIndex = 17
        Me.Per2LabelEx.Text = "%"
        '
        'JikiHoseiLabelEx
        '
        Me.JikiHoseiLabelEx.AutoSize = True
        Me.JikiHoseiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.JikiHoseiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.JikiHoseiLabelEx.Location = New System.Drawing.Point(202, 114)
        Me.JikiHoseiLabelEx.Name = "JikiHoseiLabelEx"
        Me.JikiHoseiLabelEx.Size = New System.Drawing.Size(80, 17)
        Me.JikiHoseiLabelEx.TabIndex = 15
        Me.JikiHoseiLabelEx.Text = "時期補正"
        '
        'Per1LabelEx
        '
        Me.Per1LabelEx.AutoSize = True
        Me.Per1LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Per1LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Per1LabelEx.Location = New System.Drawing.Point(155, 114)
        Me.Per1LabelEx.Name = "Per1LabelEx"
        Me.Per1LabelEx.Size = New System.Drawing.Size(17, 17)
        Me.Per1LabelEx.TabIndex = 14
        Me.Per1LabelEx.Text = "%"
        '
        'MaeKinRituTextBoxEx
        '
        Me.MaeKinRituTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.MaeKinRituTextBoxEx.CallNameLinkingLabel = "MaeKinRituLabelEx"
        Me.MaeKinRituTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.NoneCrear
        Me.MaeKinRituTextBoxEx.DefaultValue = "0"
        Me.MaeKinRituTextBoxEx.FieldName = "maebarai"
        Me.MaeKinRituTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MaeKinRituTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumberOnly
        Me.MaeKinRituTextBoxEx.Location = New System.Drawing.Point(89, 110)
        Me.MaeKinRituTextBoxEx.MaxLength = 2
        Me.MaeKinRituTextBoxEx.Name = "MaeKinRituTextBoxEx"
        Me.MaeKinRituTextBoxEx.Required = True
        Me.MaeKinRituTextBoxEx.Size = New System.Drawing.Size(60, 24)
        Me.MaeKinRituTextBoxEx.TabIndex = 13
        Me.MaeKinRituTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.MaeKinRituTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Number
        '
        'MaeKinRituLabelEx
        '
        Me.MaeKinRituLabelEx.AutoSize = True
        Me.MaeKinRituLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.MaeKinRituLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MaeKinRituLabelEx.Location = New System.Drawing.Point(6, 114)
        Me.MaeKinRituLabelEx.Name = "MaeKinRituLabelEx"
        Me.MaeKinRituLabelEx.Size = New System.Drawing.Size(80, 17)
        Me.MaeKinRituLabelEx.TabIndex = 4
        Me.MaeKinRituLabelEx.Text = "前払金率"
        '
        'HatKikanComboBoxEx
        '
        Me.HatKikanComboBoxEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HatKikanComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HatKikanComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HatKikanComboBoxEx.FieldName = "hatyu"
        Me.HatKikanComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HatKikanComboBoxEx.FormattingEnabled = True
        Me.HatKikanComboBoxEx.ItemHeight = 16
        Me.HatKikanComboBoxEx.Location = New System.Drawing.Point(908, 84)
        Me.HatKikanComboBoxEx.Name = "HatKikanComboBoxEx"
        Me.HatKikanComboBoxEx.Size = New System.Drawing.Size(211, 24)
        Me.HatKikanComboBoxEx.TabIndex = 43
        '
        'HatKikanLabelEx
        '
        Me.HatKikanLabelEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HatKikanLabelEx.AutoSize = True
        Me.HatKikanLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.HatKikanLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HatKikanLabelEx.Location = New System.Drawing.Point(836, 87)
        Me.HatKikanLabelEx.Name = "HatKikanLabelEx"
        Me.HatKikanLabelEx.Size = New System.Drawing.Size(80, 17)
        Me.HatKikanLabelEx.TabIndex = 42
        Me.HatKikanLabelEx.Text = "発注機関"
        '
        'Per0LabelEx
        '
        Me.Per0LabelEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Per0LabelEx.AutoSize = True
        Me.Per0LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Per0LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Per0LabelEx.Location = New System.Drawing.Point(974, 61)
        Me.Per0LabelEx.Name = "Per0LabelEx"
        Me.Per0LabelEx.Size = New System.Drawing.Size(17, 17)
        Me.Per0LabelEx.TabIndex = 41
        Me.Per0LabelEx.Text = "%"
        '
        'SyohiZeiTextBoxEx
        '
        Me.SyohiZeiTextBoxEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SyohiZeiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.SyohiZeiTextBoxEx.CallNameLinkingLabel = "SyohiZeiLabelEx"
        Me.SyohiZeiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.NoneCrear
        Me.SyohiZeiTextBoxEx.DefaultValue = "8"
        Me.SyohiZeiTextBoxEx.FieldName = "shohi_zei"
        Me.SyohiZeiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SyohiZeiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumberHyphen
        Me.SyohiZeiTextBoxEx.Location = New System.Drawing.Point(908, 58)
        Me.SyohiZeiTextBoxEx.MaxLength = 2
        Me.SyohiZeiTextBoxEx.Name = "SyohiZeiTextBoxEx"
        Me.SyohiZeiTextBoxEx.Required = True
        Me.SyohiZeiTextBoxEx.Size = New System.Drawing.Size(60, 24)
        Me.SyohiZeiTextBoxEx.TabIndex = 40
        Me.SyohiZeiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SyohiZeiLabelEx
        '
        Me.SyohiZeiLabelEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SyohiZeiLabelEx.AutoSize = True
        Me.SyohiZeiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.SyohiZeiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SyohiZeiLabelEx.Location = New System.Drawing.Point(850, 61)
        Me.SyohiZeiLabelEx.Name = "SyohiZeiLabelEx"
        Me.SyohiZeiLabelEx.Size = New System.Drawing.Size(62, 17)
        Me.SyohiZeiLabelEx.TabIndex = 39
        Me.SyohiZeiLabelEx.Text = "消費税"
        '
        'EffectDateLabelEx
        '
        Me.EffectDateLabelEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EffectDateLabelEx.AutoSize = True
        Me.EffectDateLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.EffectDateLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.EffectDateLabelEx.Location = New System.Drawing.Point(822, 10)
        Me.EffectDateLabelEx.Name = "EffectDateLabelEx"
        Me.EffectDateLabelEx.Size = New System.Drawing.Size(98, 17)
        Me.EffectDateLabelEx.TabIndex = 35
        Me.EffectDateLabelEx.Text = "単価適用日"
        '
        'TosyoHenkoComboBoxEx
        '
        Me.TosyoHenkoComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.TosyoHenkoComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TosyoHenkoComboBoxEx.FieldName = "kouji_kbn"
        Me.TosyoHenkoComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TosyoHenkoComboBoxEx.FormattingEnabled = True
        Me.TosyoHenkoComboBoxEx.Location = New System.Drawing.Point(699, 31)
        Me.TosyoHenkoComboBoxEx.Name = "TosyoHenkoComboBoxEx"
        Me.TosyoHenkoComboBoxEx.Size = New System.Drawing.Size(75, 24)
        Me.TosyoHenkoComboBoxEx.TabIndex = 10
        Me.TosyoHenkoComboBoxEx.Text = "00:当初"
        '
        'KojiGenbaTextBoxEx
        '
        Me.KojiGenbaTextBoxEx.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KojiGenbaTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.KojiGenbaTextBoxEx.CallNameLinkingLabel = "KojiGenbaLabelEx"
        Me.KojiGenbaTextBoxEx.FieldName = "kouji_basyo"
        Me.KojiGenbaTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KojiGenbaTextBoxEx.Location = New System.Drawing.Point(89, 84)
        Me.KojiGenbaTextBoxEx.MaxLength = 60
        Me.KojiGenbaTextBoxEx.Name = "KojiGenbaTextBoxEx"
        Me.KojiGenbaTextBoxEx.Size = New System.Drawing.Size(685, 24)
        Me.KojiGenbaTextBoxEx.TabIndex = 12
        '
        'KojiNameTextBoxEx
        '
        Me.KojiNameTextBoxEx.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KojiNameTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.KojiNameTextBoxEx.CallNameLinkingLabel = "KojiNameLabelEx"
        Me.KojiNameTextBoxEx.FieldName = "kouji_name"
        Me.KojiNameTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KojiNameTextBoxEx.Location = New System.Drawing.Point(89, 58)
        Me.KojiNameTextBoxEx.MaxLength = 100
        Me.KojiNameTextBoxEx.Name = "KojiNameTextBoxEx"
        Me.KojiNameTextBoxEx.Required = True
        Me.KojiNameTextBoxEx.Size = New System.Drawing.Size(685, 24)
        Me.KojiNameTextBoxEx.TabIndex = 11
        '
        'KojiNbrTextBoxEx
        '
        Me.KojiNbrTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.KojiNbrTextBoxEx.CallNameLinkingLabel = "KojiNbrLabelEx"
        Me.KojiNbrTextBoxEx.FieldName = "kouji_nbr"
        Me.KojiNbrTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KojiNbrTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumberHyphen
        Me.KojiNbrTextBoxEx.Location = New System.Drawing.Point(89, 32)
        Me.KojiNbrTextBoxEx.MaxLength = 5
        Me.KojiNbrTextBoxEx.Name = "KojiNbrTextBoxEx"
        Me.KojiNbrTextBoxEx.Size = New System.Drawing.Size(120, 24)
        Me.KojiNbrTextBoxEx.TabIndex = 9
        Me.KojiNbrTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Number
        '
        'KojiGenbaLabelEx
        '
        Me.KojiGenbaLabelEx.AutoSize = True
        Me.KojiGenbaLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KojiGenbaLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KojiGenbaLabelEx.Location = New System.Drawing.Point(6, 88)
        Me.KojiGenbaLabelEx.Name = "KojiGenbaLabelEx"
        Me.KojiGenbaLabelEx.Size = New System.Drawing.Size(80, 17)
        Me.KojiGenbaLabelEx.TabIndex = 3
        Me.KojiGenbaLabelEx.Text = "工事場所"
        '
        'KojiNameLabelEx
        '
        Me.KojiNameLabelEx.AutoSize = True
        Me.KojiNameLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KojiNameLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KojiNameLabelEx.Location = New System.Drawing.Point(6, 62)
        Me.KojiNameLabelEx.Name = "KojiNameLabelEx"
        Me.KojiNameLabelEx.Size = New System.Drawing.Size(62, 17)
        Me.KojiNameLabelEx.TabIndex = 2
        Me.KojiNameLabelEx.Text = "工事名"
        '
        'KojiNbrLabelEx
        '
        Me.KojiNbrLabelEx.AutoSize = True
        Me.KojiNbrLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KojiNbrLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KojiNbrLabelEx.Location = New System.Drawing.Point(6, 36)
        Me.KojiNbrLabelEx.Name = "KojiNbrLabelEx"
        Me.KojiNbrLabelEx.Size = New System.Drawing.Size(80, 17)
        Me.KojiNbrLabelEx.TabIndex = 1
        Me.KojiNbrLabelEx.Text = "工事番号"
        '
        'KosyuComboBoxEx
        '
        Me.KosyuComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.KosyuComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.KosyuComboBoxEx.FieldName = "kousyu"
        Me.KosyuComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KosyuComboBoxEx.FormattingEnabled = True
        Me.KosyuComboBoxEx.Location = New System.Drawing.Point(291, 7)
        Me.KosyuComboBoxEx.Name = "KosyuComboBoxEx"
        Me.KosyuComboBoxEx.Size = New System.Drawing.Size(283, 24)
        Me.KosyuComboBoxEx.TabIndex = 8
        Me.KosyuComboBoxEx.Text = "24:河川工事"
        '
        'KosyuLabelEx
        '
        Me.KosyuLabelEx.AutoSize = True
        Me.KosyuLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KosyuLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KosyuLabelEx.Location = New System.Drawing.Point(236, 10)
        Me.KosyuLabelEx.Name = "KosyuLabelEx"
        Me.KosyuLabelEx.Size = New System.Drawing.Size(62, 17)
        Me.KosyuLabelEx.TabIndex = 7
        Me.KosyuLabelEx.Text = "工種名"
        '
        'TikuLabelEx
        '
        Me.TikuLabelEx.AutoSize = True
        Me.TikuLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.TikuLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TikuLabelEx.Location = New System.Drawing.Point(6, 10)
        Me.TikuLabelEx.Name = "TikuLabelEx"
        Me.TikuLabelEx.Size = New System.Drawing.Size(44, 17)
        Me.TikuLabelEx.TabIndex = 0
        Me.TikuLabelEx.Text = "地区"
        '
        'UtiwakeTabPage
        '
        Me.UtiwakeTabPage.Controls.Add(Me.UtiwakeDataGridViewEx)
        Me.UtiwakeTabPage.Controls.Add(Me.KyotuTumiGroupBox)

    End Sub

End Class
End Namespace
