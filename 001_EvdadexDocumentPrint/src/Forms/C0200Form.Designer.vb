Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class C0200Form
  Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

  'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Windows フォーム デザイナで必要です。
  Private components As System.ComponentModel.IContainer

  'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
  'Windows フォーム デザイナを使用して変更できます。  
  'コード エディタを使って変更しないでください。
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.TikuLabelEx1 = New Tortalix.Standard.Controls.LabelEx
    Me.KosyuLabelEx = New Tortalix.Standard.Controls.LabelEx
    Me.KojiNameLabelEx = New Tortalix.Standard.Controls.LabelEx
    Me.KojiNbrLabelEx = New Tortalix.Standard.Controls.LabelEx
    Me.KojiPlaceLabelEx = New Tortalix.Standard.Controls.LabelEx
    Me.EffectDateLabelEx = New Tortalix.Standard.Controls.LabelEx
    Me.HatKikanLabelEx = New Tortalix.Standard.Controls.LabelEx
    Me.SyouhiZeiLabelEx = New Tortalix.Standard.Controls.LabelEx
    Me.KetaLabelEx = New Tortalix.Standard.Controls.LabelEx
    Me.ImageUpGroupBox = New System.Windows.Forms.GroupBox
    Me.AllRadioButtonEx = New Tortalix.Standard.Controls.RadioButtonEx
    Me.HalfRadioButtonEx = New Tortalix.Standard.Controls.RadioButtonEx
    Me.PrintGroupBox = New System.Windows.Forms.GroupBox
    Me.UchiwakePanel = New System.Windows.Forms.Panel
    Me.TekiyoPrintOffCheckBoxEx1 = New Tortalix.Standard.Controls.CheckBoxEx
    Me.UtiwakeCheckBoxEx = New Tortalix.Standard.Controls.CheckBoxEx
    Me.KousyuSuComboBoxEx1 = New Tortalix.Standard.Controls.ComboBoxEx
    Me.HasuCheckBoxEx1 = New Tortalix.Standard.Controls.CheckBoxEx
    Me.TosyoHenkoPanel1 = New System.Windows.Forms.Panel
    Me.HenkoKaisuLabelEx1 = New Tortalix.Standard.Controls.LabelEx
    Me.HenkoKaisuTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx
    Me.HenkoRadioButtonEx = New Tortalix.Standard.Controls.RadioButtonEx
    Me.TosyoRadioButtonEx = New Tortalix.Standard.Controls.RadioButtonEx
    Me.MarumeGroupBox = New System.Windows.Forms.GroupBox
    Me.ZeiMarumeRadioButtonEx = New Tortalix.Standard.Controls.RadioButtonEx
    Me.KojiMarumeRadioButtonEx = New Tortalix.Standard.Controls.RadioButtonEx
    Me.HyoujiLevelComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx
    Me.HyoujiLevelLabelEx = New Tortalix.Standard.Controls.LabelEx
    Me.HirituTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx
    Me.HirituLabelEx = New Tortalix.Standard.Controls.LabelEx
    Me.GyosyaNameTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx
    Me.GyosyaNameLabelEx = New Tortalix.Standard.Controls.LabelEx
    Me.MitumoriCheckBoxEx = New Tortalix.Standard.Controls.CheckBoxEx
    Me.HeaderPanel = New System.Windows.Forms.Panel
    Me.PrintButton = New System.Windows.Forms.Button
    Me.CloseButton = New System.Windows.Forms.Button
    Me.ReferenceButton = New System.Windows.Forms.Button
    Me.TikuLabelEx = New Tortalix.Standard.Controls.LabelEx
    Me.KojiNbrLabelEx1 = New Tortalix.Standard.Controls.LabelEx
    Me.KojiNameLabelEx1 = New Tortalix.Standard.Controls.LabelEx
    Me.KojiPlaceLabelEx1 = New Tortalix.Standard.Controls.LabelEx
    Me.EffectDateLabelEx1 = New Tortalix.Standard.Controls.LabelEx
    Me.SyouhiZeiLabelEx1 = New Tortalix.Standard.Controls.LabelEx
    Me.HatKikanLabelEx1 = New Tortalix.Standard.Controls.LabelEx
    Me.KetaLabelEx1 = New Tortalix.Standard.Controls.LabelEx
    Me.KousyuLabelEx1 = New Tortalix.Standard.Controls.LabelEx
    Me.SansyutuCheckBoxEx1 = New Tortalix.Standard.Controls.CheckBoxEx
    Me.ImageUpGroupBox.SuspendLayout()
    Me.PrintGroupBox.SuspendLayout()
    Me.UchiwakePanel.SuspendLayout()
    Me.TosyoHenkoPanel1.SuspendLayout()
    Me.MarumeGroupBox.SuspendLayout()
    Me.HeaderPanel.SuspendLayout()
    Me.SuspendLayout()
    '
    'TikuLabelEx1
    '
    Me.TikuLabelEx1.AutoSize = True
    Me.TikuLabelEx1.BackColor = System.Drawing.SystemColors.Control
    Me.TikuLabelEx1.FieldName = "tiku_name"
    Me.TikuLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.TikuLabelEx1.Location = New System.Drawing.Point(83, 116)
    Me.TikuLabelEx1.Name = "TikuLabelEx1"
    Me.TikuLabelEx1.Size = New System.Drawing.Size(35, 13)
    Me.TikuLabelEx1.TabIndex = 8
    Me.TikuLabelEx1.Text = "北薩"
    '
    'KosyuLabelEx
    '
    Me.KosyuLabelEx.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.KosyuLabelEx.AutoSize = True
    Me.KosyuLabelEx.BackColor = System.Drawing.SystemColors.Control
    Me.KosyuLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
    Me.KosyuLabelEx.Location = New System.Drawing.Point(608, 116)
    Me.KosyuLabelEx.Name = "KosyuLabelEx"
    Me.KosyuLabelEx.Size = New System.Drawing.Size(49, 13)
    Me.KosyuLabelEx.TabIndex = 10
    Me.KosyuLabelEx.Text = "工種名"
    '
    'KojiNameLabelEx
    '
    Me.KojiNameLabelEx.AutoSize = True
    Me.KojiNameLabelEx.BackColor = System.Drawing.SystemColors.Control
    Me.KojiNameLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
    Me.KojiNameLabelEx.Location = New System.Drawing.Point(15, 162)
    Me.KojiNameLabelEx.Name = "KojiNameLabelEx"
    Me.KojiNameLabelEx.Size = New System.Drawing.Size(77, 13)
    Me.KojiNameLabelEx.TabIndex = 12
    Me.KojiNameLabelEx.Text = "工事名　　"
    '
    'KojiNbrLabelEx
    '
    Me.KojiNbrLabelEx.AutoSize = True
    Me.KojiNbrLabelEx.BackColor = System.Drawing.SystemColors.Control
    Me.KojiNbrLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
    Me.KojiNbrLabelEx.Location = New System.Drawing.Point(15, 139)
    Me.KojiNbrLabelEx.Name = "KojiNbrLabelEx"
    Me.KojiNbrLabelEx.Size = New System.Drawing.Size(63, 13)
    Me.KojiNbrLabelEx.TabIndex = 13
    Me.KojiNbrLabelEx.Text = "工事番号"
    '
    'KojiPlaceLabelEx
    '
    Me.KojiPlaceLabelEx.AutoSize = True
    Me.KojiPlaceLabelEx.BackColor = System.Drawing.SystemColors.Control
    Me.KojiPlaceLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
    Me.KojiPlaceLabelEx.Location = New System.Drawing.Point(15, 185)
    Me.KojiPlaceLabelEx.Name = "KojiPlaceLabelEx"
    Me.KojiPlaceLabelEx.Size = New System.Drawing.Size(77, 13)
    Me.KojiPlaceLabelEx.TabIndex = 14
    Me.KojiPlaceLabelEx.Text = "工事場所　"
    '
    'EffectDateLabelEx
    '
    Me.EffectDateLabelEx.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.EffectDateLabelEx.AutoSize = True
    Me.EffectDateLabelEx.BackColor = System.Drawing.SystemColors.Control
    Me.EffectDateLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
    Me.EffectDateLabelEx.Location = New System.Drawing.Point(608, 139)
    Me.EffectDateLabelEx.Name = "EffectDateLabelEx"
    Me.EffectDateLabelEx.Size = New System.Drawing.Size(91, 13)
    Me.EffectDateLabelEx.TabIndex = 17
    Me.EffectDateLabelEx.Text = "単価適用日　"
    '
    'HatKikanLabelEx
    '
    Me.HatKikanLabelEx.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.HatKikanLabelEx.AutoSize = True
    Me.HatKikanLabelEx.BackColor = System.Drawing.SystemColors.Control
    Me.HatKikanLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
    Me.HatKikanLabelEx.Location = New System.Drawing.Point(608, 185)
    Me.HatKikanLabelEx.Name = "HatKikanLabelEx"
    Me.HatKikanLabelEx.Size = New System.Drawing.Size(91, 13)
    Me.HatKikanLabelEx.TabIndex = 16
    Me.HatKikanLabelEx.Text = "発注機関　　"
    '
    'SyouhiZeiLabelEx
    '
    Me.SyouhiZeiLabelEx.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.SyouhiZeiLabelEx.AutoSize = True
    Me.SyouhiZeiLabelEx.BackColor = System.Drawing.SystemColors.Control
    Me.SyouhiZeiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
    Me.SyouhiZeiLabelEx.Location = New System.Drawing.Point(608, 162)
    Me.SyouhiZeiLabelEx.Name = "SyouhiZeiLabelEx"
    Me.SyouhiZeiLabelEx.Size = New System.Drawing.Size(91, 13)
    Me.SyouhiZeiLabelEx.TabIndex = 19
    Me.SyouhiZeiLabelEx.Text = "消費税　　　"
    '
    'KetaLabelEx
    '
    Me.KetaLabelEx.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.KetaLabelEx.AutoSize = True
    Me.KetaLabelEx.BackColor = System.Drawing.SystemColors.Control
    Me.KetaLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
    Me.KetaLabelEx.Location = New System.Drawing.Point(608, 208)
    Me.KetaLabelEx.Name = "KetaLabelEx"
    Me.KetaLabelEx.Size = New System.Drawing.Size(91, 13)
    Me.KetaLabelEx.TabIndex = 20
    Me.KetaLabelEx.Text = "有効桁　　　"
    '
    'ImageUpGroupBox
    '
    Me.ImageUpGroupBox.Controls.Add(Me.AllRadioButtonEx)
    Me.ImageUpGroupBox.Controls.Add(Me.HalfRadioButtonEx)
    Me.ImageUpGroupBox.Location = New System.Drawing.Point(15, 241)
    Me.ImageUpGroupBox.Name = "ImageUpGroupBox"
    Me.ImageUpGroupBox.Size = New System.Drawing.Size(368, 71)
    Me.ImageUpGroupBox.TabIndex = 5
    Me.ImageUpGroupBox.TabStop = False
    Me.ImageUpGroupBox.Text = "水道工事における管財費の現場環境改善費対象額"
    '
    'AllRadioButtonEx
    '
    Me.AllRadioButtonEx.AutoSize = True
    Me.AllRadioButtonEx.BackColor = System.Drawing.SystemColors.Control
    Me.AllRadioButtonEx.ButtonSelectionColor = System.Drawing.SystemColors.GradientInactiveCaption
    Me.AllRadioButtonEx.ForeColor = System.Drawing.SystemColors.ControlText
    Me.AllRadioButtonEx.Location = New System.Drawing.Point(6, 43)
    Me.AllRadioButtonEx.Name = "AllRadioButtonEx"
    Me.AllRadioButtonEx.Size = New System.Drawing.Size(235, 17)
    Me.AllRadioButtonEx.TabIndex = 1
    Me.AllRadioButtonEx.TabStop = True
    Me.AllRadioButtonEx.Text = "現場環境改善費（管財費の全額）"
    '
    'HalfRadioButtonEx
    '
    Me.HalfRadioButtonEx.AutoSize = True
    Me.HalfRadioButtonEx.BackColor = System.Drawing.SystemColors.Control
    Me.HalfRadioButtonEx.ButtonSelectionColor = System.Drawing.SystemColors.GradientInactiveCaption
    Me.HalfRadioButtonEx.ForeColor = System.Drawing.SystemColors.ControlText
    Me.HalfRadioButtonEx.Location = New System.Drawing.Point(6, 19)
    Me.HalfRadioButtonEx.Name = "HalfRadioButtonEx"
    Me.HalfRadioButtonEx.Size = New System.Drawing.Size(235, 17)
    Me.HalfRadioButtonEx.TabIndex = 0
    Me.HalfRadioButtonEx.TabStop = True
    Me.HalfRadioButtonEx.Text = "現場環境改善費（管財費の半分）"
    '
    'PrintGroupBox
    '
    Me.PrintGroupBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.PrintGroupBox.Controls.Add(Me.SansyutuCheckBoxEx1)
    Me.PrintGroupBox.Controls.Add(Me.UchiwakePanel)
    Me.PrintGroupBox.Controls.Add(Me.KousyuSuComboBoxEx1)
    Me.PrintGroupBox.Controls.Add(Me.HasuCheckBoxEx1)
    Me.PrintGroupBox.Controls.Add(Me.TosyoHenkoPanel1)
    Me.PrintGroupBox.Controls.Add(Me.MarumeGroupBox)
    Me.PrintGroupBox.Controls.Add(Me.HyoujiLevelComboBoxEx)
    Me.PrintGroupBox.Controls.Add(Me.HyoujiLevelLabelEx)
    Me.PrintGroupBox.Controls.Add(Me.HirituTextBoxEx)
    Me.PrintGroupBox.Controls.Add(Me.HirituLabelEx)
    Me.PrintGroupBox.Controls.Add(Me.GyosyaNameTextBoxEx)
    Me.PrintGroupBox.Controls.Add(Me.GyosyaNameLabelEx)
    Me.PrintGroupBox.Controls.Add(Me.MitumoriCheckBoxEx)
    Me.PrintGroupBox.Location = New System.Drawing.Point(400, 241)
    Me.PrintGroupBox.Name = "PrintGroupBox"
    Me.PrintGroupBox.Size = New System.Drawing.Size(532, 273)
    Me.PrintGroupBox.TabIndex = 4
    Me.PrintGroupBox.TabStop = False
    Me.PrintGroupBox.Text = "印刷内容"
    '
    'UchiwakePanel
    '
    Me.UchiwakePanel.Controls.Add(Me.TekiyoPrintOffCheckBoxEx1)
    Me.UchiwakePanel.Controls.Add(Me.UtiwakeCheckBoxEx)
    Me.UchiwakePanel.Location = New System.Drawing.Point(27, 81)
    Me.UchiwakePanel.Name = "UchiwakePanel"
    Me.UchiwakePanel.Size = New System.Drawing.Size(455, 32)
    Me.UchiwakePanel.TabIndex = 34
    '
    'TekiyoPrintOffCheckBoxEx1
    '
    Me.TekiyoPrintOffCheckBoxEx1.AutoSize = True
    Me.TekiyoPrintOffCheckBoxEx1.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
    Me.TekiyoPrintOffCheckBoxEx1.BackColor = System.Drawing.SystemColors.Control
    Me.TekiyoPrintOffCheckBoxEx1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.TekiyoPrintOffCheckBoxEx1.Location = New System.Drawing.Point(146, 7)
    Me.TekiyoPrintOffCheckBoxEx1.MinimumSize = New System.Drawing.Size(13, 13)
    Me.TekiyoPrintOffCheckBoxEx1.Name = "TekiyoPrintOffCheckBoxEx1"
    Me.TekiyoPrintOffCheckBoxEx1.Size = New System.Drawing.Size(222, 17)
    Me.TekiyoPrintOffCheckBoxEx1.TabIndex = 1
    Me.TekiyoPrintOffCheckBoxEx1.Text = "内訳書の摘要を出力しない"
    '
    'UtiwakeCheckBoxEx
    '
    Me.UtiwakeCheckBoxEx.AutoSize = True
    Me.UtiwakeCheckBoxEx.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
    Me.UtiwakeCheckBoxEx.BackColor = System.Drawing.SystemColors.Control
    Me.UtiwakeCheckBoxEx.CallName = "工事内訳書"
    Me.UtiwakeCheckBoxEx.ForeColor = System.Drawing.SystemColors.ControlText
    Me.UtiwakeCheckBoxEx.GroupName = "印刷内容"
    Me.UtiwakeCheckBoxEx.GroupRequired = True
    Me.UtiwakeCheckBoxEx.Location = New System.Drawing.Point(13, 7)
    Me.UtiwakeCheckBoxEx.MinimumSize = New System.Drawing.Size(13, 13)
    Me.UtiwakeCheckBoxEx.Name = "UtiwakeCheckBoxEx"
    Me.UtiwakeCheckBoxEx.RequiredType = Tortalix.Standard.Controls.Definition.RequiredTypes.IfGroupChecked
    Me.UtiwakeCheckBoxEx.Size = New System.Drawing.Size(96, 17)
    Me.UtiwakeCheckBoxEx.TabIndex = 0
    Me.UtiwakeCheckBoxEx.Text = "工事内訳書"
    '
    'KousyuSuComboBoxEx1
    '
    Me.KousyuSuComboBoxEx1.BackColor = System.Drawing.SystemColors.Window
    Me.KousyuSuComboBoxEx1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.KousyuSuComboBoxEx1.ForeColor = System.Drawing.SystemColors.WindowText
    Me.KousyuSuComboBoxEx1.FormattingEnabled = True
    Me.KousyuSuComboBoxEx1.Location = New System.Drawing.Point(401, 182)
    Me.KousyuSuComboBoxEx1.Name = "KousyuSuComboBoxEx1"
    Me.KousyuSuComboBoxEx1.Size = New System.Drawing.Size(89, 21)
    Me.KousyuSuComboBoxEx1.TabIndex = 4
    Me.KousyuSuComboBoxEx1.Visible = False
    '
    'HasuCheckBoxEx1
    '
    Me.HasuCheckBoxEx1.AutoSize = True
    Me.HasuCheckBoxEx1.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
    Me.HasuCheckBoxEx1.BackColor = System.Drawing.SystemColors.Control
    Me.HasuCheckBoxEx1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.HasuCheckBoxEx1.Location = New System.Drawing.Point(230, 184)
    Me.HasuCheckBoxEx1.MinimumSize = New System.Drawing.Size(13, 13)
    Me.HasuCheckBoxEx1.Name = "HasuCheckBoxEx1"
    Me.HasuCheckBoxEx1.Size = New System.Drawing.Size(166, 17)
    Me.HasuCheckBoxEx1.TabIndex = 6
    Me.HasuCheckBoxEx1.Text = "工種計の端数調整する"
    Me.HasuCheckBoxEx1.Visible = False
    '
    'TosyoHenkoPanel1
    '
    Me.TosyoHenkoPanel1.Controls.Add(Me.HenkoKaisuLabelEx1)
    Me.TosyoHenkoPanel1.Controls.Add(Me.HenkoKaisuTextBoxEx)
    Me.TosyoHenkoPanel1.Controls.Add(Me.HenkoRadioButtonEx)
    Me.TosyoHenkoPanel1.Controls.Add(Me.TosyoRadioButtonEx)
    Me.TosyoHenkoPanel1.Location = New System.Drawing.Point(27, 23)
    Me.TosyoHenkoPanel1.Name = "TosyoHenkoPanel1"
    Me.TosyoHenkoPanel1.Size = New System.Drawing.Size(368, 25)
    Me.TosyoHenkoPanel1.TabIndex = 0
    '
    'HenkoKaisuLabelEx1
    '
    Me.HenkoKaisuLabelEx1.AutoSize = True
    Me.HenkoKaisuLabelEx1.BackColor = System.Drawing.SystemColors.Control
    Me.HenkoKaisuLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.HenkoKaisuLabelEx1.Location = New System.Drawing.Point(279, 6)
    Me.HenkoKaisuLabelEx1.Name = "HenkoKaisuLabelEx1"
    Me.HenkoKaisuLabelEx1.Size = New System.Drawing.Size(49, 13)
    Me.HenkoKaisuLabelEx1.TabIndex = 31
    Me.HenkoKaisuLabelEx1.Text = "回　　"
    '
    'HenkoKaisuTextBoxEx
    '
    Me.HenkoKaisuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
    Me.HenkoKaisuTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Clear
    Me.HenkoKaisuTextBoxEx.DecimalPlacesDigits = 0
    Me.HenkoKaisuTextBoxEx.DefaultValue = "1"
    Me.HenkoKaisuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
    Me.HenkoKaisuTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Full
    Me.HenkoKaisuTextBoxEx.IntegerPartDigits = 2
    Me.HenkoKaisuTextBoxEx.Location = New System.Drawing.Point(212, 2)
    Me.HenkoKaisuTextBoxEx.Name = "HenkoKaisuTextBoxEx"
    Me.HenkoKaisuTextBoxEx.Required = True
    Me.HenkoKaisuTextBoxEx.Size = New System.Drawing.Size(63, 20)
    Me.HenkoKaisuTextBoxEx.TabIndex = 2
    Me.HenkoKaisuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.HenkoKaisuTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Numbers
    '
    'HenkoRadioButtonEx
    '
    Me.HenkoRadioButtonEx.AutoSize = True
    Me.HenkoRadioButtonEx.BackColor = System.Drawing.SystemColors.Control
    Me.HenkoRadioButtonEx.ButtonSelectionColor = System.Drawing.SystemColors.GradientInactiveCaption
    Me.HenkoRadioButtonEx.ForeColor = System.Drawing.SystemColors.ControlText
    Me.HenkoRadioButtonEx.GroupName = "TosyoHenko"
    Me.HenkoRadioButtonEx.Location = New System.Drawing.Point(146, 3)
    Me.HenkoRadioButtonEx.Name = "HenkoRadioButtonEx"
    Me.HenkoRadioButtonEx.Size = New System.Drawing.Size(53, 17)
    Me.HenkoRadioButtonEx.TabIndex = 1
    Me.HenkoRadioButtonEx.Text = "変更"
    '
    'TosyoRadioButtonEx
    '
    Me.TosyoRadioButtonEx.AutoSize = True
    Me.TosyoRadioButtonEx.BackColor = System.Drawing.SystemColors.Control
    Me.TosyoRadioButtonEx.ButtonSelectionColor = System.Drawing.SystemColors.GradientInactiveCaption
    Me.TosyoRadioButtonEx.Checked = True
    Me.TosyoRadioButtonEx.ForeColor = System.Drawing.SystemColors.ControlText
    Me.TosyoRadioButtonEx.GroupName = "TosyoHenko"
    Me.TosyoRadioButtonEx.Location = New System.Drawing.Point(13, 3)
    Me.TosyoRadioButtonEx.Name = "TosyoRadioButtonEx"
    Me.TosyoRadioButtonEx.Size = New System.Drawing.Size(53, 17)
    Me.TosyoRadioButtonEx.TabIndex = 0
    Me.TosyoRadioButtonEx.TabStop = True
    Me.TosyoRadioButtonEx.Text = "当初"
    Me.TosyoRadioButtonEx.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    '
    'MarumeGroupBox
    '
    Me.MarumeGroupBox.Controls.Add(Me.ZeiMarumeRadioButtonEx)
    Me.MarumeGroupBox.Controls.Add(Me.KojiMarumeRadioButtonEx)
    Me.MarumeGroupBox.Location = New System.Drawing.Point(27, 205)
    Me.MarumeGroupBox.Name = "MarumeGroupBox"
    Me.MarumeGroupBox.Size = New System.Drawing.Size(463, 49)
    Me.MarumeGroupBox.TabIndex = 8
    Me.MarumeGroupBox.TabStop = False
    Me.MarumeGroupBox.Text = "工事費等丸め方"
    Me.MarumeGroupBox.Visible = False
    '
    'ZeiMarumeRadioButtonEx
    '
    Me.ZeiMarumeRadioButtonEx.AutoSize = True
    Me.ZeiMarumeRadioButtonEx.BackColor = System.Drawing.SystemColors.Control
    Me.ZeiMarumeRadioButtonEx.ButtonSelectionColor = System.Drawing.SystemColors.GradientInactiveCaption
    Me.ZeiMarumeRadioButtonEx.ForeColor = System.Drawing.SystemColors.ControlText
    Me.ZeiMarumeRadioButtonEx.Location = New System.Drawing.Point(217, 19)
    Me.ZeiMarumeRadioButtonEx.Name = "ZeiMarumeRadioButtonEx"
    Me.ZeiMarumeRadioButtonEx.Size = New System.Drawing.Size(151, 17)
    Me.ZeiMarumeRadioButtonEx.TabIndex = 1
    Me.ZeiMarumeRadioButtonEx.TabStop = True
    Me.ZeiMarumeRadioButtonEx.Text = "消費税込で千円丸め"
    Me.ZeiMarumeRadioButtonEx.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    '
    'KojiMarumeRadioButtonEx
    '
    Me.KojiMarumeRadioButtonEx.AutoSize = True
    Me.KojiMarumeRadioButtonEx.BackColor = System.Drawing.SystemColors.Control
    Me.KojiMarumeRadioButtonEx.ButtonSelectionColor = System.Drawing.SystemColors.GradientInactiveCaption
    Me.KojiMarumeRadioButtonEx.ForeColor = System.Drawing.SystemColors.ControlText
    Me.KojiMarumeRadioButtonEx.Location = New System.Drawing.Point(48, 19)
    Me.KojiMarumeRadioButtonEx.Name = "KojiMarumeRadioButtonEx"
    Me.KojiMarumeRadioButtonEx.Size = New System.Drawing.Size(151, 17)
    Me.KojiMarumeRadioButtonEx.TabIndex = 0
    Me.KojiMarumeRadioButtonEx.TabStop = True
    Me.KojiMarumeRadioButtonEx.Text = "工事価格で千円丸め"
    Me.KojiMarumeRadioButtonEx.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    '
    'HyoujiLevelComboBoxEx
    '
    Me.HyoujiLevelComboBoxEx.BackColor = System.Drawing.SystemColors.Window
    Me.HyoujiLevelComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.HyoujiLevelComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
    Me.HyoujiLevelComboBoxEx.FormattingEnabled = True
    Me.HyoujiLevelComboBoxEx.Location = New System.Drawing.Point(401, 156)
    Me.HyoujiLevelComboBoxEx.Name = "HyoujiLevelComboBoxEx"
    Me.HyoujiLevelComboBoxEx.Size = New System.Drawing.Size(89, 21)
    Me.HyoujiLevelComboBoxEx.TabIndex = 3
    Me.HyoujiLevelComboBoxEx.Text = "01:1円"
    '
    'HyoujiLevelLabelEx
    '
    Me.HyoujiLevelLabelEx.AutoSize = True
    Me.HyoujiLevelLabelEx.BackColor = System.Drawing.SystemColors.Control
    Me.HyoujiLevelLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
    Me.HyoujiLevelLabelEx.Location = New System.Drawing.Point(290, 159)
    Me.HyoujiLevelLabelEx.Name = "HyoujiLevelLabelEx"
    Me.HyoujiLevelLabelEx.Size = New System.Drawing.Size(105, 13)
    Me.HyoujiLevelLabelEx.TabIndex = 31
    Me.HyoujiLevelLabelEx.Text = "入札金額表示位"
    '
    'HirituTextBoxEx
    '
    Me.HirituTextBoxEx.BackColor = System.Drawing.SystemColors.Window
    Me.HirituTextBoxEx.CallNameLinkingLabel = "HirituLabelEx"
    Me.HirituTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.Clear
    Me.HirituTextBoxEx.DecimalPlacesDigits = 3
    Me.HirituTextBoxEx.DefaultValue = "1.0"
    Me.HirituTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
    Me.HirituTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Half
    Me.HirituTextBoxEx.IntegerPartDigits = 1
    Me.HirituTextBoxEx.Location = New System.Drawing.Point(107, 156)
    Me.HirituTextBoxEx.Name = "HirituTextBoxEx"
    Me.HirituTextBoxEx.Required = True
    Me.HirituTextBoxEx.Size = New System.Drawing.Size(91, 20)
    Me.HirituTextBoxEx.TabIndex = 2
    Me.HirituTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.HirituTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Numbers
    '
    'HirituLabelEx
    '
    Me.HirituLabelEx.AutoSize = True
    Me.HirituLabelEx.BackColor = System.Drawing.SystemColors.Control
    Me.HirituLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
    Me.HirituLabelEx.Location = New System.Drawing.Point(24, 159)
    Me.HirituLabelEx.Name = "HirituLabelEx"
    Me.HirituLabelEx.Size = New System.Drawing.Size(63, 13)
    Me.HirituLabelEx.TabIndex = 29
    Me.HirituLabelEx.Text = "単価比率"
    '
    'GyosyaNameTextBoxEx
    '
    Me.GyosyaNameTextBoxEx.BackColor = System.Drawing.SystemColors.Window
    Me.GyosyaNameTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
    Me.GyosyaNameTextBoxEx.Location = New System.Drawing.Point(107, 132)
    Me.GyosyaNameTextBoxEx.MaxLength = 50
    Me.GyosyaNameTextBoxEx.Name = "GyosyaNameTextBoxEx"
    Me.GyosyaNameTextBoxEx.Size = New System.Drawing.Size(384, 20)
    Me.GyosyaNameTextBoxEx.TabIndex = 1
    '
    'GyosyaNameLabelEx
    '
    Me.GyosyaNameLabelEx.AutoSize = True
    Me.GyosyaNameLabelEx.BackColor = System.Drawing.SystemColors.Control
    Me.GyosyaNameLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
    Me.GyosyaNameLabelEx.Location = New System.Drawing.Point(24, 135)
    Me.GyosyaNameLabelEx.Name = "GyosyaNameLabelEx"
    Me.GyosyaNameLabelEx.Size = New System.Drawing.Size(77, 13)
    Me.GyosyaNameLabelEx.TabIndex = 27
    Me.GyosyaNameLabelEx.Text = "打出業者名"
    '
    'MitumoriCheckBoxEx
    '
    Me.MitumoriCheckBoxEx.AutoSize = True
    Me.MitumoriCheckBoxEx.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
    Me.MitumoriCheckBoxEx.BackColor = System.Drawing.SystemColors.Control
    Me.MitumoriCheckBoxEx.CallName = "工事見積書"
    Me.MitumoriCheckBoxEx.ForeColor = System.Drawing.SystemColors.ControlText
    Me.MitumoriCheckBoxEx.GroupName = "印刷内容"
    Me.MitumoriCheckBoxEx.GroupRequired = True
    Me.MitumoriCheckBoxEx.Location = New System.Drawing.Point(40, 58)
    Me.MitumoriCheckBoxEx.MinimumSize = New System.Drawing.Size(13, 13)
    Me.MitumoriCheckBoxEx.Name = "MitumoriCheckBoxEx"
    Me.MitumoriCheckBoxEx.RequiredType = Tortalix.Standard.Controls.Definition.RequiredTypes.IfGroupChecked
    Me.MitumoriCheckBoxEx.Size = New System.Drawing.Size(96, 17)
    Me.MitumoriCheckBoxEx.TabIndex = 0
    Me.MitumoriCheckBoxEx.Text = "工事見積書"
    '
    'HeaderPanel
    '
    Me.HeaderPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.HeaderPanel.Controls.Add(Me.PrintButton)
    Me.HeaderPanel.Controls.Add(Me.CloseButton)
    Me.HeaderPanel.Controls.Add(Me.ReferenceButton)
    Me.HeaderPanel.Location = New System.Drawing.Point(0, 0)
    Me.HeaderPanel.Name = "HeaderPanel"
    Me.HeaderPanel.Size = New System.Drawing.Size(944, 45)
    Me.HeaderPanel.TabIndex = 21
    '
    'PrintButton
    '
    Me.PrintButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.PrintButton.Image = My.Resources.Resources.print
    Me.PrintButton.Location = New System.Drawing.Point(652, 3)
    Me.PrintButton.Name = "PrintButton"
    Me.PrintButton.Size = New System.Drawing.Size(125, 39)
    Me.PrintButton.TabIndex = 23
    Me.PrintButton.Text = "印刷"
    Me.PrintButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.PrintButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    Me.PrintButton.UseVisualStyleBackColor = True
    '
    'CloseButton
    '
    Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.CloseButton.Image = My.Resources.Resources.close
    Me.CloseButton.Location = New System.Drawing.Point(807, 3)
    Me.CloseButton.Name = "CloseButton"
    Me.CloseButton.Size = New System.Drawing.Size(125, 39)
    Me.CloseButton.TabIndex = 24
    Me.CloseButton.Text = "閉じる"
    Me.CloseButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.CloseButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    Me.CloseButton.UseVisualStyleBackColor = True
    '
    'ReferenceButton
    '
    Me.ReferenceButton.Image = My.Resources.Resources.help
    Me.ReferenceButton.Location = New System.Drawing.Point(12, 3)
    Me.ReferenceButton.Name = "ReferenceButton"
    Me.ReferenceButton.Size = New System.Drawing.Size(125, 39)
    Me.ReferenceButton.TabIndex = 21
    Me.ReferenceButton.Text = "ヘルプ"
    Me.ReferenceButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.ReferenceButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    Me.ReferenceButton.UseVisualStyleBackColor = True
    '
    'TikuLabelEx
    '
    Me.TikuLabelEx.AutoSize = True
    Me.TikuLabelEx.BackColor = System.Drawing.SystemColors.Control
    Me.TikuLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
    Me.TikuLabelEx.Location = New System.Drawing.Point(15, 116)
    Me.TikuLabelEx.Name = "TikuLabelEx"
    Me.TikuLabelEx.Size = New System.Drawing.Size(35, 13)
    Me.TikuLabelEx.TabIndex = 22
    Me.TikuLabelEx.Text = "地区"
    '
    'KojiNbrLabelEx1
    '
    Me.KojiNbrLabelEx1.AutoSize = True
    Me.KojiNbrLabelEx1.BackColor = System.Drawing.SystemColors.Control
    Me.KojiNbrLabelEx1.FieldName = "kouji_nbr"
    Me.KojiNbrLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.KojiNbrLabelEx1.Location = New System.Drawing.Point(83, 139)
    Me.KojiNbrLabelEx1.Name = "KojiNbrLabelEx1"
    Me.KojiNbrLabelEx1.Size = New System.Drawing.Size(42, 13)
    Me.KojiNbrLabelEx1.TabIndex = 23
    Me.KojiNbrLabelEx1.Text = "00001"
    '
    'KojiNameLabelEx1
    '
    Me.KojiNameLabelEx1.AutoSize = True
    Me.KojiNameLabelEx1.BackColor = System.Drawing.SystemColors.Control
    Me.KojiNameLabelEx1.FieldName = "kouji_name"
    Me.KojiNameLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.KojiNameLabelEx1.Location = New System.Drawing.Point(83, 162)
    Me.KojiNameLabelEx1.Name = "KojiNameLabelEx1"
    Me.KojiNameLabelEx1.Size = New System.Drawing.Size(413, 13)
    Me.KojiNameLabelEx1.TabIndex = 24
    Me.KojiNameLabelEx1.Text = "〇鶴田ダム再開発鶴田上流地区地すべり対策工事（第２回変更）"
    '
    'KojiPlaceLabelEx1
    '
    Me.KojiPlaceLabelEx1.AutoSize = True
    Me.KojiPlaceLabelEx1.BackColor = System.Drawing.SystemColors.Control
    Me.KojiPlaceLabelEx1.FieldName = "kouji_basyo"
    Me.KojiPlaceLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.KojiPlaceLabelEx1.Location = New System.Drawing.Point(83, 185)
    Me.KojiPlaceLabelEx1.Name = "KojiPlaceLabelEx1"
    Me.KojiPlaceLabelEx1.Size = New System.Drawing.Size(231, 13)
    Me.KojiPlaceLabelEx1.TabIndex = 25
    Me.KojiPlaceLabelEx1.Text = "南方川　薩摩郡さつま町中津川地内"
    '
    'EffectDateLabelEx1
    '
    Me.EffectDateLabelEx1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.EffectDateLabelEx1.AutoSize = True
    Me.EffectDateLabelEx1.BackColor = System.Drawing.SystemColors.Control
    Me.EffectDateLabelEx1.FieldName = "j_tan_tek_ymd"
    Me.EffectDateLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.EffectDateLabelEx1.Location = New System.Drawing.Point(692, 139)
    Me.EffectDateLabelEx1.Name = "EffectDateLabelEx1"
    Me.EffectDateLabelEx1.Size = New System.Drawing.Size(147, 13)
    Me.EffectDateLabelEx1.TabIndex = 26
    Me.EffectDateLabelEx1.Text = "平成２９年１０月１日"
    '
    'SyouhiZeiLabelEx1
    '
    Me.SyouhiZeiLabelEx1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.SyouhiZeiLabelEx1.AutoSize = True
    Me.SyouhiZeiLabelEx1.BackColor = System.Drawing.SystemColors.Control
    Me.SyouhiZeiLabelEx1.FieldName = "shohi_zei_e"
    Me.SyouhiZeiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.SyouhiZeiLabelEx1.Location = New System.Drawing.Point(692, 162)
    Me.SyouhiZeiLabelEx1.Name = "SyouhiZeiLabelEx1"
    Me.SyouhiZeiLabelEx1.Size = New System.Drawing.Size(35, 13)
    Me.SyouhiZeiLabelEx1.TabIndex = 27
    Me.SyouhiZeiLabelEx1.Text = "８％"
    '
    'HatKikanLabelEx1
    '
    Me.HatKikanLabelEx1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.HatKikanLabelEx1.AutoSize = True
    Me.HatKikanLabelEx1.BackColor = System.Drawing.SystemColors.Control
    Me.HatKikanLabelEx1.FieldName = "hatyu_name"
    Me.HatKikanLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.HatKikanLabelEx1.Location = New System.Drawing.Point(692, 185)
    Me.HatKikanLabelEx1.Name = "HatKikanLabelEx1"
    Me.HatKikanLabelEx1.Size = New System.Drawing.Size(77, 13)
    Me.HatKikanLabelEx1.TabIndex = 28
    Me.HatKikanLabelEx1.Text = "国土交通省"
    '
    'KetaLabelEx1
    '
    Me.KetaLabelEx1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.KetaLabelEx1.AutoSize = True
    Me.KetaLabelEx1.BackColor = System.Drawing.SystemColors.Control
    Me.KetaLabelEx1.FieldName = "kurai_name"
    Me.KetaLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.KetaLabelEx1.Location = New System.Drawing.Point(692, 208)
    Me.KetaLabelEx1.Name = "KetaLabelEx1"
    Me.KetaLabelEx1.Size = New System.Drawing.Size(35, 13)
    Me.KetaLabelEx1.TabIndex = 29
    Me.KetaLabelEx1.Text = "２桁"
    '
    'KousyuLabelEx1
    '
    Me.KousyuLabelEx1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.KousyuLabelEx1.AutoSize = True
    Me.KousyuLabelEx1.BackColor = System.Drawing.SystemColors.Control
    Me.KousyuLabelEx1.FieldName = "kousyu_name"
    Me.KousyuLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.KousyuLabelEx1.Location = New System.Drawing.Point(692, 116)
    Me.KousyuLabelEx1.Name = "KousyuLabelEx1"
    Me.KousyuLabelEx1.Size = New System.Drawing.Size(63, 13)
    Me.KousyuLabelEx1.TabIndex = 30
    Me.KousyuLabelEx1.Text = "河川工事"
    '
    'SansyutuCheckBoxEx1
    '
    Me.SansyutuCheckBoxEx1.AutoSize = True
    Me.SansyutuCheckBoxEx1.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
    Me.SansyutuCheckBoxEx1.BackColor = System.Drawing.SystemColors.Control
    Me.SansyutuCheckBoxEx1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.SansyutuCheckBoxEx1.Location = New System.Drawing.Point(173, 58)
    Me.SansyutuCheckBoxEx1.MinimumSize = New System.Drawing.Size(13, 13)
    Me.SansyutuCheckBoxEx1.Name = "SansyutuCheckBoxEx1"
    Me.SansyutuCheckBoxEx1.Size = New System.Drawing.Size(222, 17)
    Me.SansyutuCheckBoxEx1.TabIndex = 35
    Me.SansyutuCheckBoxEx1.Text = "経費算定根拠を出力する"
    '
    'C0200Form
    '
    Me.ClientSize = New System.Drawing.Size(944, 561)
    Me.Controls.Add(Me.KousyuLabelEx1)
    Me.Controls.Add(Me.KetaLabelEx1)
    Me.Controls.Add(Me.HatKikanLabelEx1)
    Me.Controls.Add(Me.SyouhiZeiLabelEx1)
    Me.Controls.Add(Me.EffectDateLabelEx1)
    Me.Controls.Add(Me.KojiPlaceLabelEx1)
    Me.Controls.Add(Me.KojiNameLabelEx1)
    Me.Controls.Add(Me.KojiNbrLabelEx1)
    Me.Controls.Add(Me.TikuLabelEx)
    Me.Controls.Add(Me.HeaderPanel)
    Me.Controls.Add(Me.PrintGroupBox)
    Me.Controls.Add(Me.ImageUpGroupBox)
    Me.Controls.Add(Me.KetaLabelEx)
    Me.Controls.Add(Me.SyouhiZeiLabelEx)
    Me.Controls.Add(Me.EffectDateLabelEx)
    Me.Controls.Add(Me.HatKikanLabelEx)
    Me.Controls.Add(Me.KojiPlaceLabelEx)
    Me.Controls.Add(Me.KojiNameLabelEx)
    Me.Controls.Add(Me.KojiNbrLabelEx)
    Me.Controls.Add(Me.KosyuLabelEx)
    Me.Controls.Add(Me.TikuLabelEx1)
    Me.DatabaseConnectionName = "local"
    Me.Name = "C0200Form"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Evdadex - [ {0} ] 見積書/内訳書 印刷"
    Me.Controls.SetChildIndex(Me.TikuLabelEx1, 0)
    Me.Controls.SetChildIndex(Me.KosyuLabelEx, 0)
    Me.Controls.SetChildIndex(Me.KojiNbrLabelEx, 0)
    Me.Controls.SetChildIndex(Me.KojiNameLabelEx, 0)
    Me.Controls.SetChildIndex(Me.KojiPlaceLabelEx, 0)
    Me.Controls.SetChildIndex(Me.HatKikanLabelEx, 0)
    Me.Controls.SetChildIndex(Me.EffectDateLabelEx, 0)
    Me.Controls.SetChildIndex(Me.SyouhiZeiLabelEx, 0)
    Me.Controls.SetChildIndex(Me.KetaLabelEx, 0)
    Me.Controls.SetChildIndex(Me.ImageUpGroupBox, 0)
    Me.Controls.SetChildIndex(Me.PrintGroupBox, 0)
    Me.Controls.SetChildIndex(Me.HeaderPanel, 0)
    Me.Controls.SetChildIndex(Me.TikuLabelEx, 0)
    Me.Controls.SetChildIndex(Me.KojiNbrLabelEx1, 0)
    Me.Controls.SetChildIndex(Me.KojiNameLabelEx1, 0)
    Me.Controls.SetChildIndex(Me.KojiPlaceLabelEx1, 0)
    Me.Controls.SetChildIndex(Me.EffectDateLabelEx1, 0)
    Me.Controls.SetChildIndex(Me.SyouhiZeiLabelEx1, 0)
    Me.Controls.SetChildIndex(Me.HatKikanLabelEx1, 0)
    Me.Controls.SetChildIndex(Me.KetaLabelEx1, 0)
    Me.Controls.SetChildIndex(Me.KousyuLabelEx1, 0)
    Me.ImageUpGroupBox.ResumeLayout(False)
    Me.ImageUpGroupBox.PerformLayout()
    Me.PrintGroupBox.ResumeLayout(False)
    Me.PrintGroupBox.PerformLayout()
    Me.UchiwakePanel.ResumeLayout(False)
    Me.UchiwakePanel.PerformLayout()
    Me.TosyoHenkoPanel1.ResumeLayout(False)
    Me.TosyoHenkoPanel1.PerformLayout()
    Me.MarumeGroupBox.ResumeLayout(False)
    Me.MarumeGroupBox.PerformLayout()
    Me.HeaderPanel.ResumeLayout(False)
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents TikuLabelEx1 As Tortalix.Standard.Controls.LabelEx
  Friend WithEvents KosyuLabelEx As Tortalix.Standard.Controls.LabelEx
  Friend WithEvents KojiNameLabelEx As Tortalix.Standard.Controls.LabelEx
  Friend WithEvents KojiNbrLabelEx As Tortalix.Standard.Controls.LabelEx
  Friend WithEvents KojiPlaceLabelEx As Tortalix.Standard.Controls.LabelEx
  Friend WithEvents EffectDateLabelEx As Tortalix.Standard.Controls.LabelEx
  Friend WithEvents HatKikanLabelEx As Tortalix.Standard.Controls.LabelEx
  Friend WithEvents SyouhiZeiLabelEx As Tortalix.Standard.Controls.LabelEx
  Friend WithEvents KetaLabelEx As Tortalix.Standard.Controls.LabelEx
  Friend WithEvents ImageUpGroupBox As System.Windows.Forms.GroupBox
  Friend WithEvents AllRadioButtonEx As Tortalix.Standard.Controls.RadioButtonEx
  Friend WithEvents HalfRadioButtonEx As Tortalix.Standard.Controls.RadioButtonEx
  Friend WithEvents PrintGroupBox As System.Windows.Forms.GroupBox
  Friend WithEvents GyosyaNameLabelEx As Tortalix.Standard.Controls.LabelEx
  Friend WithEvents MitumoriCheckBoxEx As Tortalix.Standard.Controls.CheckBoxEx
  Friend WithEvents HenkoRadioButtonEx As Tortalix.Standard.Controls.RadioButtonEx
  Friend WithEvents TosyoRadioButtonEx As Tortalix.Standard.Controls.RadioButtonEx
  Friend WithEvents MarumeGroupBox As System.Windows.Forms.GroupBox
  Friend WithEvents ZeiMarumeRadioButtonEx As Tortalix.Standard.Controls.RadioButtonEx
  Friend WithEvents KojiMarumeRadioButtonEx As Tortalix.Standard.Controls.RadioButtonEx
  Friend WithEvents HyoujiLevelComboBoxEx As Tortalix.Standard.Controls.ComboBoxEx
  Friend WithEvents HyoujiLevelLabelEx As Tortalix.Standard.Controls.LabelEx
  Friend WithEvents HirituTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
  Friend WithEvents HirituLabelEx As Tortalix.Standard.Controls.LabelEx
  Friend WithEvents GyosyaNameTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
  Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
  Friend WithEvents PrintButton As System.Windows.Forms.Button
  Friend WithEvents CloseButton As System.Windows.Forms.Button
  Friend WithEvents ReferenceButton As System.Windows.Forms.Button
  Friend WithEvents TikuLabelEx As Tortalix.Standard.Controls.LabelEx
  Friend WithEvents KojiNbrLabelEx1 As Tortalix.Standard.Controls.LabelEx
  Friend WithEvents KojiNameLabelEx1 As Tortalix.Standard.Controls.LabelEx
  Friend WithEvents KojiPlaceLabelEx1 As Tortalix.Standard.Controls.LabelEx
  Friend WithEvents EffectDateLabelEx1 As Tortalix.Standard.Controls.LabelEx
  Friend WithEvents SyouhiZeiLabelEx1 As Tortalix.Standard.Controls.LabelEx
  Friend WithEvents HatKikanLabelEx1 As Tortalix.Standard.Controls.LabelEx
  Friend WithEvents KetaLabelEx1 As Tortalix.Standard.Controls.LabelEx
  Friend WithEvents TosyoHenkoPanel1 As System.Windows.Forms.Panel
  Friend WithEvents HasuCheckBoxEx1 As Tortalix.Standard.Controls.CheckBoxEx
  Friend WithEvents KousyuSuComboBoxEx1 As Tortalix.Standard.Controls.ComboBoxEx
  Friend WithEvents KousyuLabelEx1 As Tortalix.Standard.Controls.LabelEx
  Friend WithEvents UchiwakePanel As System.Windows.Forms.Panel
  Friend WithEvents TekiyoPrintOffCheckBoxEx1 As Tortalix.Standard.Controls.CheckBoxEx
  Friend WithEvents UtiwakeCheckBoxEx As Tortalix.Standard.Controls.CheckBoxEx
  Friend WithEvents HenkoKaisuTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
  Friend WithEvents HenkoKaisuLabelEx1 As Tortalix.Standard.Controls.LabelEx
  Friend WithEvents SansyutuCheckBoxEx1 As Tortalix.Standard.Controls.CheckBoxEx
End Class
End Namespace
