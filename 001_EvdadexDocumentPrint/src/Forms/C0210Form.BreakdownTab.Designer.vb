Namespace Forms
Partial Class C0210Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeBreakdownTabComponents()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.UtiwakeTabPage.Controls.Add(Me.TyokuKojiGroupBox)
        Me.UtiwakeTabPage.Controls.Add(Me.KosyuDataGridViewEx)
        Me.UtiwakeTabPage.Location = New System.Drawing.Point(4, 26)
        Me.UtiwakeTabPage.Name = "UtiwakeTabPage"
        Me.UtiwakeTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.UtiwakeTabPage.Size = New System.Drawing.Size(1232, 576)
        Me.UtiwakeTabPage.TabIndex = 1
        Me.UtiwakeTabPage.Text = "工事内訳書"
        Me.UtiwakeTabPage.UseVisualStyleBackColor = True
        '
        'UtiwakeDataGridViewEx
        '
        Me.UtiwakeDataGridViewEx.AllowUserToDeleteRows = False
        Me.UtiwakeDataGridViewEx.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UtiwakeDataGridViewEx.BackgroundColor = System.Drawing.SystemColors.AppWorkspace
        Me.UtiwakeDataGridViewEx.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.UtiwakeDataGridViewEx.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.NoColumn, Me.BL1Column, Me.NameColumn, Me.PriceColumn, Me.ID, Me.DispFlag, Me.UNDO})
        Me.UtiwakeDataGridViewEx.ContextMenuStrip = Me.ContextMenuStrip1
        Me.UtiwakeDataGridViewEx.Location = New System.Drawing.Point(320, 470)
        Me.UtiwakeDataGridViewEx.Name = "UtiwakeDataGridViewEx"
        Me.UtiwakeDataGridViewEx.RowHeadersWidth = 51
        Me.UtiwakeDataGridViewEx.RowTemplate.Height = 21
        Me.UtiwakeDataGridViewEx.Size = New System.Drawing.Size(906, 100)
        Me.UtiwakeDataGridViewEx.TabIndex = 3
        '
        'NoColumn
        '
        Me.NoColumn.DataPropertyName = "NO"
        Me.NoColumn.HeaderText = "NO"
        Me.NoColumn.MinimumWidth = 6
        Me.NoColumn.Name = "NoColumn"
        Me.NoColumn.Width = 40
        '
        'BL1Column
        '
        Me.BL1Column.DataPropertyName = "Level"
        Me.BL1Column.HeaderText = "レベル"
        Me.BL1Column.MinimumWidth = 6
        Me.BL1Column.Name = "BL1Column"
        Me.BL1Column.Width = 60
        '
        'NameColumn
        '
        Me.NameColumn.DataPropertyName = "KOSHU"
        Me.NameColumn.HeaderText = "〇①　　〇➁　　〇➂"
        Me.NameColumn.MinimumWidth = 6
        Me.NameColumn.Name = "NameColumn"
        Me.NameColumn.Width = 490
        '
        'PriceColumn
        '
        Me.PriceColumn.DataPropertyName = "KINGAKU"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.PriceColumn.DefaultCellStyle = DataGridViewCellStyle1
        Me.PriceColumn.HeaderText = "金額"
        Me.PriceColumn.MinimumWidth = 6
        Me.PriceColumn.Name = "PriceColumn"
        Me.PriceColumn.Width = 200
        '
        'ID
        '
        Me.ID.DataPropertyName = "ID"
        Me.ID.HeaderText = "ID"
        Me.ID.MinimumWidth = 6
        Me.ID.Name = "ID"
        Me.ID.Visible = False
        Me.ID.Width = 125
        '
        'DispFlag
        '
        Me.DispFlag.DataPropertyName = "DISPFLG"
        Me.DispFlag.HeaderText = "dispFlg"
        Me.DispFlag.MinimumWidth = 6
        Me.DispFlag.Name = "DispFlag"
        Me.DispFlag.Visible = False
        Me.DispFlag.Width = 125
        '
        'UNDO
        '
        Me.UNDO.DataPropertyName = "UNDO"
        Me.UNDO.HeaderText = "UNDO"
        Me.UNDO.MinimumWidth = 6
        Me.UNDO.Name = "UNDO"
        Me.UNDO.Visible = False
        Me.UNDO.Width = 125
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoToolStripMenuItem, Me.InsertRowToolStripMenuItem, Me.DeleteRowToolStripMenuItem, Me.CopyToolStripMenuItem, Me.PastedToolStripMenuItem, Me.PastLineToolStripMenuItem, Me.LevelUpToolStripMenuItem, Me.LevelDownToolStripMenuItem, Me.DeleteToolStripMenuItem1})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(193, 220)
        '
        'UndoToolStripMenuItem
        '
        Me.UndoToolStripMenuItem.Name = "UndoToolStripMenuItem"
        Me.UndoToolStripMenuItem.Size = New System.Drawing.Size(192, 24)
        Me.UndoToolStripMenuItem.Text = "元に戻す"
        '
        'InsertRowToolStripMenuItem
        '
        Me.InsertRowToolStripMenuItem.Name = "InsertRowToolStripMenuItem"
        Me.InsertRowToolStripMenuItem.Size = New System.Drawing.Size(192, 24)
        Me.InsertRowToolStripMenuItem.Text = "行挿入"
        '
        'DeleteRowToolStripMenuItem
        '
        Me.DeleteRowToolStripMenuItem.Name = "DeleteRowToolStripMenuItem"
        Me.DeleteRowToolStripMenuItem.Size = New System.Drawing.Size(192, 24)
        Me.DeleteRowToolStripMenuItem.Text = "行削除"
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(192, 24)
        Me.CopyToolStripMenuItem.Text = "複写"
        '
        'PastedToolStripMenuItem
        '
        Me.PastedToolStripMenuItem.Name = "PastedToolStripMenuItem"
        Me.PastedToolStripMenuItem.Size = New System.Drawing.Size(192, 24)
        Me.PastedToolStripMenuItem.Text = "貼付"
        '
        'PastLineToolStripMenuItem
        '
        Me.PastLineToolStripMenuItem.Name = "PastLineToolStripMenuItem"
        Me.PastLineToolStripMenuItem.Size = New System.Drawing.Size(192, 24)
        Me.PastLineToolStripMenuItem.Text = "前行貼付"
        '
        'LevelUpToolStripMenuItem
        '
        Me.LevelUpToolStripMenuItem.Name = "LevelUpToolStripMenuItem"
        Me.LevelUpToolStripMenuItem.Size = New System.Drawing.Size(192, 24)
        Me.LevelUpToolStripMenuItem.Text = "工種レベルを上げる"
        '
        'LevelDownToolStripMenuItem
        '
        Me.LevelDownToolStripMenuItem.Name = "LevelDownToolStripMenuItem"
        Me.LevelDownToolStripMenuItem.Size = New System.Drawing.Size(192, 24)
        Me.LevelDownToolStripMenuItem.Text = "工種レベルを下げる"
        '
        'DeleteToolStripMenuItem1
        '
        Me.DeleteToolStripMenuItem1.Name = "DeleteToolStripMenuItem1"
        Me.DeleteToolStripMenuItem1.Size = New System.Drawing.Size(192, 24)
        Me.DeleteToolStripMenuItem1.Text = "工種削除"
        '
        'KyotuTumiGroupBox
        '
        Me.KyotuTumiGroupBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KyotuTumiGroupBox.Controls.Add(Me.OtherGroupBox)
        Me.KyotuTumiGroupBox.Controls.Add(Me.SonbouSisetuGroupBox)
        Me.KyotuTumiGroupBox.Location = New System.Drawing.Point(320, 184)
        Me.KyotuTumiGroupBox.Name = "KyotuTumiGroupBox"
        Me.KyotuTumiGroupBox.Size = New System.Drawing.Size(906, 280)
        Me.KyotuTumiGroupBox.TabIndex = 2
        Me.KyotuTumiGroupBox.TabStop = False
        Me.KyotuTumiGroupBox.Text = "共通仮設費積上分"
        '
        'OtherGroupBox
        '
        Me.OtherGroupBox.Controls.Add(Me.Yen36LabelEx)
        Me.OtherGroupBox.Controls.Add(Me.OtherGenKaizenTextBoxEx)
        Me.OtherGroupBox.Controls.Add(Me.OtherGenKaizenLabelEx)
        Me.OtherGroupBox.Controls.Add(Me.Yen39LabelEx)
        Me.OtherGroupBox.Controls.Add(Me.OtherEizenTextBoxEx)
        Me.OtherGroupBox.Controls.Add(Me.Yen33LabelEx)
        Me.OtherGroupBox.Controls.Add(Me.OtherGijyutuTextBoxEx)
        Me.OtherGroupBox.Controls.Add(Me.Yen38LabelEx)
        Me.OtherGroupBox.Controls.Add(Me.OtherEkimuTextBoxEx)
        Me.OtherGroupBox.Controls.Add(Me.Yen32LabelEx)
        Me.OtherGroupBox.Controls.Add(Me.OtherAnzenTextBoxEx)
        Me.OtherGroupBox.Controls.Add(Me.Yen37LabelEx)
        Me.OtherGroupBox.Controls.Add(Me.OtherJyunbiTextBoxEx)
        Me.OtherGroupBox.Controls.Add(Me.Yen31LabelEx)
        Me.OtherGroupBox.Controls.Add(Me.OtherUnpanTextBoxEx)
        Me.OtherGroupBox.Controls.Add(Me.OtherEizenLabelEx)
        Me.OtherGroupBox.Controls.Add(Me.OtherEkimuLabelEx)
        Me.OtherGroupBox.Controls.Add(Me.OtherJyunbiLabelEx)
        Me.OtherGroupBox.Controls.Add(Me.OtherGijyutuLabelEx)
        Me.OtherGroupBox.Controls.Add(Me.OtherAnzenLabelEx)
        Me.OtherGroupBox.Controls.Add(Me.OtherUnpanLabelEx)
        Me.OtherGroupBox.Controls.Add(Me.Yen40LabelEx)
        Me.OtherGroupBox.Controls.Add(Me.OtherKeihiGaiTextBoxEx)
        Me.OtherGroupBox.Controls.Add(Me.OtherKeihiGaiLabelEx)
        Me.OtherGroupBox.Controls.Add(Me.Yen34LabelEx)
        Me.OtherGroupBox.Controls.Add(Me.OtherSyobunTextBoxEx)
        Me.OtherGroupBox.Controls.Add(Me.OtherSyobunLabelEx)
        Me.OtherGroupBox.Controls.Add(Me.Yen35LabelEx)
        Me.OtherGroupBox.Controls.Add(Me.OtherGenGaiTextBoxEx)
        Me.OtherGroupBox.Controls.Add(Me.OtherGenGaiLabelEx)
        Me.OtherGroupBox.Controls.Add(Me.Yen42LabelEx)
        Me.OtherGroupBox.Controls.Add(Me.OtherIkkatuKeijoTextBoxEx)
        Me.OtherGroupBox.Controls.Add(Me.OtherIkkatuKeijoLabelEx)
        Me.OtherGroupBox.Controls.Add(Me.Yen41LabelEx)
        Me.OtherGroupBox.Controls.Add(Me.OtherSikyuTextBoxEx)
        Me.OtherGroupBox.Controls.Add(Me.OtherSikyuLabelEx)
        Me.OtherGroupBox.Location = New System.Drawing.Point(6, 98)
        Me.OtherGroupBox.Name = "OtherGroupBox"
        Me.OtherGroupBox.Size = New System.Drawing.Size(891, 175)
        Me.OtherGroupBox.TabIndex = 1
        Me.OtherGroupBox.TabStop = False
        Me.OtherGroupBox.Text = "その他（運搬費～現場環境改善費）"
        '
        'Yen36LabelEx
        '
        Me.Yen36LabelEx.AutoSize = True
        Me.Yen36LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen36LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen36LabelEx.Location = New System.Drawing.Point(390, 152)
        Me.Yen36LabelEx.Name = "Yen36LabelEx"
        Me.Yen36LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen36LabelEx.TabIndex = 17
        Me.Yen36LabelEx.Text = "円"
        '
        'OtherGenKaizenTextBoxEx
        '
        Me.OtherGenKaizenTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.OtherGenKaizenTextBoxEx.CallNameLinkingLabel = "OtherGenKaizenLabelEx"
        Me.OtherGenKaizenTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Zero
        Me.OtherGenKaizenTextBoxEx.DefaultValue = "0"
        Me.OtherGenKaizenTextBoxEx.FieldName = "FieldEnvironment"
        Me.OtherGenKaizenTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OtherGenKaizenTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericOnly
        Me.OtherGenKaizenTextBoxEx.Location = New System.Drawing.Point(674, 19)
        Me.OtherGenKaizenTextBoxEx.MaxLength = 10
        Me.OtherGenKaizenTextBoxEx.Name = "OtherGenKaizenTextBoxEx"
        Me.OtherGenKaizenTextBoxEx.Size = New System.Drawing.Size(158, 24)
        Me.OtherGenKaizenTextBoxEx.TabIndex = 24
        Me.OtherGenKaizenTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.OtherGenKaizenTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Zero
        '
        'OtherGenKaizenLabelEx
        '
        Me.OtherGenKaizenLabelEx.AutoSize = True
        Me.OtherGenKaizenLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.OtherGenKaizenLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OtherGenKaizenLabelEx.Location = New System.Drawing.Point(454, 22)
        Me.OtherGenKaizenLabelEx.Name = "OtherGenKaizenLabelEx"
        Me.OtherGenKaizenLabelEx.Size = New System.Drawing.Size(134, 17)
        Me.OtherGenKaizenLabelEx.TabIndex = 18
        Me.OtherGenKaizenLabelEx.Text = "現場環境改善費"
        '
        'Yen39LabelEx
        '
        Me.Yen39LabelEx.AutoSize = True
        Me.Yen39LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen39LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen39LabelEx.Location = New System.Drawing.Point(838, 74)
        Me.Yen39LabelEx.Name = "Yen39LabelEx"
        Me.Yen39LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen39LabelEx.TabIndex = 32
        Me.Yen39LabelEx.Text = "円"
        '
        'OtherEizenTextBoxEx
        '
        Me.OtherEizenTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.OtherEizenTextBoxEx.CallNameLinkingLabel = "OtherEizenLabelEx"
        Me.OtherEizenTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Zero
        Me.OtherEizenTextBoxEx.DefaultValue = "0"
        Me.OtherEizenTextBoxEx.FieldName = "Repair"
        Me.OtherEizenTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OtherEizenTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericOnly
        Me.OtherEizenTextBoxEx.Location = New System.Drawing.Point(225, 149)
        Me.OtherEizenTextBoxEx.MaxLength = 10
        Me.OtherEizenTextBoxEx.Name = "OtherEizenTextBoxEx"
        Me.OtherEizenTextBoxEx.Size = New System.Drawing.Size(158, 24)
        Me.OtherEizenTextBoxEx.TabIndex = 11
        Me.OtherEizenTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.OtherEizenTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Zero
        '
        'Yen33LabelEx
        '
        Me.Yen33LabelEx.AutoSize = True
        Me.Yen33LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen33LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen33LabelEx.Location = New System.Drawing.Point(390, 74)
        Me.Yen33LabelEx.Name = "Yen33LabelEx"
        Me.Yen33LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen33LabelEx.TabIndex = 14
        Me.Yen33LabelEx.Text = "円"
        '
        'OtherGijyutuTextBoxEx
        '
        Me.OtherGijyutuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.OtherGijyutuTextBoxEx.CallNameLinkingLabel = "OtherGijyutuLabelEx"
        Me.OtherGijyutuTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Zero
        Me.OtherGijyutuTextBoxEx.DefaultValue = "0"
        Me.OtherGijyutuTextBoxEx.FieldName = "Technical"
        Me.OtherGijyutuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OtherGijyutuTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericOnly
        Me.OtherGijyutuTextBoxEx.Location = New System.Drawing.Point(226, 71)
        Me.OtherGijyutuTextBoxEx.MaxLength = 10
        Me.OtherGijyutuTextBoxEx.Name = "OtherGijyutuTextBoxEx"
        Me.OtherGijyutuTextBoxEx.Size = New System.Drawing.Size(158, 24)
        Me.OtherGijyutuTextBoxEx.TabIndex = 8
        Me.OtherGijyutuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.OtherGijyutuTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Zero
        '
        'Yen38LabelEx
        '
        Me.Yen38LabelEx.AutoSize = True
        Me.Yen38LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen38LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen38LabelEx.Location = New System.Drawing.Point(838, 48)
        Me.Yen38LabelEx.Name = "Yen38LabelEx"
        Me.Yen38LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen38LabelEx.TabIndex = 31
        Me.Yen38LabelEx.Text = "円"
        '
        'OtherEkimuTextBoxEx
        '
        Me.OtherEkimuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.OtherEkimuTextBoxEx.CallNameLinkingLabel = "OtherEkimuLabelEx"
        Me.OtherEkimuTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Zero
        Me.OtherEkimuTextBoxEx.DefaultValue = "0"
        Me.OtherEkimuTextBoxEx.FieldName = "Service"
        Me.OtherEkimuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OtherEkimuTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericOnly
        Me.OtherEkimuTextBoxEx.Location = New System.Drawing.Point(226, 97)
        Me.OtherEkimuTextBoxEx.MaxLength = 10
        Me.OtherEkimuTextBoxEx.Name = "OtherEkimuTextBoxEx"
        Me.OtherEkimuTextBoxEx.Size = New System.Drawing.Size(158, 24)
        Me.OtherEkimuTextBoxEx.TabIndex = 9
        Me.OtherEkimuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.OtherEkimuTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Zero
        '
        'Yen32LabelEx
        '
        Me.Yen32LabelEx.AutoSize = True
        Me.Yen32LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen32LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen32LabelEx.Location = New System.Drawing.Point(390, 48)
        Me.Yen32LabelEx.Name = "Yen32LabelEx"
        Me.Yen32LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen32LabelEx.TabIndex = 13
        Me.Yen32LabelEx.Text = "円"
        '
        'OtherAnzenTextBoxEx
        '
        Me.OtherAnzenTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.OtherAnzenTextBoxEx.CallNameLinkingLabel = "OtherAnzenLabelEx"
        Me.OtherAnzenTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Zero
        Me.OtherAnzenTextBoxEx.DefaultValue = "0"
        Me.OtherAnzenTextBoxEx.FieldName = "Safety"
        Me.OtherAnzenTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OtherAnzenTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericOnly
        Me.OtherAnzenTextBoxEx.Location = New System.Drawing.Point(225, 123)
        Me.OtherAnzenTextBoxEx.MaxLength = 10
        Me.OtherAnzenTextBoxEx.Name = "OtherAnzenTextBoxEx"
        Me.OtherAnzenTextBoxEx.Size = New System.Drawing.Size(158, 24)
        Me.OtherAnzenTextBoxEx.TabIndex = 10
        Me.OtherAnzenTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.OtherAnzenTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Zero
        '
        'Yen37LabelEx
        '
        Me.Yen37LabelEx.AutoSize = True
        Me.Yen37LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen37LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen37LabelEx.Location = New System.Drawing.Point(838, 22)
        Me.Yen37LabelEx.Name = "Yen37LabelEx"
        Me.Yen37LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen37LabelEx.TabIndex = 30
        Me.Yen37LabelEx.Text = "円"
        '
        'OtherJyunbiTextBoxEx
        '
        Me.OtherJyunbiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.OtherJyunbiTextBoxEx.CallNameLinkingLabel = "OtherJyunbiLabelEx"
        Me.OtherJyunbiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Zero
        Me.OtherJyunbiTextBoxEx.DefaultValue = "0"
        Me.OtherJyunbiTextBoxEx.FieldName = "Preparation"
        Me.OtherJyunbiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OtherJyunbiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericOnly
        Me.OtherJyunbiTextBoxEx.Location = New System.Drawing.Point(226, 45)
        Me.OtherJyunbiTextBoxEx.MaxLength = 10
        Me.OtherJyunbiTextBoxEx.Name = "OtherJyunbiTextBoxEx"
        Me.OtherJyunbiTextBoxEx.Size = New System.Drawing.Size(158, 24)
        Me.OtherJyunbiTextBoxEx.TabIndex = 7
        Me.OtherJyunbiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.OtherJyunbiTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Zero
        '
        'Yen31LabelEx
        '
        Me.Yen31LabelEx.AutoSize = True
        Me.Yen31LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen31LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen31LabelEx.Location = New System.Drawing.Point(390, 22)
        Me.Yen31LabelEx.Name = "Yen31LabelEx"
        Me.Yen31LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen31LabelEx.TabIndex = 12
        Me.Yen31LabelEx.Text = "円"
        '
        'OtherUnpanTextBoxEx
        '
        Me.OtherUnpanTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.OtherUnpanTextBoxEx.CallNameLinkingLabel = "OtherUnpanLabelEx"
        Me.OtherUnpanTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Zero
        Me.OtherUnpanTextBoxEx.DefaultValue = "0"
        Me.OtherUnpanTextBoxEx.FieldName = "Transportation"
        Me.OtherUnpanTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OtherUnpanTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericOnly
        Me.OtherUnpanTextBoxEx.Location = New System.Drawing.Point(226, 19)
        Me.OtherUnpanTextBoxEx.MaxLength = 10
        Me.OtherUnpanTextBoxEx.Name = "OtherUnpanTextBoxEx"
        Me.OtherUnpanTextBoxEx.Size = New System.Drawing.Size(158, 24)
        Me.OtherUnpanTextBoxEx.TabIndex = 6
        Me.OtherUnpanTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.OtherUnpanTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Zero
        '
        'OtherEizenLabelEx
        '
        Me.OtherEizenLabelEx.AutoSize = True
        Me.OtherEizenLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.OtherEizenLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OtherEizenLabelEx.Location = New System.Drawing.Point(10, 152)
        Me.OtherEizenLabelEx.Name = "OtherEizenLabelEx"
        Me.OtherEizenLabelEx.Size = New System.Drawing.Size(62, 17)
        Me.OtherEizenLabelEx.TabIndex = 5
        Me.OtherEizenLabelEx.Text = "営繕費"
        '
        'OtherEkimuLabelEx
        '
        Me.OtherEkimuLabelEx.AutoSize = True
        Me.OtherEkimuLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.OtherEkimuLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OtherEkimuLabelEx.Location = New System.Drawing.Point(10, 100)
        Me.OtherEkimuLabelEx.Name = "OtherEkimuLabelEx"
        Me.OtherEkimuLabelEx.Size = New System.Drawing.Size(62, 17)
        Me.OtherEkimuLabelEx.TabIndex = 3
        Me.OtherEkimuLabelEx.Text = "役務費"
        '
        'OtherJyunbiLabelEx
        '
        Me.OtherJyunbiLabelEx.AutoSize = True
        Me.OtherJyunbiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.OtherJyunbiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OtherJyunbiLabelEx.Location = New System.Drawing.Point(10, 48)
        Me.OtherJyunbiLabelEx.Name = "OtherJyunbiLabelEx"
        Me.OtherJyunbiLabelEx.Size = New System.Drawing.Size(62, 17)
        Me.OtherJyunbiLabelEx.TabIndex = 1
        Me.OtherJyunbiLabelEx.Text = "準備費"
        '
        'OtherGijyutuLabelEx
        '
        Me.OtherGijyutuLabelEx.AutoSize = True
        Me.OtherGijyutuLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.OtherGijyutuLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OtherGijyutuLabelEx.Location = New System.Drawing.Point(10, 74)
        Me.OtherGijyutuLabelEx.Name = "OtherGijyutuLabelEx"
        Me.OtherGijyutuLabelEx.Size = New System.Drawing.Size(98, 17)
        Me.OtherGijyutuLabelEx.TabIndex = 2
        Me.OtherGijyutuLabelEx.Text = "技術管理費"
        '
        'OtherAnzenLabelEx
        '
        Me.OtherAnzenLabelEx.AutoSize = True
        Me.OtherAnzenLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.OtherAnzenLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OtherAnzenLabelEx.Location = New System.Drawing.Point(10, 126)
        Me.OtherAnzenLabelEx.Name = "OtherAnzenLabelEx"
        Me.OtherAnzenLabelEx.Size = New System.Drawing.Size(62, 17)
        Me.OtherAnzenLabelEx.TabIndex = 4
        Me.OtherAnzenLabelEx.Text = "安全費"
        '
        'OtherUnpanLabelEx
        '
        Me.OtherUnpanLabelEx.AutoSize = True
        Me.OtherUnpanLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.OtherUnpanLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OtherUnpanLabelEx.Location = New System.Drawing.Point(10, 22)
        Me.OtherUnpanLabelEx.Name = "OtherUnpanLabelEx"
        Me.OtherUnpanLabelEx.Size = New System.Drawing.Size(62, 17)
        Me.OtherUnpanLabelEx.TabIndex = 0
        Me.OtherUnpanLabelEx.Text = "運搬費"
        '
        'Yen40LabelEx
        '
        Me.Yen40LabelEx.AutoSize = True
        Me.Yen40LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen40LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen40LabelEx.Location = New System.Drawing.Point(838, 100)
        Me.Yen40LabelEx.Name = "Yen40LabelEx"
        Me.Yen40LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen40LabelEx.TabIndex = 33
        Me.Yen40LabelEx.Text = "円"
        '
        'OtherKeihiGaiTextBoxEx
        '
        Me.OtherKeihiGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.OtherKeihiGaiTextBoxEx.CallNameLinkingLabel = "OtherKeihiGaiLabelEx"
        Me.OtherKeihiGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Zero
        Me.OtherKeihiGaiTextBoxEx.DefaultValue = "0"
        Me.OtherKeihiGaiTextBoxEx.FieldName = "Expense2"
        Me.OtherKeihiGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OtherKeihiGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericOnly
        Me.OtherKeihiGaiTextBoxEx.Location = New System.Drawing.Point(674, 97)
        Me.OtherKeihiGaiTextBoxEx.MaxLength = 10
        Me.OtherKeihiGaiTextBoxEx.Name = "OtherKeihiGaiTextBoxEx"
        Me.OtherKeihiGaiTextBoxEx.Size = New System.Drawing.Size(158, 24)
        Me.OtherKeihiGaiTextBoxEx.TabIndex = 27
        Me.OtherKeihiGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.OtherKeihiGaiTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Zero
        '
        'OtherKeihiGaiLabelEx
        '
        Me.OtherKeihiGaiLabelEx.AutoSize = True
        Me.OtherKeihiGaiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.OtherKeihiGaiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OtherKeihiGaiLabelEx.Location = New System.Drawing.Point(454, 100)
        Me.OtherKeihiGaiLabelEx.Name = "OtherKeihiGaiLabelEx"
        Me.OtherKeihiGaiLabelEx.Size = New System.Drawing.Size(98, 17)
        Me.OtherKeihiGaiLabelEx.TabIndex = 21
        Me.OtherKeihiGaiLabelEx.Text = "経費対象外"
        '
        'Yen34LabelEx
        '
        Me.Yen34LabelEx.AutoSize = True
        Me.Yen34LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen34LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen34LabelEx.Location = New System.Drawing.Point(390, 100)
        Me.Yen34LabelEx.Name = "Yen34LabelEx"
        Me.Yen34LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen34LabelEx.TabIndex = 15
        Me.Yen34LabelEx.Text = "円"
        '
        'OtherSyobunTextBoxEx
        '
        Me.OtherSyobunTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.OtherSyobunTextBoxEx.CallNameLinkingLabel = "OtherSyobunLabelEx"
        Me.OtherSyobunTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Zero
        Me.OtherSyobunTextBoxEx.DefaultValue = "0"
        Me.OtherSyobunTextBoxEx.FieldName = "disposal"
        Me.OtherSyobunTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OtherSyobunTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericOnly
        Me.OtherSyobunTextBoxEx.Location = New System.Drawing.Point(674, 45)
        Me.OtherSyobunTextBoxEx.MaxLength = 10
        Me.OtherSyobunTextBoxEx.Name = "OtherSyobunTextBoxEx"
        Me.OtherSyobunTextBoxEx.Size = New System.Drawing.Size(158, 24)
        Me.OtherSyobunTextBoxEx.TabIndex = 25
        Me.OtherSyobunTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.OtherSyobunTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Zero
        '
        'OtherSyobunLabelEx
        '
        Me.OtherSyobunLabelEx.AutoSize = True
        Me.OtherSyobunLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.OtherSyobunLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OtherSyobunLabelEx.Location = New System.Drawing.Point(454, 48)
        Me.OtherSyobunLabelEx.Name = "OtherSyobunLabelEx"
        Me.OtherSyobunLabelEx.Size = New System.Drawing.Size(62, 17)
        Me.OtherSyobunLabelEx.TabIndex = 19
        Me.OtherSyobunLabelEx.Text = "処分費"
        '
        'Yen35LabelEx
        '
        Me.Yen35LabelEx.AutoSize = True
        Me.Yen35LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen35LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen35LabelEx.Location = New System.Drawing.Point(389, 126)
        Me.Yen35LabelEx.Name = "Yen35LabelEx"
        Me.Yen35LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen35LabelEx.TabIndex = 16
        Me.Yen35LabelEx.Text = "円"
        '
        'OtherGenGaiTextBoxEx
        '
        Me.OtherGenGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.OtherGenGaiTextBoxEx.CallNameLinkingLabel = "OtherGenGaiLabelEx"
        Me.OtherGenGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Zero
        Me.OtherGenGaiTextBoxEx.DefaultValue = "0"
        Me.OtherGenGaiTextBoxEx.FieldName = "SiteManagement"
        Me.OtherGenGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OtherGenGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericOnly
        Me.OtherGenGaiTextBoxEx.Location = New System.Drawing.Point(674, 71)
        Me.OtherGenGaiTextBoxEx.MaxLength = 10
        Me.OtherGenGaiTextBoxEx.Name = "OtherGenGaiTextBoxEx"
        Me.OtherGenGaiTextBoxEx.Size = New System.Drawing.Size(158, 24)
        Me.OtherGenGaiTextBoxEx.TabIndex = 26
        Me.OtherGenGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.OtherGenGaiTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Zero
        '
        'OtherGenGaiLabelEx
        '
        Me.OtherGenGaiLabelEx.AutoSize = True
        Me.OtherGenGaiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.OtherGenGaiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OtherGenGaiLabelEx.Location = New System.Drawing.Point(454, 74)
        Me.OtherGenGaiLabelEx.Name = "OtherGenGaiLabelEx"
        Me.OtherGenGaiLabelEx.Size = New System.Drawing.Size(152, 17)
        Me.OtherGenGaiLabelEx.TabIndex = 20
        Me.OtherGenGaiLabelEx.Text = "現場管理費対象外"
        '
        'Yen42LabelEx
        '
        Me.Yen42LabelEx.AutoSize = True
        Me.Yen42LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen42LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen42LabelEx.Location = New System.Drawing.Point(838, 152)
        Me.Yen42LabelEx.Name = "Yen42LabelEx"
        Me.Yen42LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen42LabelEx.TabIndex = 35
        Me.Yen42LabelEx.Text = "円"
        '
        'OtherIkkatuKeijoTextBoxEx
        '
        Me.OtherIkkatuKeijoTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.OtherIkkatuKeijoTextBoxEx.CallNameLinkingLabel = "OtherIkkatuKeijoLabelEx"
        Me.OtherIkkatuKeijoTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Zero
        Me.OtherIkkatuKeijoTextBoxEx.DefaultValue = "0"
        Me.OtherIkkatuKeijoTextBoxEx.FieldName = "LumpSum"
        Me.OtherIkkatuKeijoTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OtherIkkatuKeijoTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericOnly
        Me.OtherIkkatuKeijoTextBoxEx.Location = New System.Drawing.Point(674, 149)
        Me.OtherIkkatuKeijoTextBoxEx.MaxLength = 10
        Me.OtherIkkatuKeijoTextBoxEx.Name = "OtherIkkatuKeijoTextBoxEx"
        Me.OtherIkkatuKeijoTextBoxEx.Size = New System.Drawing.Size(158, 24)
        Me.OtherIkkatuKeijoTextBoxEx.TabIndex = 29
        Me.OtherIkkatuKeijoTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.OtherIkkatuKeijoTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Zero
        '
        'OtherIkkatuKeijoLabelEx
        '
        Me.OtherIkkatuKeijoLabelEx.AutoSize = True
        Me.OtherIkkatuKeijoLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.OtherIkkatuKeijoLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OtherIkkatuKeijoLabelEx.Location = New System.Drawing.Point(454, 152)
        Me.OtherIkkatuKeijoLabelEx.Name = "OtherIkkatuKeijoLabelEx"
        Me.OtherIkkatuKeijoLabelEx.Size = New System.Drawing.Size(116, 17)
        Me.OtherIkkatuKeijoLabelEx.TabIndex = 23
        Me.OtherIkkatuKeijoLabelEx.Text = "一括計上価格"
        '
        'Yen41LabelEx
        '
        Me.Yen41LabelEx.AutoSize = True
        Me.Yen41LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen41LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen41LabelEx.Location = New System.Drawing.Point(838, 126)
        Me.Yen41LabelEx.Name = "Yen41LabelEx"
        Me.Yen41LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen41LabelEx.TabIndex = 34
        Me.Yen41LabelEx.Text = "円"
        '
        'OtherSikyuTextBoxEx
        '
        Me.OtherSikyuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.OtherSikyuTextBoxEx.CallNameLinkingLabel = "OtherSikyuLabelEx"
        Me.OtherSikyuTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Zero
        Me.OtherSikyuTextBoxEx.DefaultValue = "0"
        Me.OtherSikyuTextBoxEx.FieldName = "Supplies2"
        Me.OtherSikyuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OtherSikyuTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericOnly
        Me.OtherSikyuTextBoxEx.Location = New System.Drawing.Point(674, 123)
        Me.OtherSikyuTextBoxEx.MaxLength = 10
        Me.OtherSikyuTextBoxEx.Name = "OtherSikyuTextBoxEx"
        Me.OtherSikyuTextBoxEx.Size = New System.Drawing.Size(158, 24)
        Me.OtherSikyuTextBoxEx.TabIndex = 28
        Me.OtherSikyuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.OtherSikyuTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Zero
        '
        'OtherSikyuLabelEx
        '
        Me.OtherSikyuLabelEx.AutoSize = True
        Me.OtherSikyuLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.OtherSikyuLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OtherSikyuLabelEx.Location = New System.Drawing.Point(454, 126)
        Me.OtherSikyuLabelEx.Name = "OtherSikyuLabelEx"
        Me.OtherSikyuLabelEx.Size = New System.Drawing.Size(80, 17)
        Me.OtherSikyuLabelEx.TabIndex = 22
        Me.OtherSikyuLabelEx.Text = "支給品費"
        '
        'SonbouSisetuGroupBox
        '
        Me.SonbouSisetuGroupBox.Controls.Add(Me.Yen24LabelEx)
        Me.SonbouSisetuGroupBox.Controls.Add(Me.JigyoSikyuSonTextBoxEx)
        Me.SonbouSisetuGroupBox.Controls.Add(Me.JigyoSikyuSonLabelEx)
        Me.SonbouSisetuGroupBox.Controls.Add(Me.Yen23LabelEx)
        Me.SonbouSisetuGroupBox.Controls.Add(Me.JigyoKeihiGaiTextBoxEx)
        Me.SonbouSisetuGroupBox.Controls.Add(Me.JigyoKeihiGaiLabelEx)
        Me.SonbouSisetuGroupBox.Controls.Add(Me.Yen22LabelEx)
        Me.SonbouSisetuGroupBox.Controls.Add(Me.JigyoGenGaiTextBoxEx)
        Me.SonbouSisetuGroupBox.Controls.Add(Me.JigyoGenGaiLabelEx)
        Me.SonbouSisetuGroupBox.Controls.Add(Me.Yen21LabelEx)
        Me.SonbouSisetuGroupBox.Controls.Add(Me.JigyoSonBouTextBoxEx)
        Me.SonbouSisetuGroupBox.Controls.Add(Me.JigyoSonBouLabelEx)
        Me.SonbouSisetuGroupBox.Location = New System.Drawing.Point(6, 19)
        Me.SonbouSisetuGroupBox.Name = "SonbouSisetuGroupBox"
        Me.SonbouSisetuGroupBox.Size = New System.Drawing.Size(891, 73)
        Me.SonbouSisetuGroupBox.TabIndex = 0
        Me.SonbouSisetuGroupBox.TabStop = False
        Me.SonbouSisetuGroupBox.Text = "事業損失防止施設費"
        '
        'Yen24LabelEx
        '
        Me.Yen24LabelEx.AutoSize = True
        Me.Yen24LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen24LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen24LabelEx.Location = New System.Drawing.Point(838, 48)
        Me.Yen24LabelEx.Name = "Yen24LabelEx"
        Me.Yen24LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen24LabelEx.TabIndex = 11
        Me.Yen24LabelEx.Text = "円"
        '
        'JigyoSikyuSonTextBoxEx
        '
        Me.JigyoSikyuSonTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.JigyoSikyuSonTextBoxEx.CallNameLinkingLabel = "JigyoSikyuSonLabelEx"
        Me.JigyoSikyuSonTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Zero
        Me.JigyoSikyuSonTextBoxEx.DefaultValue = "0"
        Me.JigyoSikyuSonTextBoxEx.FieldName = "Supplies"
        Me.JigyoSikyuSonTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.JigyoSikyuSonTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericOnly
        Me.JigyoSikyuSonTextBoxEx.Location = New System.Drawing.Point(674, 45)
        Me.JigyoSikyuSonTextBoxEx.MaxLength = 10
        Me.JigyoSikyuSonTextBoxEx.Name = "JigyoSikyuSonTextBoxEx"
        Me.JigyoSikyuSonTextBoxEx.Size = New System.Drawing.Size(158, 24)
        Me.JigyoSikyuSonTextBoxEx.TabIndex = 9
        Me.JigyoSikyuSonTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.JigyoSikyuSonTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Zero
        '
        'JigyoSikyuSonLabelEx
        '
        Me.JigyoSikyuSonLabelEx.AutoSize = True
        Me.JigyoSikyuSonLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.JigyoSikyuSonLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.JigyoSikyuSonLabelEx.Location = New System.Drawing.Point(454, 48)
        Me.JigyoSikyuSonLabelEx.Name = "JigyoSikyuSonLabelEx"
        Me.JigyoSikyuSonLabelEx.Size = New System.Drawing.Size(80, 17)
        Me.JigyoSikyuSonLabelEx.TabIndex = 7
        Me.JigyoSikyuSonLabelEx.Text = "支給品費"
        '
        'Yen23LabelEx
        '
        Me.Yen23LabelEx.AutoSize = True
        Me.Yen23LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen23LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen23LabelEx.Location = New System.Drawing.Point(838, 22)
        Me.Yen23LabelEx.Name = "Yen23LabelEx"
        Me.Yen23LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen23LabelEx.TabIndex = 10
        Me.Yen23LabelEx.Text = "円"
        '
        'JigyoKeihiGaiTextBoxEx
        '
        Me.JigyoKeihiGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.JigyoKeihiGaiTextBoxEx.CallNameLinkingLabel = "JigyoKeihiGaiLabelEx"
        Me.JigyoKeihiGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Zero
        Me.JigyoKeihiGaiTextBoxEx.DefaultValue = "0"
        Me.JigyoKeihiGaiTextBoxEx.FieldName = "Expense"
        Me.JigyoKeihiGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.JigyoKeihiGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericOnly
        Me.JigyoKeihiGaiTextBoxEx.Location = New System.Drawing.Point(674, 19)
        Me.JigyoKeihiGaiTextBoxEx.MaxLength = 10
        Me.JigyoKeihiGaiTextBoxEx.Name = "JigyoKeihiGaiTextBoxEx"
        Me.JigyoKeihiGaiTextBoxEx.Size = New System.Drawing.Size(158, 24)
        Me.JigyoKeihiGaiTextBoxEx.TabIndex = 8
        Me.JigyoKeihiGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.JigyoKeihiGaiTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Zero
        '
        'JigyoKeihiGaiLabelEx
        '
        Me.JigyoKeihiGaiLabelEx.AutoSize = True
        Me.JigyoKeihiGaiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.JigyoKeihiGaiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.JigyoKeihiGaiLabelEx.Location = New System.Drawing.Point(454, 22)
        Me.JigyoKeihiGaiLabelEx.Name = "JigyoKeihiGaiLabelEx"
        Me.JigyoKeihiGaiLabelEx.Size = New System.Drawing.Size(98, 17)
        Me.JigyoKeihiGaiLabelEx.TabIndex = 6
        Me.JigyoKeihiGaiLabelEx.Text = "経費対象外"
        '
        'Yen22LabelEx
        '
        Me.Yen22LabelEx.AutoSize = True
        Me.Yen22LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen22LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen22LabelEx.Location = New System.Drawing.Point(390, 48)
        Me.Yen22LabelEx.Name = "Yen22LabelEx"
        Me.Yen22LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen22LabelEx.TabIndex = 5
        Me.Yen22LabelEx.Text = "円"
        '
        'JigyoGenGaiTextBoxEx
        '
        Me.JigyoGenGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.JigyoGenGaiTextBoxEx.CallNameLinkingLabel = "JigyoGenGaiLabelEx"
        Me.JigyoGenGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Zero
        Me.JigyoGenGaiTextBoxEx.DefaultValue = "0"
        Me.JigyoGenGaiTextBoxEx.FieldName = "General"
        Me.JigyoGenGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.JigyoGenGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericOnly
        Me.JigyoGenGaiTextBoxEx.Location = New System.Drawing.Point(226, 45)
        Me.JigyoGenGaiTextBoxEx.MaxLength = 10
        Me.JigyoGenGaiTextBoxEx.Name = "JigyoGenGaiTextBoxEx"
        Me.JigyoGenGaiTextBoxEx.Size = New System.Drawing.Size(158, 24)
        Me.JigyoGenGaiTextBoxEx.TabIndex = 3
        Me.JigyoGenGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.JigyoGenGaiTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Zero
        '
        'JigyoGenGaiLabelEx
        '
        Me.JigyoGenGaiLabelEx.AutoSize = True
        Me.JigyoGenGaiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.JigyoGenGaiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.JigyoGenGaiLabelEx.Location = New System.Drawing.Point(6, 48)
        Me.JigyoGenGaiLabelEx.Name = "JigyoGenGaiLabelEx"
        Me.JigyoGenGaiLabelEx.Size = New System.Drawing.Size(152, 17)
        Me.JigyoGenGaiLabelEx.TabIndex = 1
        Me.JigyoGenGaiLabelEx.Text = "現場・一般対象外"
        '
        'Yen21LabelEx
        '
        Me.Yen21LabelEx.AutoSize = True
        Me.Yen21LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen21LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen21LabelEx.Location = New System.Drawing.Point(390, 22)
        Me.Yen21LabelEx.Name = "Yen21LabelEx"
        Me.Yen21LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen21LabelEx.TabIndex = 4
        Me.Yen21LabelEx.Text = "円"
        '
        'JigyoSonBouTextBoxEx
        '
        Me.JigyoSonBouTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.JigyoSonBouTextBoxEx.CallNameLinkingLabel = "JigyoSonBouLabelEx"
        Me.JigyoSonBouTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Zero
        Me.JigyoSonBouTextBoxEx.DefaultValue = "0"
        Me.JigyoSonBouTextBoxEx.FieldName = "BusinessLoss"
        Me.JigyoSonBouTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.JigyoSonBouTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.NumericOnly
        Me.JigyoSonBouTextBoxEx.Location = New System.Drawing.Point(226, 19)
        Me.JigyoSonBouTextBoxEx.MaxLength = 10
        Me.JigyoSonBouTextBoxEx.Name = "JigyoSonBouTextBoxEx"
        Me.JigyoSonBouTextBoxEx.Size = New System.Drawing.Size(158, 24)
        Me.JigyoSonBouTextBoxEx.TabIndex = 2
        Me.JigyoSonBouTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.JigyoSonBouTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Zero
        '
        'JigyoSonBouLabelEx
        '
        Me.JigyoSonBouLabelEx.AutoSize = True
        Me.JigyoSonBouLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.JigyoSonBouLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.JigyoSonBouLabelEx.Location = New System.Drawing.Point(6, 22)
        Me.JigyoSonBouLabelEx.Name = "JigyoSonBouLabelEx"
        Me.JigyoSonBouLabelEx.Size = New System.Drawing.Size(170, 17)
        Me.JigyoSonBouLabelEx.TabIndex = 0
        Me.JigyoSonBouLabelEx.Text = "事業損失防止施設費"
        '
        'TyokuKojiGroupBox
        '
        Me.TyokuKojiGroupBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TyokuKojiGroupBox.Controls.Add(Me.LabelEx11)
        Me.TyokuKojiGroupBox.Controls.Add(Me.Yen8LabelEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.TyokuSikyuTextBoxEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.TyokuSikyuLabelEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.Yen5LabelEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.TyokuGenIppanGaiLabelExTextBoxEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.TyokuGenIppanGaiLabelEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.TyokuMusyoTaiyoKikaiTextBoxEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.TyokuMusyoTaiyoKikaiLabelEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.TyokuAllTextBoxEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.TyokuAllCLabelEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.Yen10LabelEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.Yen9LabelEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.Yen7LabelEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.Yen6LabelEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.TyokunSikyuHikariTextBoxEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.TyokuSikyuKetaTextBoxEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.TyokuKanzaiTextBoxEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.TyokunSikyuHikariLabelEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.TyokuSikyuKetaLabelEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.TyokuKanzaiLabelEx)

    End Sub

End Class
End Namespace
