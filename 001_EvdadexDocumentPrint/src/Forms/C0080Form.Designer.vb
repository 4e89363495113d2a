Namespace Forms
Partial Class C0080Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.KojiKbnLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.KojiNbrLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.KojiNameLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.KojiGenbaLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.KojiSyuLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.MaeKinRituLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.ImageUpLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.JikiHoseiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.TeityoTakasaLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.TikuHoseiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.HosyoHohoLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.HatKikanLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.YoteiKakakuLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.SyouhiZeiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.KojiKbnTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.KojiNbrTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.KojiNameTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.KojiGenbaTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.MaeKinRituTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.JikiHoseiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.TeityoTakasaTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.YoteiKakakuTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.SyouhiZeiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.KojiSyuComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        Me.ImageUpComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        Me.TikuHoseiComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        Me.HosyoHohoComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        Me.HatKikanComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        Me.Per0LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.Per1LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.MeterLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.Per2LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.TyosaKijyunGroupBox = New System.Windows.Forms.GroupBox()
        Me.Per8LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.Per7LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.Per6LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.Per5LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.Per4LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.Per3LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.CpcEconomyTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.CpcLumpSumTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.CpcIppanTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.CpcGenbaTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.CpcKasetuTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.CpcChokuTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.CpcEconomyLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.CpcLumpSumLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.IppanKanriLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.CpcGenbaLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.CpcKasetuLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.CpcChokuLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.TyokuKojiGroupBox = New System.Windows.Forms.GroupBox()
        Me.Yen7LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.KyotuTaiGaiTyokuLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.TaiyoTyokuTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.LabelEx4 = New Tortalix.Standard.Controls.LabelEx()
        Me.SikyuKanzaiTyokuTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.LabelEx5 = New Tortalix.Standard.Controls.LabelEx()
        Me.LabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.SikyuKetaTyokuTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.LabelEx2 = New Tortalix.Standard.Controls.LabelEx()
        Me.Yen9LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.Yen8LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.Yen6LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.Yen5LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.Yen4LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.Yen3LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.Yen2LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.Yen1LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.ShikyuhinTyokuTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.MusyoTaiyoTyokuTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.KanzaiTyokuTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.KyotuGenTaiGaiTyokuLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.KanzaiTyokuLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.KeihiGaiTyokuTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.KyotuGenGaiTyokuTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.SyobunTyokuTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.KyotuKaGaiTyokuTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.ZentaiTyokuTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.KeihiGaiTyokuLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.TaiyoTyokuLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.KyotuGenGaiTyokuLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.SyobunTyokuLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.KyotuKaGaiTyokuLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.ZentaiTyokuLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.KyotuTumiGroupBox = New System.Windows.Forms.GroupBox()
        Me.JigyoSonGroupBox = New System.Windows.Forms.GroupBox()
        Me.JigyoGenGaiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.SikyuSonTumiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.KeihiGaiTumiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.SonBouTumiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.JigyoGenGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.Yen13LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.Yen12LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.Yen11LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.Yen10LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.JigyoSikyuTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.JigyoKeihiGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.JigyoSonBouTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.SonotaGroupBox = New System.Windows.Forms.GroupBox()
        Me.Yen14LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.SonotaTumiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.LabelEx9 = New Tortalix.Standard.Controls.LabelEx()
        Me.LabelEx8 = New Tortalix.Standard.Controls.LabelEx()
        Me.KeihiGaiTumiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.LabelEx7 = New Tortalix.Standard.Controls.LabelEx()
        Me.Yen17LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.Yen16LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.Yen15LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.SikyuTaTumiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.SikyuTaTumiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.IkkatuKeijoTumiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.GenGaiTumiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.SyobunTumiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.IkkatuKeijoTumiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.GenGaiTumiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.SyobunTumiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.SonotaTumiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.KeihiHoseiGroupBox = New System.Windows.Forms.GroupBox()
        Me.IppanKanriTouTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.GenbaKanriTouTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.ImageUpKeiTouTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.KyotuKasetuTouTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.IppanKanriKeihiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.GenbaKanriKeihiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.ImageUpKeihiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.KyotuKasetuKeihiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.MarumeGroupBox = New System.Windows.Forms.GroupBox()
        Me.ZeikomiRadioButtonEx = New Tortalix.Standard.Controls.RadioButtonEx()
        Me.KojiRadioButtonEx = New Tortalix.Standard.Controls.RadioButtonEx()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.TyousaButton = New System.Windows.Forms.Button()
        Me.HyojyunButton = New System.Windows.Forms.Button()
        Me.ReferenceButton = New System.Windows.Forms.Button()
        Me.DayOffHenComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        Me.DayOffTouComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        Me.LabelEx3 = New Tortalix.Standard.Controls.LabelEx()
        Me.Hen1LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.Tou1LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.KeihiRituHoseiCheckBoxEx = New Tortalix.Standard.Controls.CheckBoxEx()
        Me.TosyoHenkoComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        Me.TankaTekiyoTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.EffectDateLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.ImageUpGroupBox = New System.Windows.Forms.GroupBox()
        Me.AllRadioButtonEx = New Tortalix.Standard.Controls.RadioButtonEx()
        Me.HalfRadioButtonEx = New Tortalix.Standard.Controls.RadioButtonEx()
        Me.PriceRoundUpCheckBoxEx1 = New Tortalix.Standard.Controls.CheckBoxEx()
        Me.CpcLumpLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.TyosaKijyunGroupBox.SuspendLayout()
        Me.TyokuKojiGroupBox.SuspendLayout()
        Me.KyotuTumiGroupBox.SuspendLayout()
        Me.JigyoSonGroupBox.SuspendLayout()
        Me.SonotaGroupBox.SuspendLayout()
        Me.KeihiHoseiGroupBox.SuspendLayout()
        Me.MarumeGroupBox.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        Me.ImageUpGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'KojiKbnLabelEx
        '
        Me.KojiKbnLabelEx.AutoSize = True
        Me.KojiKbnLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KojiKbnLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KojiKbnLabelEx.Location = New System.Drawing.Point(12, 69)
        Me.KojiKbnLabelEx.Name = "KojiKbnLabelEx"
        Me.KojiKbnLabelEx.Size = New System.Drawing.Size(80, 17)
        Me.KojiKbnLabelEx.TabIndex = 4
        Me.KojiKbnLabelEx.Text = "工事区分"
        '
        'KojiNbrLabelEx
        '
        Me.KojiNbrLabelEx.AutoSize = True
        Me.KojiNbrLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KojiNbrLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KojiNbrLabelEx.Location = New System.Drawing.Point(12, 94)
        Me.KojiNbrLabelEx.Name = "KojiNbrLabelEx"
        Me.KojiNbrLabelEx.Size = New System.Drawing.Size(80, 17)
        Me.KojiNbrLabelEx.TabIndex = 5
        Me.KojiNbrLabelEx.Text = "工事番号"
        '
        'KojiNameLabelEx
        '
        Me.KojiNameLabelEx.AutoSize = True
        Me.KojiNameLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KojiNameLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KojiNameLabelEx.Location = New System.Drawing.Point(12, 119)
        Me.KojiNameLabelEx.Name = "KojiNameLabelEx"
        Me.KojiNameLabelEx.Size = New System.Drawing.Size(62, 17)
        Me.KojiNameLabelEx.TabIndex = 6
        Me.KojiNameLabelEx.Text = "工事名"
        '
        'KojiGenbaLabelEx
        '
        Me.KojiGenbaLabelEx.AutoSize = True
        Me.KojiGenbaLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KojiGenbaLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KojiGenbaLabelEx.Location = New System.Drawing.Point(12, 144)
        Me.KojiGenbaLabelEx.Name = "KojiGenbaLabelEx"
        Me.KojiGenbaLabelEx.Size = New System.Drawing.Size(80, 17)
        Me.KojiGenbaLabelEx.TabIndex = 7
        Me.KojiGenbaLabelEx.Text = "工事場所"
        '
        'KojiSyuLabelEx
        '
        Me.KojiSyuLabelEx.AutoSize = True
        Me.KojiSyuLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KojiSyuLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KojiSyuLabelEx.Location = New System.Drawing.Point(210, 94)
        Me.KojiSyuLabelEx.Name = "KojiSyuLabelEx"
        Me.KojiSyuLabelEx.Size = New System.Drawing.Size(62, 17)
        Me.KojiSyuLabelEx.TabIndex = 8
        Me.KojiSyuLabelEx.Text = "工種名"
        '
        'MaeKinRituLabelEx
        '
        Me.MaeKinRituLabelEx.AutoSize = True
        Me.MaeKinRituLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.MaeKinRituLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MaeKinRituLabelEx.Location = New System.Drawing.Point(12, 197)
        Me.MaeKinRituLabelEx.Name = "MaeKinRituLabelEx"
        Me.MaeKinRituLabelEx.Size = New System.Drawing.Size(80, 17)
        Me.MaeKinRituLabelEx.TabIndex = 9
        Me.MaeKinRituLabelEx.Text = "前払金率"
        '
        'ImageUpLabelEx
        '
        Me.ImageUpLabelEx.AutoSize = True
        Me.ImageUpLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.ImageUpLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ImageUpLabelEx.Location = New System.Drawing.Point(12, 221)
        Me.ImageUpLabelEx.Name = "ImageUpLabelEx"
        Me.ImageUpLabelEx.Size = New System.Drawing.Size(134, 17)
        Me.ImageUpLabelEx.TabIndex = 10
        Me.ImageUpLabelEx.Text = "現場環境改善費"
        '
        'JikiHoseiLabelEx
        '
        Me.JikiHoseiLabelEx.AutoSize = True
        Me.JikiHoseiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.JikiHoseiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.JikiHoseiLabelEx.Location = New System.Drawing.Point(12, 245)
        Me.JikiHoseiLabelEx.Name = "JikiHoseiLabelEx"
        Me.JikiHoseiLabelEx.Size = New System.Drawing.Size(80, 17)
        Me.JikiHoseiLabelEx.TabIndex = 11
        Me.JikiHoseiLabelEx.Text = "時期補正"
        '
        'TeityoTakasaLabelEx
        '
        Me.TeityoTakasaLabelEx.AutoSize = True
        Me.TeityoTakasaLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.TeityoTakasaLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TeityoTakasaLabelEx.Location = New System.Drawing.Point(12, 269)
        Me.TeityoTakasaLabelEx.Name = "TeityoTakasaLabelEx"
        Me.TeityoTakasaLabelEx.Size = New System.Drawing.Size(80, 17)
        Me.TeityoTakasaLabelEx.TabIndex = 12
        Me.TeityoTakasaLabelEx.Text = "堤頂高さ"
        '
        'TikuHoseiLabelEx
        '
        Me.TikuHoseiLabelEx.AutoSize = True
        Me.TikuHoseiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.TikuHoseiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TikuHoseiLabelEx.Location = New System.Drawing.Point(12, 293)
        Me.TikuHoseiLabelEx.Name = "TikuHoseiLabelEx"
        Me.TikuHoseiLabelEx.Size = New System.Drawing.Size(80, 17)
        Me.TikuHoseiLabelEx.TabIndex = 13
        Me.TikuHoseiLabelEx.Text = "地区補正"
        '
        'HosyoHohoLabelEx
        '
        Me.HosyoHohoLabelEx.AutoSize = True
        Me.HosyoHohoLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.HosyoHohoLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HosyoHohoLabelEx.Location = New System.Drawing.Point(12, 418)
        Me.HosyoHohoLabelEx.Name = "HosyoHohoLabelEx"
        Me.HosyoHohoLabelEx.Size = New System.Drawing.Size(80, 17)
        Me.HosyoHohoLabelEx.TabIndex = 15
        Me.HosyoHohoLabelEx.Text = "補償方法"
        '
        'HatKikanLabelEx
        '
        Me.HatKikanLabelEx.AutoSize = True
        Me.HatKikanLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.HatKikanLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HatKikanLabelEx.Location = New System.Drawing.Point(12, 442)
        Me.HatKikanLabelEx.Name = "HatKikanLabelEx"
        Me.HatKikanLabelEx.Size = New System.Drawing.Size(80, 17)
        Me.HatKikanLabelEx.TabIndex = 16
        Me.HatKikanLabelEx.Text = "発注機関"
        '
        'YoteiKakakuLabelEx
        '
        Me.YoteiKakakuLabelEx.AutoSize = True
        Me.YoteiKakakuLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.YoteiKakakuLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.YoteiKakakuLabelEx.Location = New System.Drawing.Point(12, 466)
        Me.YoteiKakakuLabelEx.Name = "YoteiKakakuLabelEx"
        Me.YoteiKakakuLabelEx.Size = New System.Drawing.Size(80, 17)
        Me.YoteiKakakuLabelEx.TabIndex = 17
        Me.YoteiKakakuLabelEx.Text = "予定価格"
        '
        'SyouhiZeiLabelEx
        '
        Me.SyouhiZeiLabelEx.AutoSize = True
        Me.SyouhiZeiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.SyouhiZeiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SyouhiZeiLabelEx.Location = New System.Drawing.Point(12, 490)
        Me.SyouhiZeiLabelEx.Name = "SyouhiZeiLabelEx"
        Me.SyouhiZeiLabelEx.Size = New System.Drawing.Size(62, 17)
        Me.SyouhiZeiLabelEx.TabIndex = 18
        Me.SyouhiZeiLabelEx.Text = "消費税"
        '
        'KojiKbnTextBoxEx
        '
        Me.KojiKbnTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.KojiKbnTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KojiKbnTextBoxEx.Location = New System.Drawing.Point(94, 66)
        Me.KojiKbnTextBoxEx.Name = "KojiKbnTextBoxEx"
        Me.KojiKbnTextBoxEx.Size = New System.Drawing.Size(99, 24)
        Me.KojiKbnTextBoxEx.TabIndex = 4
        '
        'KojiNbrTextBoxEx
        '
        Me.KojiNbrTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.KojiNbrTextBoxEx.FieldName = "kouji_nbr"
        Me.KojiNbrTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KojiNbrTextBoxEx.Location = New System.Drawing.Point(94, 91)
        Me.KojiNbrTextBoxEx.Name = "KojiNbrTextBoxEx"
        Me.KojiNbrTextBoxEx.Size = New System.Drawing.Size(99, 24)
        Me.KojiNbrTextBoxEx.TabIndex = 5
        '
        'KojiNameTextBoxEx
        '
        Me.KojiNameTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.KojiNameTextBoxEx.FieldName = "kouji_name"
        Me.KojiNameTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KojiNameTextBoxEx.Location = New System.Drawing.Point(94, 116)
        Me.KojiNameTextBoxEx.Name = "KojiNameTextBoxEx"
        Me.KojiNameTextBoxEx.Size = New System.Drawing.Size(1138, 24)
        Me.KojiNameTextBoxEx.TabIndex = 7
        '
        'KojiGenbaTextBoxEx
        '
        Me.KojiGenbaTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.KojiGenbaTextBoxEx.FieldName = "kouji_basyo"
        Me.KojiGenbaTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KojiGenbaTextBoxEx.Location = New System.Drawing.Point(94, 141)
        Me.KojiGenbaTextBoxEx.Name = "KojiGenbaTextBoxEx"
        Me.KojiGenbaTextBoxEx.Size = New System.Drawing.Size(1138, 24)
        Me.KojiGenbaTextBoxEx.TabIndex = 8
        '
        'MaeKinRituTextBoxEx
        '
        Me.MaeKinRituTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.MaeKinRituTextBoxEx.FieldName = "maebarai"
        Me.MaeKinRituTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MaeKinRituTextBoxEx.Location = New System.Drawing.Point(118, 194)
        Me.MaeKinRituTextBoxEx.Name = "MaeKinRituTextBoxEx"
        Me.MaeKinRituTextBoxEx.Size = New System.Drawing.Size(99, 24)
        Me.MaeKinRituTextBoxEx.TabIndex = 9
        Me.MaeKinRituTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'JikiHoseiTextBoxEx
        '
        Me.JikiHoseiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.JikiHoseiTextBoxEx.FieldName = "jiki_hosei"
        Me.JikiHoseiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.JikiHoseiTextBoxEx.Location = New System.Drawing.Point(118, 242)
        Me.JikiHoseiTextBoxEx.Name = "JikiHoseiTextBoxEx"
        Me.JikiHoseiTextBoxEx.Size = New System.Drawing.Size(99, 24)
        Me.JikiHoseiTextBoxEx.TabIndex = 11
        Me.JikiHoseiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TeityoTakasaTextBoxEx
        '
        Me.TeityoTakasaTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.TeityoTakasaTextBoxEx.FieldName = "takasa"
        Me.TeityoTakasaTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TeityoTakasaTextBoxEx.Location = New System.Drawing.Point(118, 266)
        Me.TeityoTakasaTextBoxEx.Name = "TeityoTakasaTextBoxEx"
        Me.TeityoTakasaTextBoxEx.Size = New System.Drawing.Size(99, 24)
        Me.TeityoTakasaTextBoxEx.TabIndex = 12
        Me.TeityoTakasaTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'YoteiKakakuTextBoxEx
        '
        Me.YoteiKakakuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.YoteiKakakuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.YoteiKakakuTextBoxEx.Location = New System.Drawing.Point(118, 463)
        Me.YoteiKakakuTextBoxEx.Name = "YoteiKakakuTextBoxEx"
        Me.YoteiKakakuTextBoxEx.Size = New System.Drawing.Size(99, 24)
        Me.YoteiKakakuTextBoxEx.TabIndex = 17
        Me.YoteiKakakuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SyouhiZeiTextBoxEx
        '
        Me.SyouhiZeiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.SyouhiZeiTextBoxEx.FieldName = "shohi_zei"
        Me.SyouhiZeiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SyouhiZeiTextBoxEx.Location = New System.Drawing.Point(118, 487)
        Me.SyouhiZeiTextBoxEx.Name = "SyouhiZeiTextBoxEx"
        Me.SyouhiZeiTextBoxEx.Size = New System.Drawing.Size(99, 24)
        Me.SyouhiZeiTextBoxEx.TabIndex = 18
        Me.SyouhiZeiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'KojiSyuComboBoxEx
        '
        Me.KojiSyuComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.KojiSyuComboBoxEx.FieldName = "kousyu"
        Me.KojiSyuComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KojiSyuComboBoxEx.FormattingEnabled = True
        Me.KojiSyuComboBoxEx.Location = New System.Drawing.Point(265, 91)
        Me.KojiSyuComboBoxEx.Name = "KojiSyuComboBoxEx"
        Me.KojiSyuComboBoxEx.Size = New System.Drawing.Size(346, 24)
        Me.KojiSyuComboBoxEx.TabIndex = 6
        '
        'ImageUpComboBoxEx
        '
        Me.ImageUpComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.ImageUpComboBoxEx.FieldName = "image_up"
        Me.ImageUpComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ImageUpComboBoxEx.FormattingEnabled = True
        Me.ImageUpComboBoxEx.Location = New System.Drawing.Point(118, 218)
        Me.ImageUpComboBoxEx.Name = "ImageUpComboBoxEx"
        Me.ImageUpComboBoxEx.Size = New System.Drawing.Size(227, 24)
        Me.ImageUpComboBoxEx.TabIndex = 10
        '
        'TikuHoseiComboBoxEx
        '
        Me.TikuHoseiComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.TikuHoseiComboBoxEx.FieldName = "tiku_hosei"
        Me.TikuHoseiComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TikuHoseiComboBoxEx.FormattingEnabled = True
        Me.TikuHoseiComboBoxEx.Location = New System.Drawing.Point(118, 290)
        Me.TikuHoseiComboBoxEx.Name = "TikuHoseiComboBoxEx"
        Me.TikuHoseiComboBoxEx.Size = New System.Drawing.Size(227, 24)
        Me.TikuHoseiComboBoxEx.TabIndex = 13
        '
        'HosyoHohoComboBoxEx
        '
        Me.HosyoHohoComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HosyoHohoComboBoxEx.FieldName = "hosyou"
        Me.HosyoHohoComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HosyoHohoComboBoxEx.FormattingEnabled = True
        Me.HosyoHohoComboBoxEx.Location = New System.Drawing.Point(118, 415)
        Me.HosyoHohoComboBoxEx.Name = "HosyoHohoComboBoxEx"
        Me.HosyoHohoComboBoxEx.Size = New System.Drawing.Size(227, 24)
        Me.HosyoHohoComboBoxEx.TabIndex = 15
        '
        'HatKikanComboBoxEx
        '
        Me.HatKikanComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HatKikanComboBoxEx.FieldName = "hatyu"
        Me.HatKikanComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HatKikanComboBoxEx.FormattingEnabled = True
        Me.HatKikanComboBoxEx.Location = New System.Drawing.Point(118, 439)
        Me.HatKikanComboBoxEx.Name = "HatKikanComboBoxEx"
        Me.HatKikanComboBoxEx.Size = New System.Drawing.Size(227, 24)
        Me.HatKikanComboBoxEx.TabIndex = 16
        '
        'Per0LabelEx
        '
        Me.Per0LabelEx.AutoSize = True
        Me.Per0LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Per0LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Per0LabelEx.Location = New System.Drawing.Point(234, 197)
        Me.Per0LabelEx.Name = "Per0LabelEx"
        Me.Per0LabelEx.Size = New System.Drawing.Size(17, 17)
        Me.Per0LabelEx.TabIndex = 34
        Me.Per0LabelEx.Text = "%"
        '
        'Per1LabelEx
        '
        Me.Per1LabelEx.AutoSize = True
        Me.Per1LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Per1LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Per1LabelEx.Location = New System.Drawing.Point(234, 245)
        Me.Per1LabelEx.Name = "Per1LabelEx"
        Me.Per1LabelEx.Size = New System.Drawing.Size(17, 17)
        Me.Per1LabelEx.TabIndex = 35
        Me.Per1LabelEx.Text = "%"
        '
        'MeterLabelEx
        '
        Me.MeterLabelEx.AutoSize = True
        Me.MeterLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.MeterLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MeterLabelEx.Location = New System.Drawing.Point(234, 269)
        Me.MeterLabelEx.Name = "MeterLabelEx"
        Me.MeterLabelEx.Size = New System.Drawing.Size(17, 17)
        Me.MeterLabelEx.TabIndex = 36
        Me.MeterLabelEx.Text = "m"
        '
        'Per2LabelEx
        '
        Me.Per2LabelEx.AutoSize = True
        Me.Per2LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Per2LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Per2LabelEx.Location = New System.Drawing.Point(234, 490)
        Me.Per2LabelEx.Name = "Per2LabelEx"
        Me.Per2LabelEx.Size = New System.Drawing.Size(17, 17)
        Me.Per2LabelEx.TabIndex = 38
        Me.Per2LabelEx.Text = "%"
        '
        'TyosaKijyunGroupBox
        '
        Me.TyosaKijyunGroupBox.Controls.Add(Me.Per8LabelEx)
        Me.TyosaKijyunGroupBox.Controls.Add(Me.Per7LabelEx)
        Me.TyosaKijyunGroupBox.Controls.Add(Me.Per6LabelEx)
        Me.TyosaKijyunGroupBox.Controls.Add(Me.Per5LabelEx)
        Me.TyosaKijyunGroupBox.Controls.Add(Me.Per4LabelEx)
        Me.TyosaKijyunGroupBox.Controls.Add(Me.Per3LabelEx)
        Me.TyosaKijyunGroupBox.Controls.Add(Me.CpcEconomyTextBoxEx)
        Me.TyosaKijyunGroupBox.Controls.Add(Me.CpcLumpSumTextBoxEx)
        Me.TyosaKijyunGroupBox.Controls.Add(Me.CpcIppanTextBoxEx)
        Me.TyosaKijyunGroupBox.Controls.Add(Me.CpcGenbaTextBoxEx)
        Me.TyosaKijyunGroupBox.Controls.Add(Me.CpcKasetuTextBoxEx)
        Me.TyosaKijyunGroupBox.Controls.Add(Me.CpcChokuTextBoxEx)
        Me.TyosaKijyunGroupBox.Controls.Add(Me.CpcEconomyLabelEx)
        Me.TyosaKijyunGroupBox.Controls.Add(Me.CpcLumpSumLabelEx)
        Me.TyosaKijyunGroupBox.Controls.Add(Me.IppanKanriLabelEx)
        Me.TyosaKijyunGroupBox.Controls.Add(Me.CpcGenbaLabelEx)
        Me.TyosaKijyunGroupBox.Controls.Add(Me.CpcKasetuLabelEx)
        Me.TyosaKijyunGroupBox.Controls.Add(Me.CpcChokuLabelEx)
        Me.TyosaKijyunGroupBox.Location = New System.Drawing.Point(391, 480)
        Me.TyosaKijyunGroupBox.Name = "TyosaKijyunGroupBox"
        Me.TyosaKijyunGroupBox.Size = New System.Drawing.Size(333, 176)
        Me.TyosaKijyunGroupBox.TabIndex = 36
        Me.TyosaKijyunGroupBox.TabStop = False
        Me.TyosaKijyunGroupBox.Text = "調査基準価格補正値"
        '
        'Per8LabelEx
        '
        Me.Per8LabelEx.AutoSize = True
        Me.Per8LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Per8LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Per8LabelEx.Location = New System.Drawing.Point(261, 148)
        Me.Per8LabelEx.Name = "Per8LabelEx"
        Me.Per8LabelEx.Size = New System.Drawing.Size(17, 17)
        Me.Per8LabelEx.TabIndex = 55
        Me.Per8LabelEx.Text = "%"
        '
        'Per7LabelEx
        '
        Me.Per7LabelEx.AutoSize = True
        Me.Per7LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Per7LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Per7LabelEx.Location = New System.Drawing.Point(261, 124)
        Me.Per7LabelEx.Name = "Per7LabelEx"
        Me.Per7LabelEx.Size = New System.Drawing.Size(17, 17)
        Me.Per7LabelEx.TabIndex = 54
        Me.Per7LabelEx.Text = "%"
        '
        'Per6LabelEx
        '
        Me.Per6LabelEx.AutoSize = True
        Me.Per6LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Per6LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Per6LabelEx.Location = New System.Drawing.Point(261, 100)
        Me.Per6LabelEx.Name = "Per6LabelEx"
        Me.Per6LabelEx.Size = New System.Drawing.Size(17, 17)
        Me.Per6LabelEx.TabIndex = 53
        Me.Per6LabelEx.Text = "%"
        '
        'Per5LabelEx
        '
        Me.Per5LabelEx.AutoSize = True
        Me.Per5LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Per5LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Per5LabelEx.Location = New System.Drawing.Point(261, 76)
        Me.Per5LabelEx.Name = "Per5LabelEx"
        Me.Per5LabelEx.Size = New System.Drawing.Size(17, 17)
        Me.Per5LabelEx.TabIndex = 52
        Me.Per5LabelEx.Text = "%"
        '
        'Per4LabelEx
        '
        Me.Per4LabelEx.AutoSize = True
        Me.Per4LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Per4LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Per4LabelEx.Location = New System.Drawing.Point(261, 52)
        Me.Per4LabelEx.Name = "Per4LabelEx"
        Me.Per4LabelEx.Size = New System.Drawing.Size(17, 17)
        Me.Per4LabelEx.TabIndex = 51
        Me.Per4LabelEx.Text = "%"
        '
        'Per3LabelEx
        '
        Me.Per3LabelEx.AutoSize = True
        Me.Per3LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Per3LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Per3LabelEx.Location = New System.Drawing.Point(261, 28)
        Me.Per3LabelEx.Name = "Per3LabelEx"
        Me.Per3LabelEx.Size = New System.Drawing.Size(17, 17)
        Me.Per3LabelEx.TabIndex = 40
        Me.Per3LabelEx.Text = "%"
        '
        'CpcEconomyTextBoxEx
        '
        Me.CpcEconomyTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.CpcEconomyTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CpcEconomyTextBoxEx.Location = New System.Drawing.Point(173, 145)
        Me.CpcEconomyTextBoxEx.Name = "CpcEconomyTextBoxEx"
        Me.CpcEconomyTextBoxEx.Size = New System.Drawing.Size(71, 24)
        Me.CpcEconomyTextBoxEx.TabIndex = 41
        Me.CpcEconomyTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CpcLumpSumTextBoxEx
        '
        Me.CpcLumpSumTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.CpcLumpSumTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CpcLumpSumTextBoxEx.Location = New System.Drawing.Point(173, 121)
        Me.CpcLumpSumTextBoxEx.Name = "CpcLumpSumTextBoxEx"
        Me.CpcLumpSumTextBoxEx.Size = New System.Drawing.Size(71, 24)
        Me.CpcLumpSumTextBoxEx.TabIndex = 40
        Me.CpcLumpSumTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CpcIppanTextBoxEx
        '
        Me.CpcIppanTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.CpcIppanTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CpcIppanTextBoxEx.Location = New System.Drawing.Point(173, 97)
        Me.CpcIppanTextBoxEx.Name = "CpcIppanTextBoxEx"
        Me.CpcIppanTextBoxEx.Size = New System.Drawing.Size(71, 24)
        Me.CpcIppanTextBoxEx.TabIndex = 39
        Me.CpcIppanTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CpcGenbaTextBoxEx
        '
        Me.CpcGenbaTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.CpcGenbaTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CpcGenbaTextBoxEx.Location = New System.Drawing.Point(173, 73)
        Me.CpcGenbaTextBoxEx.Name = "CpcGenbaTextBoxEx"
        Me.CpcGenbaTextBoxEx.Size = New System.Drawing.Size(71, 24)
        Me.CpcGenbaTextBoxEx.TabIndex = 38
        Me.CpcGenbaTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CpcKasetuTextBoxEx
        '
        Me.CpcKasetuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.CpcKasetuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CpcKasetuTextBoxEx.Location = New System.Drawing.Point(173, 49)
        Me.CpcKasetuTextBoxEx.Name = "CpcKasetuTextBoxEx"
        Me.CpcKasetuTextBoxEx.Size = New System.Drawing.Size(71, 24)
        Me.CpcKasetuTextBoxEx.TabIndex = 37
        Me.CpcKasetuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CpcChokuTextBoxEx
        '
        Me.CpcChokuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.CpcChokuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CpcChokuTextBoxEx.Location = New System.Drawing.Point(173, 25)
        Me.CpcChokuTextBoxEx.Name = "CpcChokuTextBoxEx"
        Me.CpcChokuTextBoxEx.Size = New System.Drawing.Size(71, 24)
        Me.CpcChokuTextBoxEx.TabIndex = 36
        Me.CpcChokuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CpcEconomyLabelEx
        '
        Me.CpcEconomyLabelEx.AutoSize = True
        Me.CpcEconomyLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.CpcEconomyLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CpcEconomyLabelEx.Location = New System.Drawing.Point(6, 148)
        Me.CpcEconomyLabelEx.Name = "CpcEconomyLabelEx"
        Me.CpcEconomyLabelEx.Size = New System.Drawing.Size(98, 17)
        Me.CpcEconomyLabelEx.TabIndex = 45
        Me.CpcEconomyLabelEx.Text = "経済対策費"
        '
        'CpcLumpSumLabelEx
        '
        Me.CpcLumpSumLabelEx.AutoSize = True
        Me.CpcLumpSumLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.CpcLumpSumLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CpcLumpSumLabelEx.Location = New System.Drawing.Point(6, 124)
        Me.CpcLumpSumLabelEx.Name = "CpcLumpSumLabelEx"
        Me.CpcLumpSumLabelEx.Size = New System.Drawing.Size(116, 17)
        Me.CpcLumpSumLabelEx.TabIndex = 44
        Me.CpcLumpSumLabelEx.Text = "一括計上価格"
        '
        'IppanKanriLabelEx
        '
        Me.IppanKanriLabelEx.AutoSize = True
        Me.IppanKanriLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.IppanKanriLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IppanKanriLabelEx.Location = New System.Drawing.Point(6, 100)
        Me.IppanKanriLabelEx.Name = "IppanKanriLabelEx"
        Me.IppanKanriLabelEx.Size = New System.Drawing.Size(98, 17)
        Me.IppanKanriLabelEx.TabIndex = 43
        Me.IppanKanriLabelEx.Text = "一般管理費"
        '
        'CpcGenbaLabelEx
        '
        Me.CpcGenbaLabelEx.AutoSize = True
        Me.CpcGenbaLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.CpcGenbaLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CpcGenbaLabelEx.Location = New System.Drawing.Point(6, 76)
        Me.CpcGenbaLabelEx.Name = "CpcGenbaLabelEx"
        Me.CpcGenbaLabelEx.Size = New System.Drawing.Size(98, 17)
        Me.CpcGenbaLabelEx.TabIndex = 42
        Me.CpcGenbaLabelEx.Text = "現場管理費"
        '
        'CpcKasetuLabelEx
        '
        Me.CpcKasetuLabelEx.AutoSize = True
        Me.CpcKasetuLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.CpcKasetuLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CpcKasetuLabelEx.Location = New System.Drawing.Point(6, 52)
        Me.CpcKasetuLabelEx.Name = "CpcKasetuLabelEx"
        Me.CpcKasetuLabelEx.Size = New System.Drawing.Size(98, 17)
        Me.CpcKasetuLabelEx.TabIndex = 41
        Me.CpcKasetuLabelEx.Text = "共通仮設費"
        '
        'CpcChokuLabelEx
        '
        Me.CpcChokuLabelEx.AutoSize = True
        Me.CpcChokuLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.CpcChokuLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CpcChokuLabelEx.Location = New System.Drawing.Point(6, 28)
        Me.CpcChokuLabelEx.Name = "CpcChokuLabelEx"
        Me.CpcChokuLabelEx.Size = New System.Drawing.Size(98, 17)
        Me.CpcChokuLabelEx.TabIndex = 40
        Me.CpcChokuLabelEx.Text = "直接工事費"
        '
        'TyokuKojiGroupBox
        '
        Me.TyokuKojiGroupBox.Controls.Add(Me.Yen7LabelEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.KyotuTaiGaiTyokuLabelEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.TaiyoTyokuTextBoxEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.LabelEx4)
        Me.TyokuKojiGroupBox.Controls.Add(Me.SikyuKanzaiTyokuTextBoxEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.LabelEx5)
        Me.TyokuKojiGroupBox.Controls.Add(Me.LabelEx1)
        Me.TyokuKojiGroupBox.Controls.Add(Me.SikyuKetaTyokuTextBoxEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.LabelEx2)
        Me.TyokuKojiGroupBox.Controls.Add(Me.Yen9LabelEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.Yen8LabelEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.Yen6LabelEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.Yen5LabelEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.Yen4LabelEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.Yen3LabelEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.Yen2LabelEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.Yen1LabelEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.ShikyuhinTyokuTextBoxEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.MusyoTaiyoTyokuTextBoxEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.KanzaiTyokuTextBoxEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.KyotuGenTaiGaiTyokuLabelEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.KanzaiTyokuLabelEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.KeihiGaiTyokuTextBoxEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.KyotuGenGaiTyokuTextBoxEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.SyobunTyokuTextBoxEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.KyotuKaGaiTyokuTextBoxEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.ZentaiTyokuTextBoxEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.KeihiGaiTyokuLabelEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.TaiyoTyokuLabelEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.KyotuGenGaiTyokuLabelEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.SyobunTyokuLabelEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.KyotuKaGaiTyokuLabelEx)
        Me.TyokuKojiGroupBox.Controls.Add(Me.ZentaiTyokuLabelEx)
        Me.TyokuKojiGroupBox.Location = New System.Drawing.Point(391, 188)
        Me.TyokuKojiGroupBox.Name = "TyokuKojiGroupBox"
        Me.TyokuKojiGroupBox.Size = New System.Drawing.Size(414, 287)
        Me.TyokuKojiGroupBox.TabIndex = 19
        Me.TyokuKojiGroupBox.TabStop = False
        Me.TyokuKojiGroupBox.Text = "直接工事費指定値"
        '
        'Yen7LabelEx
        '
        Me.Yen7LabelEx.AutoSize = True
        Me.Yen7LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen7LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen7LabelEx.Location = New System.Drawing.Point(375, 121)
        Me.Yen7LabelEx.Name = "Yen7LabelEx"
        Me.Yen7LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen7LabelEx.TabIndex = 79
        Me.Yen7LabelEx.Text = "円"
        '
        'KyotuTaiGaiTyokuLabelEx
        '
        Me.KyotuTaiGaiTyokuLabelEx.AutoSize = True
        Me.KyotuTaiGaiTyokuLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KyotuTaiGaiTyokuLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KyotuTaiGaiTyokuLabelEx.Location = New System.Drawing.Point(6, 121)
        Me.KyotuTaiGaiTyokuLabelEx.Name = "KyotuTaiGaiTyokuLabelEx"
        Me.KyotuTaiGaiTyokuLabelEx.Size = New System.Drawing.Size(260, 17)
        Me.KyotuTaiGaiTyokuLabelEx.TabIndex = 78
        Me.KyotuTaiGaiTyokuLabelEx.Text = "現場管理費・一般管理費対象外"
        '
        'TaiyoTyokuTextBoxEx
        '
        Me.TaiyoTyokuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.TaiyoTyokuTextBoxEx.FieldName = "GeneralManagementEx"
        Me.TaiyoTyokuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TaiyoTyokuTextBoxEx.Location = New System.Drawing.Point(240, 117)
        Me.TaiyoTyokuTextBoxEx.Name = "TaiyoTyokuTextBoxEx"
        Me.TaiyoTyokuTextBoxEx.Size = New System.Drawing.Size(120, 24)
        Me.TaiyoTyokuTextBoxEx.TabIndex = 77
        Me.TaiyoTyokuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelEx4
        '
        Me.LabelEx4.AutoSize = True
        Me.LabelEx4.BackColor = System.Drawing.SystemColors.Control
        Me.LabelEx4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelEx4.Location = New System.Drawing.Point(375, 259)
        Me.LabelEx4.Name = "LabelEx4"
        Me.LabelEx4.Size = New System.Drawing.Size(26, 17)
        Me.LabelEx4.TabIndex = 75
        Me.LabelEx4.Text = "円"
        '
        'SikyuKanzaiTyokuTextBoxEx
        '
        Me.SikyuKanzaiTyokuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.SikyuKanzaiTyokuTextBoxEx.FieldName = "Supply3"
        Me.SikyuKanzaiTyokuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SikyuKanzaiTyokuTextBoxEx.Location = New System.Drawing.Point(240, 255)
        Me.SikyuKanzaiTyokuTextBoxEx.Name = "SikyuKanzaiTyokuTextBoxEx"
        Me.SikyuKanzaiTyokuTextBoxEx.Size = New System.Drawing.Size(120, 24)
        Me.SikyuKanzaiTyokuTextBoxEx.TabIndex = 73
        Me.SikyuKanzaiTyokuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelEx5
        '
        Me.LabelEx5.AutoSize = True
        Me.LabelEx5.BackColor = System.Drawing.SystemColors.Control
        Me.LabelEx5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelEx5.Location = New System.Drawing.Point(6, 259)
        Me.LabelEx5.Name = "LabelEx5"
        Me.LabelEx5.Size = New System.Drawing.Size(170, 17)
        Me.LabelEx5.TabIndex = 74
        Me.LabelEx5.Text = "支給品費（管材費）"
        '
        'LabelEx1
        '
        Me.LabelEx1.AutoSize = True
        Me.LabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.LabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelEx1.Location = New System.Drawing.Point(375, 236)
        Me.LabelEx1.Name = "LabelEx1"
        Me.LabelEx1.Size = New System.Drawing.Size(26, 17)
        Me.LabelEx1.TabIndex = 72
        Me.LabelEx1.Text = "円"
        '
        'SikyuKetaTyokuTextBoxEx
        '
        Me.SikyuKetaTyokuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.SikyuKetaTyokuTextBoxEx.FieldName = "Supply2"
        Me.SikyuKetaTyokuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SikyuKetaTyokuTextBoxEx.Location = New System.Drawing.Point(240, 232)
        Me.SikyuKetaTyokuTextBoxEx.Name = "SikyuKetaTyokuTextBoxEx"
        Me.SikyuKetaTyokuTextBoxEx.Size = New System.Drawing.Size(120, 24)
        Me.SikyuKetaTyokuTextBoxEx.TabIndex = 70
        Me.SikyuKetaTyokuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelEx2
        '
        Me.LabelEx2.AutoSize = True
        Me.LabelEx2.BackColor = System.Drawing.SystemColors.Control
        Me.LabelEx2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelEx2.Location = New System.Drawing.Point(6, 236)
        Me.LabelEx2.Name = "LabelEx2"
        Me.LabelEx2.Size = New System.Drawing.Size(287, 17)
        Me.LabelEx2.TabIndex = 71
        Me.LabelEx2.Text = "支給品費（桁等・光ｹｰﾌﾞﾙ購入費）"
        '
        'Yen9LabelEx
        '
        Me.Yen9LabelEx.AutoSize = True
        Me.Yen9LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen9LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen9LabelEx.Location = New System.Drawing.Point(375, 213)
        Me.Yen9LabelEx.Name = "Yen9LabelEx"
        Me.Yen9LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen9LabelEx.TabIndex = 69
        Me.Yen9LabelEx.Text = "円"
        '
        'Yen8LabelEx
        '
        Me.Yen8LabelEx.AutoSize = True
        Me.Yen8LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen8LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen8LabelEx.Location = New System.Drawing.Point(375, 190)
        Me.Yen8LabelEx.Name = "Yen8LabelEx"
        Me.Yen8LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen8LabelEx.TabIndex = 68
        Me.Yen8LabelEx.Text = "円"
        '
        'Yen6LabelEx
        '
        Me.Yen6LabelEx.AutoSize = True
        Me.Yen6LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen6LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen6LabelEx.Location = New System.Drawing.Point(375, 166)
        Me.Yen6LabelEx.Name = "Yen6LabelEx"
        Me.Yen6LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen6LabelEx.TabIndex = 66
        Me.Yen6LabelEx.Text = "円"
        '
        'Yen5LabelEx
        '
        Me.Yen5LabelEx.AutoSize = True
        Me.Yen5LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen5LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen5LabelEx.Location = New System.Drawing.Point(375, 143)
        Me.Yen5LabelEx.Name = "Yen5LabelEx"
        Me.Yen5LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen5LabelEx.TabIndex = 65
        Me.Yen5LabelEx.Text = "円"
        '
        'Yen4LabelEx
        '
        Me.Yen4LabelEx.AutoSize = True
        Me.Yen4LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen4LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen4LabelEx.Location = New System.Drawing.Point(375, 98)
        Me.Yen4LabelEx.Name = "Yen4LabelEx"
        Me.Yen4LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen4LabelEx.TabIndex = 64
        Me.Yen4LabelEx.Text = "円"
        '
        'Yen3LabelEx
        '
        Me.Yen3LabelEx.AutoSize = True
        Me.Yen3LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen3LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen3LabelEx.Location = New System.Drawing.Point(375, 75)
        Me.Yen3LabelEx.Name = "Yen3LabelEx"
        Me.Yen3LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen3LabelEx.TabIndex = 63
        Me.Yen3LabelEx.Text = "円"
        '
        'Yen2LabelEx
        '
        Me.Yen2LabelEx.AutoSize = True
        Me.Yen2LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen2LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen2LabelEx.Location = New System.Drawing.Point(375, 52)
        Me.Yen2LabelEx.Name = "Yen2LabelEx"
        Me.Yen2LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen2LabelEx.TabIndex = 62
        Me.Yen2LabelEx.Text = "円"
        '
        'Yen1LabelEx
        '
        Me.Yen1LabelEx.AutoSize = True
        Me.Yen1LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen1LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen1LabelEx.Location = New System.Drawing.Point(375, 29)
        Me.Yen1LabelEx.Name = "Yen1LabelEx"
        Me.Yen1LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen1LabelEx.TabIndex = 57
        Me.Yen1LabelEx.Text = "円"
        '
        'ShikyuhinTyokuTextBoxEx
        '
        Me.ShikyuhinTyokuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.ShikyuhinTyokuTextBoxEx.FieldName = "Supply"
        Me.ShikyuhinTyokuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ShikyuhinTyokuTextBoxEx.Location = New System.Drawing.Point(240, 209)
        Me.ShikyuhinTyokuTextBoxEx.Name = "ShikyuhinTyokuTextBoxEx"
        Me.ShikyuhinTyokuTextBoxEx.Size = New System.Drawing.Size(120, 24)
        Me.ShikyuhinTyokuTextBoxEx.TabIndex = 27
        Me.ShikyuhinTyokuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MusyoTaiyoTyokuTextBoxEx
        '
        Me.MusyoTaiyoTyokuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.MusyoTaiyoTyokuTextBoxEx.FieldName = "FreeLoanMachineValuation"
        Me.MusyoTaiyoTyokuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MusyoTaiyoTyokuTextBoxEx.Location = New System.Drawing.Point(240, 186)
        Me.MusyoTaiyoTyokuTextBoxEx.Name = "MusyoTaiyoTyokuTextBoxEx"
        Me.MusyoTaiyoTyokuTextBoxEx.Size = New System.Drawing.Size(120, 24)
        Me.MusyoTaiyoTyokuTextBoxEx.TabIndex = 26
        Me.MusyoTaiyoTyokuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'KanzaiTyokuTextBoxEx
        '
        Me.KanzaiTyokuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.KanzaiTyokuTextBoxEx.FieldName = "PipeMaterial"
        Me.KanzaiTyokuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KanzaiTyokuTextBoxEx.Location = New System.Drawing.Point(240, 162)
        Me.KanzaiTyokuTextBoxEx.Name = "KanzaiTyokuTextBoxEx"
        Me.KanzaiTyokuTextBoxEx.Size = New System.Drawing.Size(120, 24)
        Me.KanzaiTyokuTextBoxEx.TabIndex = 25
        Me.KanzaiTyokuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'KyotuGenTaiGaiTyokuLabelEx
        '
        Me.KyotuGenTaiGaiTyokuLabelEx.AutoSize = True
        Me.KyotuGenTaiGaiTyokuLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KyotuGenTaiGaiTyokuLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KyotuGenTaiGaiTyokuLabelEx.Location = New System.Drawing.Point(6, 190)
        Me.KyotuGenTaiGaiTyokuLabelEx.Name = "KyotuGenTaiGaiTyokuLabelEx"
        Me.KyotuGenTaiGaiTyokuLabelEx.Size = New System.Drawing.Size(170, 17)
        Me.KyotuGenTaiGaiTyokuLabelEx.TabIndex = 58
        Me.KyotuGenTaiGaiTyokuLabelEx.Text = "無償貸与機械評価額"
        '
        'KanzaiTyokuLabelEx
        '
        Me.KanzaiTyokuLabelEx.AutoSize = True
        Me.KanzaiTyokuLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KanzaiTyokuLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KanzaiTyokuLabelEx.Location = New System.Drawing.Point(6, 166)
        Me.KanzaiTyokuLabelEx.Name = "KanzaiTyokuLabelEx"
        Me.KanzaiTyokuLabelEx.Size = New System.Drawing.Size(62, 17)
        Me.KanzaiTyokuLabelEx.TabIndex = 56
        Me.KanzaiTyokuLabelEx.Text = "管材費"
        '
        'KeihiGaiTyokuTextBoxEx
        '
        Me.KeihiGaiTyokuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.KeihiGaiTyokuTextBoxEx.FieldName = "ExpensesEx"
        Me.KeihiGaiTyokuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KeihiGaiTyokuTextBoxEx.Location = New System.Drawing.Point(240, 139)
        Me.KeihiGaiTyokuTextBoxEx.Name = "KeihiGaiTyokuTextBoxEx"
        Me.KeihiGaiTyokuTextBoxEx.Size = New System.Drawing.Size(120, 24)
        Me.KeihiGaiTyokuTextBoxEx.TabIndex = 24
        Me.KeihiGaiTyokuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'KyotuGenGaiTyokuTextBoxEx
        '
        Me.KyotuGenGaiTyokuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.KyotuGenGaiTyokuTextBoxEx.FieldName = "FieldManagementEx"
        Me.KyotuGenGaiTyokuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KyotuGenGaiTyokuTextBoxEx.Location = New System.Drawing.Point(240, 94)
        Me.KyotuGenGaiTyokuTextBoxEx.Name = "KyotuGenGaiTyokuTextBoxEx"
        Me.KyotuGenGaiTyokuTextBoxEx.Size = New System.Drawing.Size(120, 24)
        Me.KyotuGenGaiTyokuTextBoxEx.TabIndex = 22
        Me.KyotuGenGaiTyokuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SyobunTyokuTextBoxEx
        '
        Me.SyobunTyokuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.SyobunTyokuTextBoxEx.FieldName = "DisposalEtc"
        Me.SyobunTyokuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SyobunTyokuTextBoxEx.Location = New System.Drawing.Point(240, 48)
        Me.SyobunTyokuTextBoxEx.Name = "SyobunTyokuTextBoxEx"
        Me.SyobunTyokuTextBoxEx.Size = New System.Drawing.Size(120, 24)
        Me.SyobunTyokuTextBoxEx.TabIndex = 21
        Me.SyobunTyokuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'KyotuKaGaiTyokuTextBoxEx
        '
        Me.KyotuKaGaiTyokuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.KyotuKaGaiTyokuTextBoxEx.FieldName = "CommonTemporaryEx"
        Me.KyotuKaGaiTyokuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KyotuKaGaiTyokuTextBoxEx.Location = New System.Drawing.Point(240, 71)
        Me.KyotuKaGaiTyokuTextBoxEx.Name = "KyotuKaGaiTyokuTextBoxEx"
        Me.KyotuKaGaiTyokuTextBoxEx.Size = New System.Drawing.Size(120, 24)
        Me.KyotuKaGaiTyokuTextBoxEx.TabIndex = 20
        Me.KyotuKaGaiTyokuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ZentaiTyokuTextBoxEx
        '
        Me.ZentaiTyokuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.ZentaiTyokuTextBoxEx.FieldName = "Standard"
        Me.ZentaiTyokuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ZentaiTyokuTextBoxEx.Location = New System.Drawing.Point(240, 25)
        Me.ZentaiTyokuTextBoxEx.Name = "ZentaiTyokuTextBoxEx"
        Me.ZentaiTyokuTextBoxEx.Size = New System.Drawing.Size(120, 24)
        Me.ZentaiTyokuTextBoxEx.TabIndex = 19
        Me.ZentaiTyokuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'KeihiGaiTyokuLabelEx
        '
        Me.KeihiGaiTyokuLabelEx.AutoSize = True
        Me.KeihiGaiTyokuLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KeihiGaiTyokuLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KeihiGaiTyokuLabelEx.Location = New System.Drawing.Point(6, 143)
        Me.KeihiGaiTyokuLabelEx.Name = "KeihiGaiTyokuLabelEx"
        Me.KeihiGaiTyokuLabelEx.Size = New System.Drawing.Size(98, 17)
        Me.KeihiGaiTyokuLabelEx.TabIndex = 45
        Me.KeihiGaiTyokuLabelEx.Text = "経費対象外"
        '
        'TaiyoTyokuLabelEx
        '
        Me.TaiyoTyokuLabelEx.AutoSize = True
        Me.TaiyoTyokuLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.TaiyoTyokuLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TaiyoTyokuLabelEx.Location = New System.Drawing.Point(6, 213)
        Me.TaiyoTyokuLabelEx.Name = "TaiyoTyokuLabelEx"
        Me.TaiyoTyokuLabelEx.Size = New System.Drawing.Size(80, 17)
        Me.TaiyoTyokuLabelEx.TabIndex = 44
        Me.TaiyoTyokuLabelEx.Text = "支給品費"
        '
        'KyotuGenGaiTyokuLabelEx
        '
        Me.KyotuGenGaiTyokuLabelEx.AutoSize = True
        Me.KyotuGenGaiTyokuLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KyotuGenGaiTyokuLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KyotuGenGaiTyokuLabelEx.Location = New System.Drawing.Point(6, 98)
        Me.KyotuGenGaiTyokuLabelEx.Name = "KyotuGenGaiTyokuLabelEx"
        Me.KyotuGenGaiTyokuLabelEx.Size = New System.Drawing.Size(242, 17)
        Me.KyotuGenGaiTyokuLabelEx.TabIndex = 43
        Me.KyotuGenGaiTyokuLabelEx.Text = "共通仮設・現場管理費対象外"
        '
        'SyobunTyokuLabelEx
        '
        Me.SyobunTyokuLabelEx.AutoSize = True
        Me.SyobunTyokuLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.SyobunTyokuLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SyobunTyokuLabelEx.Location = New System.Drawing.Point(6, 52)
        Me.SyobunTyokuLabelEx.Name = "SyobunTyokuLabelEx"
        Me.SyobunTyokuLabelEx.Size = New System.Drawing.Size(62, 17)
        Me.SyobunTyokuLabelEx.TabIndex = 42
        Me.SyobunTyokuLabelEx.Text = "処分費"
        '
        'KyotuKaGaiTyokuLabelEx
        '
        Me.KyotuKaGaiTyokuLabelEx.AutoSize = True
        Me.KyotuKaGaiTyokuLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KyotuKaGaiTyokuLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KyotuKaGaiTyokuLabelEx.Location = New System.Drawing.Point(6, 75)
        Me.KyotuKaGaiTyokuLabelEx.Name = "KyotuKaGaiTyokuLabelEx"
        Me.KyotuKaGaiTyokuLabelEx.Size = New System.Drawing.Size(152, 17)
        Me.KyotuKaGaiTyokuLabelEx.TabIndex = 41
        Me.KyotuKaGaiTyokuLabelEx.Text = "共通仮設費対象外"
        '
        'ZentaiTyokuLabelEx
        '
        Me.ZentaiTyokuLabelEx.AutoSize = True
        Me.ZentaiTyokuLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.ZentaiTyokuLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ZentaiTyokuLabelEx.Location = New System.Drawing.Point(6, 29)
        Me.ZentaiTyokuLabelEx.Name = "ZentaiTyokuLabelEx"
        Me.ZentaiTyokuLabelEx.Size = New System.Drawing.Size(98, 17)
        Me.ZentaiTyokuLabelEx.TabIndex = 40
        Me.ZentaiTyokuLabelEx.Text = "全体直工費"
        '
        'KyotuTumiGroupBox
        '
        Me.KyotuTumiGroupBox.Controls.Add(Me.JigyoSonGroupBox)
        Me.KyotuTumiGroupBox.Controls.Add(Me.SonotaGroupBox)
        Me.KyotuTumiGroupBox.Location = New System.Drawing.Point(828, 188)
        Me.KyotuTumiGroupBox.Name = "KyotuTumiGroupBox"
        Me.KyotuTumiGroupBox.Size = New System.Drawing.Size(424, 319)
        Me.KyotuTumiGroupBox.TabIndex = 28
        Me.KyotuTumiGroupBox.TabStop = False
        Me.KyotuTumiGroupBox.Text = "共通仮設費積上分"
        '
        'JigyoSonGroupBox
        '
        Me.JigyoSonGroupBox.Controls.Add(Me.JigyoGenGaiLabelEx)
        Me.JigyoSonGroupBox.Controls.Add(Me.SikyuSonTumiLabelEx)
        Me.JigyoSonGroupBox.Controls.Add(Me.KeihiGaiTumiLabelEx)
        Me.JigyoSonGroupBox.Controls.Add(Me.SonBouTumiLabelEx)
        Me.JigyoSonGroupBox.Controls.Add(Me.JigyoGenGaiTextBoxEx)
        Me.JigyoSonGroupBox.Controls.Add(Me.Yen13LabelEx)
        Me.JigyoSonGroupBox.Controls.Add(Me.Yen12LabelEx)
        Me.JigyoSonGroupBox.Controls.Add(Me.Yen11LabelEx)
        Me.JigyoSonGroupBox.Controls.Add(Me.Yen10LabelEx)
        Me.JigyoSonGroupBox.Controls.Add(Me.JigyoSikyuTextBoxEx)
        Me.JigyoSonGroupBox.Controls.Add(Me.JigyoKeihiGaiTextBoxEx)
        Me.JigyoSonGroupBox.Controls.Add(Me.JigyoSonBouTextBoxEx)
        Me.JigyoSonGroupBox.Location = New System.Drawing.Point(12, 19)
        Me.JigyoSonGroupBox.Name = "JigyoSonGroupBox"
        Me.JigyoSonGroupBox.Size = New System.Drawing.Size(398, 115)
        Me.JigyoSonGroupBox.TabIndex = 75
        Me.JigyoSonGroupBox.TabStop = False
        Me.JigyoSonGroupBox.Text = "事業損失防止費"
        '
        'JigyoGenGaiLabelEx
        '
        Me.JigyoGenGaiLabelEx.AutoSize = True
        Me.JigyoGenGaiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.JigyoGenGaiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.JigyoGenGaiLabelEx.Location = New System.Drawing.Point(14, 89)
        Me.JigyoGenGaiLabelEx.Name = "JigyoGenGaiLabelEx"
        Me.JigyoGenGaiLabelEx.Size = New System.Drawing.Size(152, 17)
        Me.JigyoGenGaiLabelEx.TabIndex = 74
        Me.JigyoGenGaiLabelEx.Text = "現場・一般対象外"
        '
        'SikyuSonTumiLabelEx
        '
        Me.SikyuSonTumiLabelEx.AutoSize = True
        Me.SikyuSonTumiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.SikyuSonTumiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SikyuSonTumiLabelEx.Location = New System.Drawing.Point(14, 66)
        Me.SikyuSonTumiLabelEx.Name = "SikyuSonTumiLabelEx"
        Me.SikyuSonTumiLabelEx.Size = New System.Drawing.Size(80, 17)
        Me.SikyuSonTumiLabelEx.TabIndex = 73
        Me.SikyuSonTumiLabelEx.Text = "支給品費"
        '
        'KeihiGaiTumiLabelEx
        '
        Me.KeihiGaiTumiLabelEx.AutoSize = True
        Me.KeihiGaiTumiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KeihiGaiTumiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KeihiGaiTumiLabelEx.Location = New System.Drawing.Point(14, 43)
        Me.KeihiGaiTumiLabelEx.Name = "KeihiGaiTumiLabelEx"
        Me.KeihiGaiTumiLabelEx.Size = New System.Drawing.Size(98, 17)
        Me.KeihiGaiTumiLabelEx.TabIndex = 72
        Me.KeihiGaiTumiLabelEx.Text = "経費対象外"
        '
        'SonBouTumiLabelEx
        '
        Me.SonBouTumiLabelEx.AutoSize = True
        Me.SonBouTumiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.SonBouTumiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SonBouTumiLabelEx.Location = New System.Drawing.Point(14, 20)
        Me.SonBouTumiLabelEx.Name = "SonBouTumiLabelEx"
        Me.SonBouTumiLabelEx.Size = New System.Drawing.Size(170, 17)
        Me.SonBouTumiLabelEx.TabIndex = 71
        Me.SonBouTumiLabelEx.Text = "事業損失防止施設費"
        '
        'JigyoGenGaiTextBoxEx
        '
        Me.JigyoGenGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.JigyoGenGaiTextBoxEx.FieldName = "General"
        Me.JigyoGenGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.JigyoGenGaiTextBoxEx.Location = New System.Drawing.Point(230, 82)
        Me.JigyoGenGaiTextBoxEx.Name = "JigyoGenGaiTextBoxEx"
        Me.JigyoGenGaiTextBoxEx.Size = New System.Drawing.Size(120, 24)
        Me.JigyoGenGaiTextBoxEx.TabIndex = 69
        Me.JigyoGenGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Yen13LabelEx
        '
        Me.Yen13LabelEx.AutoSize = True
        Me.Yen13LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen13LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen13LabelEx.Location = New System.Drawing.Point(366, 86)
        Me.Yen13LabelEx.Name = "Yen13LabelEx"
        Me.Yen13LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen13LabelEx.TabIndex = 64
        Me.Yen13LabelEx.Text = "円"
        '
        'Yen12LabelEx
        '
        Me.Yen12LabelEx.AutoSize = True
        Me.Yen12LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen12LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen12LabelEx.Location = New System.Drawing.Point(366, 63)
        Me.Yen12LabelEx.Name = "Yen12LabelEx"
        Me.Yen12LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen12LabelEx.TabIndex = 63
        Me.Yen12LabelEx.Text = "円"
        '
        'Yen11LabelEx
        '
        Me.Yen11LabelEx.AutoSize = True
        Me.Yen11LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen11LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen11LabelEx.Location = New System.Drawing.Point(366, 40)
        Me.Yen11LabelEx.Name = "Yen11LabelEx"
        Me.Yen11LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen11LabelEx.TabIndex = 62
        Me.Yen11LabelEx.Text = "円"
        '
        'Yen10LabelEx
        '
        Me.Yen10LabelEx.AutoSize = True
        Me.Yen10LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen10LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen10LabelEx.Location = New System.Drawing.Point(366, 17)
        Me.Yen10LabelEx.Name = "Yen10LabelEx"
        Me.Yen10LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen10LabelEx.TabIndex = 57
        Me.Yen10LabelEx.Text = "円"
        '
        'JigyoSikyuTextBoxEx
        '
        Me.JigyoSikyuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.JigyoSikyuTextBoxEx.FieldName = "Supplies"
        Me.JigyoSikyuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.JigyoSikyuTextBoxEx.Location = New System.Drawing.Point(230, 59)
        Me.JigyoSikyuTextBoxEx.Name = "JigyoSikyuTextBoxEx"
        Me.JigyoSikyuTextBoxEx.Size = New System.Drawing.Size(120, 24)
        Me.JigyoSikyuTextBoxEx.TabIndex = 34
        Me.JigyoSikyuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'JigyoKeihiGaiTextBoxEx
        '
        Me.JigyoKeihiGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.JigyoKeihiGaiTextBoxEx.FieldName = "Expense"
        Me.JigyoKeihiGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.JigyoKeihiGaiTextBoxEx.Location = New System.Drawing.Point(230, 36)
        Me.JigyoKeihiGaiTextBoxEx.Name = "JigyoKeihiGaiTextBoxEx"
        Me.JigyoKeihiGaiTextBoxEx.Size = New System.Drawing.Size(120, 24)
        Me.JigyoKeihiGaiTextBoxEx.TabIndex = 31
        Me.JigyoKeihiGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'JigyoSonBouTextBoxEx
        '
        Me.JigyoSonBouTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.JigyoSonBouTextBoxEx.FieldName = "BusinessLoss"
        Me.JigyoSonBouTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.JigyoSonBouTextBoxEx.Location = New System.Drawing.Point(230, 13)
        Me.JigyoSonBouTextBoxEx.Name = "JigyoSonBouTextBoxEx"
        Me.JigyoSonBouTextBoxEx.Size = New System.Drawing.Size(120, 24)
        Me.JigyoSonBouTextBoxEx.TabIndex = 28
        Me.JigyoSonBouTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SonotaGroupBox
        '
        Me.SonotaGroupBox.Controls.Add(Me.Yen14LabelEx)
        Me.SonotaGroupBox.Controls.Add(Me.SonotaTumiTextBoxEx)
        Me.SonotaGroupBox.Controls.Add(Me.LabelEx9)
        Me.SonotaGroupBox.Controls.Add(Me.LabelEx8)
        Me.SonotaGroupBox.Controls.Add(Me.KeihiGaiTumiTextBoxEx)
        Me.SonotaGroupBox.Controls.Add(Me.LabelEx7)
        Me.SonotaGroupBox.Controls.Add(Me.Yen17LabelEx)
        Me.SonotaGroupBox.Controls.Add(Me.Yen16LabelEx)
        Me.SonotaGroupBox.Controls.Add(Me.Yen15LabelEx)
        Me.SonotaGroupBox.Controls.Add(Me.SikyuTaTumiTextBoxEx)
        Me.SonotaGroupBox.Controls.Add(Me.SikyuTaTumiLabelEx)
        Me.SonotaGroupBox.Controls.Add(Me.IkkatuKeijoTumiTextBoxEx)
        Me.SonotaGroupBox.Controls.Add(Me.GenGaiTumiTextBoxEx)
        Me.SonotaGroupBox.Controls.Add(Me.SyobunTumiTextBoxEx)
        Me.SonotaGroupBox.Controls.Add(Me.IkkatuKeijoTumiLabelEx)
        Me.SonotaGroupBox.Controls.Add(Me.GenGaiTumiLabelEx)
        Me.SonotaGroupBox.Controls.Add(Me.SyobunTumiLabelEx)
        Me.SonotaGroupBox.Controls.Add(Me.SonotaTumiLabelEx)
        Me.SonotaGroupBox.Location = New System.Drawing.Point(12, 144)
        Me.SonotaGroupBox.Name = "SonotaGroupBox"
        Me.SonotaGroupBox.Size = New System.Drawing.Size(398, 162)
        Me.SonotaGroupBox.TabIndex = 77
        Me.SonotaGroupBox.TabStop = False
        Me.SonotaGroupBox.Text = "その他（運搬費～現場環境改善費）"
        '
        'Yen14LabelEx
        '
        Me.Yen14LabelEx.AutoSize = True
        Me.Yen14LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen14LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen14LabelEx.Location = New System.Drawing.Point(366, 19)
        Me.Yen14LabelEx.Name = "Yen14LabelEx"
        Me.Yen14LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen14LabelEx.TabIndex = 94
        Me.Yen14LabelEx.Text = "円"
        '
        'SonotaTumiTextBoxEx
        '
        Me.SonotaTumiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.SonotaTumiTextBoxEx.FieldName = "Other"
        Me.SonotaTumiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SonotaTumiTextBoxEx.Location = New System.Drawing.Point(230, 15)
        Me.SonotaTumiTextBoxEx.Name = "SonotaTumiTextBoxEx"
        Me.SonotaTumiTextBoxEx.Size = New System.Drawing.Size(120, 24)
        Me.SonotaTumiTextBoxEx.TabIndex = 93
        Me.SonotaTumiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelEx9
        '
        Me.LabelEx9.AutoSize = True
        Me.LabelEx9.BackColor = System.Drawing.SystemColors.Control
        Me.LabelEx9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelEx9.Location = New System.Drawing.Point(366, 133)
        Me.LabelEx9.Name = "LabelEx9"
        Me.LabelEx9.Size = New System.Drawing.Size(26, 17)
        Me.LabelEx9.TabIndex = 92
        Me.LabelEx9.Text = "円"
        '
        'LabelEx8
        '
        Me.LabelEx8.AutoSize = True
        Me.LabelEx8.BackColor = System.Drawing.SystemColors.Control
        Me.LabelEx8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelEx8.Location = New System.Drawing.Point(366, 111)
        Me.LabelEx8.Name = "LabelEx8"
        Me.LabelEx8.Size = New System.Drawing.Size(26, 17)
        Me.LabelEx8.TabIndex = 91
        Me.LabelEx8.Text = "円"
        '
        'KeihiGaiTumiTextBoxEx
        '
        Me.KeihiGaiTumiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.KeihiGaiTumiTextBoxEx.FieldName = "Expense2"
        Me.KeihiGaiTumiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KeihiGaiTumiTextBoxEx.Location = New System.Drawing.Point(230, 84)
        Me.KeihiGaiTumiTextBoxEx.Name = "KeihiGaiTumiTextBoxEx"
        Me.KeihiGaiTumiTextBoxEx.Size = New System.Drawing.Size(120, 24)
        Me.KeihiGaiTumiTextBoxEx.TabIndex = 89
        Me.KeihiGaiTumiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelEx7
        '
        Me.LabelEx7.AutoSize = True
        Me.LabelEx7.BackColor = System.Drawing.SystemColors.Control
        Me.LabelEx7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelEx7.Location = New System.Drawing.Point(14, 88)
        Me.LabelEx7.Name = "LabelEx7"
        Me.LabelEx7.Size = New System.Drawing.Size(98, 17)
        Me.LabelEx7.TabIndex = 90
        Me.LabelEx7.Text = "経費対象外"
        '
        'Yen17LabelEx
        '
        Me.Yen17LabelEx.AutoSize = True
        Me.Yen17LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen17LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen17LabelEx.Location = New System.Drawing.Point(366, 88)
        Me.Yen17LabelEx.Name = "Yen17LabelEx"
        Me.Yen17LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen17LabelEx.TabIndex = 88
        Me.Yen17LabelEx.Text = "円"
        '
        'Yen16LabelEx
        '
        Me.Yen16LabelEx.AutoSize = True
        Me.Yen16LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen16LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen16LabelEx.Location = New System.Drawing.Point(366, 65)
        Me.Yen16LabelEx.Name = "Yen16LabelEx"
        Me.Yen16LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen16LabelEx.TabIndex = 87
        Me.Yen16LabelEx.Text = "円"
        '
        'Yen15LabelEx
        '
        Me.Yen15LabelEx.AutoSize = True
        Me.Yen15LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Yen15LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Yen15LabelEx.Location = New System.Drawing.Point(366, 42)
        Me.Yen15LabelEx.Name = "Yen15LabelEx"
        Me.Yen15LabelEx.Size = New System.Drawing.Size(26, 17)
        Me.Yen15LabelEx.TabIndex = 86
        Me.Yen15LabelEx.Text = "円"
        '
        'SikyuTaTumiTextBoxEx
        '
        Me.SikyuTaTumiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.SikyuTaTumiTextBoxEx.FieldName = "Supplies2"
        Me.SikyuTaTumiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SikyuTaTumiTextBoxEx.Location = New System.Drawing.Point(230, 107)
        Me.SikyuTaTumiTextBoxEx.Name = "SikyuTaTumiTextBoxEx"
        Me.SikyuTaTumiTextBoxEx.Size = New System.Drawing.Size(120, 24)
        Me.SikyuTaTumiTextBoxEx.TabIndex = 80
        Me.SikyuTaTumiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SikyuTaTumiLabelEx
        '
        Me.SikyuTaTumiLabelEx.AutoSize = True
        Me.SikyuTaTumiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.SikyuTaTumiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SikyuTaTumiLabelEx.Location = New System.Drawing.Point(14, 111)
        Me.SikyuTaTumiLabelEx.Name = "SikyuTaTumiLabelEx"
        Me.SikyuTaTumiLabelEx.Size = New System.Drawing.Size(80, 17)
        Me.SikyuTaTumiLabelEx.TabIndex = 85
        Me.SikyuTaTumiLabelEx.Text = "支給品費"
        '
        'IkkatuKeijoTumiTextBoxEx
        '
        Me.IkkatuKeijoTumiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.IkkatuKeijoTumiTextBoxEx.FieldName = "LumpSum"
        Me.IkkatuKeijoTumiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.IkkatuKeijoTumiTextBoxEx.Location = New System.Drawing.Point(230, 130)
        Me.IkkatuKeijoTumiTextBoxEx.Name = "IkkatuKeijoTumiTextBoxEx"
        Me.IkkatuKeijoTumiTextBoxEx.Size = New System.Drawing.Size(120, 24)
        Me.IkkatuKeijoTumiTextBoxEx.TabIndex = 79
        Me.IkkatuKeijoTumiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GenGaiTumiTextBoxEx
        '
        Me.GenGaiTumiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.GenGaiTumiTextBoxEx.FieldName = "SiteManagement"
        Me.GenGaiTumiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GenGaiTumiTextBoxEx.Location = New System.Drawing.Point(230, 61)
        Me.GenGaiTumiTextBoxEx.Name = "GenGaiTumiTextBoxEx"
        Me.GenGaiTumiTextBoxEx.Size = New System.Drawing.Size(120, 24)
        Me.GenGaiTumiTextBoxEx.TabIndex = 78
        Me.GenGaiTumiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SyobunTumiTextBoxEx
        '
        Me.SyobunTumiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.SyobunTumiTextBoxEx.FieldName = "disposal"
        Me.SyobunTumiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SyobunTumiTextBoxEx.Location = New System.Drawing.Point(230, 38)
        Me.SyobunTumiTextBoxEx.Name = "SyobunTumiTextBoxEx"
        Me.SyobunTumiTextBoxEx.Size = New System.Drawing.Size(120, 24)
        Me.SyobunTumiTextBoxEx.TabIndex = 77
        Me.SyobunTumiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'IkkatuKeijoTumiLabelEx
        '
        Me.IkkatuKeijoTumiLabelEx.AutoSize = True
        Me.IkkatuKeijoTumiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.IkkatuKeijoTumiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IkkatuKeijoTumiLabelEx.Location = New System.Drawing.Point(14, 134)
        Me.IkkatuKeijoTumiLabelEx.Name = "IkkatuKeijoTumiLabelEx"
        Me.IkkatuKeijoTumiLabelEx.Size = New System.Drawing.Size(116, 17)
        Me.IkkatuKeijoTumiLabelEx.TabIndex = 84
        Me.IkkatuKeijoTumiLabelEx.Text = "一括計上価格"
        '
        'GenGaiTumiLabelEx
        '
        Me.GenGaiTumiLabelEx.AutoSize = True
        Me.GenGaiTumiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.GenGaiTumiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GenGaiTumiLabelEx.Location = New System.Drawing.Point(14, 65)
        Me.GenGaiTumiLabelEx.Name = "GenGaiTumiLabelEx"
        Me.GenGaiTumiLabelEx.Size = New System.Drawing.Size(152, 17)
        Me.GenGaiTumiLabelEx.TabIndex = 83
        Me.GenGaiTumiLabelEx.Text = "現場管理費対象外"
        '
        'SyobunTumiLabelEx
        '
        Me.SyobunTumiLabelEx.AutoSize = True
        Me.SyobunTumiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.SyobunTumiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SyobunTumiLabelEx.Location = New System.Drawing.Point(14, 42)
        Me.SyobunTumiLabelEx.Name = "SyobunTumiLabelEx"
        Me.SyobunTumiLabelEx.Size = New System.Drawing.Size(62, 17)
        Me.SyobunTumiLabelEx.TabIndex = 82
        Me.SyobunTumiLabelEx.Text = "処分費"
        '
        'SonotaTumiLabelEx
        '
        Me.SonotaTumiLabelEx.AutoSize = True
        Me.SonotaTumiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.SonotaTumiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SonotaTumiLabelEx.Location = New System.Drawing.Point(14, 19)
        Me.SonotaTumiLabelEx.Name = "SonotaTumiLabelEx"
        Me.SonotaTumiLabelEx.Size = New System.Drawing.Size(206, 17)
        Me.SonotaTumiLabelEx.TabIndex = 81
        Me.SonotaTumiLabelEx.Text = "運搬費～現場環境改善費"
        '
        'KeihiHoseiGroupBox
        '
        Me.KeihiHoseiGroupBox.Controls.Add(Me.IppanKanriTouTextBoxEx)
        Me.KeihiHoseiGroupBox.Controls.Add(Me.GenbaKanriTouTextBoxEx)
        Me.KeihiHoseiGroupBox.Controls.Add(Me.ImageUpKeiTouTextBoxEx)
        Me.KeihiHoseiGroupBox.Controls.Add(Me.KyotuKasetuTouTextBoxEx)
        Me.KeihiHoseiGroupBox.Controls.Add(Me.IppanKanriKeihiLabelEx)
        Me.KeihiHoseiGroupBox.Controls.Add(Me.GenbaKanriKeihiLabelEx)
        Me.KeihiHoseiGroupBox.Controls.Add(Me.ImageUpKeihiLabelEx)
        Me.KeihiHoseiGroupBox.Controls.Add(Me.KyotuKasetuKeihiLabelEx)
        Me.KeihiHoseiGroupBox.Location = New System.Drawing.Point(745, 519)
        Me.KeihiHoseiGroupBox.Name = "KeihiHoseiGroupBox"
        Me.KeihiHoseiGroupBox.Size = New System.Drawing.Size(288, 137)
        Me.KeihiHoseiGroupBox.TabIndex = 42
        Me.KeihiHoseiGroupBox.TabStop = False
        Me.KeihiHoseiGroupBox.Text = "経費率補正"
        '
        'IppanKanriTouTextBoxEx
        '
        Me.IppanKanriTouTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.IppanKanriTouTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.IppanKanriTouTextBoxEx.Location = New System.Drawing.Point(140, 97)
        Me.IppanKanriTouTextBoxEx.Name = "IppanKanriTouTextBoxEx"
        Me.IppanKanriTouTextBoxEx.Size = New System.Drawing.Size(120, 24)
        Me.IppanKanriTouTextBoxEx.TabIndex = 45
        '
        'GenbaKanriTouTextBoxEx
        '
        Me.GenbaKanriTouTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.GenbaKanriTouTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GenbaKanriTouTextBoxEx.Location = New System.Drawing.Point(140, 73)
        Me.GenbaKanriTouTextBoxEx.Name = "GenbaKanriTouTextBoxEx"
        Me.GenbaKanriTouTextBoxEx.Size = New System.Drawing.Size(120, 24)
        Me.GenbaKanriTouTextBoxEx.TabIndex = 44
        '
        'ImageUpKeiTouTextBoxEx
        '
        Me.ImageUpKeiTouTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.ImageUpKeiTouTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ImageUpKeiTouTextBoxEx.Location = New System.Drawing.Point(140, 49)
        Me.ImageUpKeiTouTextBoxEx.Name = "ImageUpKeiTouTextBoxEx"
        Me.ImageUpKeiTouTextBoxEx.Size = New System.Drawing.Size(120, 24)
        Me.ImageUpKeiTouTextBoxEx.TabIndex = 43
        '
        'KyotuKasetuTouTextBoxEx
        '
        Me.KyotuKasetuTouTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.KyotuKasetuTouTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KyotuKasetuTouTextBoxEx.Location = New System.Drawing.Point(140, 25)
        Me.KyotuKasetuTouTextBoxEx.Name = "KyotuKasetuTouTextBoxEx"
        Me.KyotuKasetuTouTextBoxEx.Size = New System.Drawing.Size(120, 24)
        Me.KyotuKasetuTouTextBoxEx.TabIndex = 42
        '
        'IppanKanriKeihiLabelEx
        '
        Me.IppanKanriKeihiLabelEx.AutoSize = True
        Me.IppanKanriKeihiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.IppanKanriKeihiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.IppanKanriKeihiLabelEx.Location = New System.Drawing.Point(6, 100)
        Me.IppanKanriKeihiLabelEx.Name = "IppanKanriKeihiLabelEx"
        Me.IppanKanriKeihiLabelEx.Size = New System.Drawing.Size(98, 17)
        Me.IppanKanriKeihiLabelEx.TabIndex = 43
        Me.IppanKanriKeihiLabelEx.Text = "一般管理費"
        '
        'GenbaKanriKeihiLabelEx
        '
        Me.GenbaKanriKeihiLabelEx.AutoSize = True
        Me.GenbaKanriKeihiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.GenbaKanriKeihiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GenbaKanriKeihiLabelEx.Location = New System.Drawing.Point(6, 76)
        Me.GenbaKanriKeihiLabelEx.Name = "GenbaKanriKeihiLabelEx"
        Me.GenbaKanriKeihiLabelEx.Size = New System.Drawing.Size(98, 17)
        Me.GenbaKanriKeihiLabelEx.TabIndex = 42
        Me.GenbaKanriKeihiLabelEx.Text = "現場管理費"
        '
        'ImageUpKeihiLabelEx
        '
        Me.ImageUpKeihiLabelEx.AutoSize = True
        Me.ImageUpKeihiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.ImageUpKeihiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ImageUpKeihiLabelEx.Location = New System.Drawing.Point(6, 52)
        Me.ImageUpKeihiLabelEx.Name = "ImageUpKeihiLabelEx"
        Me.ImageUpKeihiLabelEx.Size = New System.Drawing.Size(134, 17)
        Me.ImageUpKeihiLabelEx.TabIndex = 41
        Me.ImageUpKeihiLabelEx.Text = "現場環境改善費"
        '
        'KyotuKasetuKeihiLabelEx
        '
        Me.KyotuKasetuKeihiLabelEx.AutoSize = True
        Me.KyotuKasetuKeihiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KyotuKasetuKeihiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KyotuKasetuKeihiLabelEx.Location = New System.Drawing.Point(6, 28)
        Me.KyotuKasetuKeihiLabelEx.Name = "KyotuKasetuKeihiLabelEx"
        Me.KyotuKasetuKeihiLabelEx.Size = New System.Drawing.Size(98, 17)
        Me.KyotuKasetuKeihiLabelEx.TabIndex = 40
        Me.KyotuKasetuKeihiLabelEx.Text = "共通仮設費"
        '
        'MarumeGroupBox
        '
        Me.MarumeGroupBox.Controls.Add(Me.ZeikomiRadioButtonEx)
        Me.MarumeGroupBox.Controls.Add(Me.KojiRadioButtonEx)
        Me.MarumeGroupBox.Location = New System.Drawing.Point(1057, 519)
        Me.MarumeGroupBox.Name = "MarumeGroupBox"
        Me.MarumeGroupBox.Size = New System.Drawing.Size(195, 78)
        Me.MarumeGroupBox.TabIndex = 57
        Me.MarumeGroupBox.TabStop = False
        Me.MarumeGroupBox.Text = "工事費等丸め方"
        '
        'ZeikomiRadioButtonEx
        '
        Me.ZeikomiRadioButtonEx.AutoSize = True
        Me.ZeikomiRadioButtonEx.BackColor = System.Drawing.SystemColors.Control
        Me.ZeikomiRadioButtonEx.ButtonSelectionColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.ZeikomiRadioButtonEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ZeikomiRadioButtonEx.Location = New System.Drawing.Point(9, 50)
        Me.ZeikomiRadioButtonEx.Name = "ZeikomiRadioButtonEx"
        Me.ZeikomiRadioButtonEx.Size = New System.Drawing.Size(209, 21)
        Me.ZeikomiRadioButtonEx.TabIndex = 48
        Me.ZeikomiRadioButtonEx.TabStop = True
        Me.ZeikomiRadioButtonEx.Text = "消費税込みで千円丸め"
        '
        'KojiRadioButtonEx
        '
        Me.KojiRadioButtonEx.AutoSize = True
        Me.KojiRadioButtonEx.BackColor = System.Drawing.SystemColors.Control
        Me.KojiRadioButtonEx.ButtonSelectionColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.KojiRadioButtonEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KojiRadioButtonEx.Location = New System.Drawing.Point(9, 28)
        Me.KojiRadioButtonEx.Name = "KojiRadioButtonEx"
        Me.KojiRadioButtonEx.Size = New System.Drawing.Size(191, 21)
        Me.KojiRadioButtonEx.TabIndex = 47
        Me.KojiRadioButtonEx.TabStop = True
        Me.KojiRadioButtonEx.Text = "工事価格で千円丸め"
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Controls.Add(Me.CloseButton)
        Me.HeaderPanel.Controls.Add(Me.TyousaButton)
        Me.HeaderPanel.Controls.Add(Me.HyojyunButton)
        Me.HeaderPanel.Controls.Add(Me.ReferenceButton)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderPanel.Location = New System.Drawing.Point(0, 0)
        Me.HeaderPanel.Name = "HeaderPanel"
        Me.HeaderPanel.Size = New System.Drawing.Size(1264, 45)
        Me.HeaderPanel.TabIndex = 58
        '
        'CloseButton
        '
        Me.CloseButton.Image = My.Resources.Resources.close
        Me.CloseButton.Location = New System.Drawing.Point(1127, 3)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(125, 39)
        Me.CloseButton.TabIndex = 6
        Me.CloseButton.Text = "閉じる"
        Me.CloseButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CloseButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'TyousaButton
        '
        Me.TyousaButton.Location = New System.Drawing.Point(862, 3)
        Me.TyousaButton.Name = "TyousaButton"
        Me.TyousaButton.Size = New System.Drawing.Size(125, 39)
        Me.TyousaButton.TabIndex = 5
        Me.TyousaButton.Text = "調査基準価格"
        Me.TyousaButton.UseVisualStyleBackColor = True
        '
        'HyojyunButton
        '
        Me.HyojyunButton.Location = New System.Drawing.Point(724, 3)
        Me.HyojyunButton.Name = "HyojyunButton"
        Me.HyojyunButton.Size = New System.Drawing.Size(125, 39)
        Me.HyojyunButton.TabIndex = 4
        Me.HyojyunButton.Text = "標準値印刷"
        Me.HyojyunButton.UseVisualStyleBackColor = True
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
        'DayOffHenComboBoxEx
        '
        Me.DayOffHenComboBoxEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DayOffHenComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.DayOffHenComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DayOffHenComboBoxEx.FieldName = "shukyu_flag2"
        Me.DayOffHenComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DayOffHenComboBoxEx.FormattingEnabled = True
        Me.DayOffHenComboBoxEx.Location = New System.Drawing.Point(118, 359)
        Me.DayOffHenComboBoxEx.Name = "DayOffHenComboBoxEx"
        Me.DayOffHenComboBoxEx.Size = New System.Drawing.Size(165, 24)
        Me.DayOffHenComboBoxEx.TabIndex = 63
        '
        'DayOffTouComboBoxEx
        '
        Me.DayOffTouComboBoxEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DayOffTouComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.DayOffTouComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DayOffTouComboBoxEx.FieldName = "shukyu_flag"
        Me.DayOffTouComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DayOffTouComboBoxEx.FormattingEnabled = True
        Me.DayOffTouComboBoxEx.Location = New System.Drawing.Point(118, 331)
        Me.DayOffTouComboBoxEx.Name = "DayOffTouComboBoxEx"
        Me.DayOffTouComboBoxEx.Size = New System.Drawing.Size(165, 24)
        Me.DayOffTouComboBoxEx.TabIndex = 62
        '
        'LabelEx3
        '
        Me.LabelEx3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelEx3.AutoSize = True
        Me.LabelEx3.BackColor = System.Drawing.SystemColors.Control
        Me.LabelEx3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelEx3.Location = New System.Drawing.Point(12, 315)
        Me.LabelEx3.Name = "LabelEx3"
        Me.LabelEx3.Size = New System.Drawing.Size(152, 17)
        Me.LabelEx3.TabIndex = 59
        Me.LabelEx3.Text = "週休２日制の補正"
        '
        'Hen1LabelEx
        '
        Me.Hen1LabelEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Hen1LabelEx.AutoSize = True
        Me.Hen1LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Hen1LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Hen1LabelEx.Location = New System.Drawing.Point(61, 363)
        Me.Hen1LabelEx.Name = "Hen1LabelEx"
        Me.Hen1LabelEx.Size = New System.Drawing.Size(44, 17)
        Me.Hen1LabelEx.TabIndex = 61
        Me.Hen1LabelEx.Text = "変更"
        '
        'Tou1LabelEx
        '
        Me.Tou1LabelEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Tou1LabelEx.AutoSize = True
        Me.Tou1LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Tou1LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Tou1LabelEx.Location = New System.Drawing.Point(61, 335)
        Me.Tou1LabelEx.Name = "Tou1LabelEx"
        Me.Tou1LabelEx.Size = New System.Drawing.Size(44, 17)
        Me.Tou1LabelEx.TabIndex = 60
        Me.Tou1LabelEx.Text = "当初"
        '
        'KeihiRituHoseiCheckBoxEx
        '
        Me.KeihiRituHoseiCheckBoxEx.AutoSize = True
        Me.KeihiRituHoseiCheckBoxEx.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.KeihiRituHoseiCheckBoxEx.BackColor = System.Drawing.SystemColors.Control
        Me.KeihiRituHoseiCheckBoxEx.FieldName = "kaijyo_hosei"
        Me.KeihiRituHoseiCheckBoxEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KeihiRituHoseiCheckBoxEx.Location = New System.Drawing.Point(12, 392)
        Me.KeihiRituHoseiCheckBoxEx.MinimumSize = New System.Drawing.Size(13, 13)
        Me.KeihiRituHoseiCheckBoxEx.Name = "KeihiRituHoseiCheckBoxEx"
        Me.KeihiRituHoseiCheckBoxEx.Size = New System.Drawing.Size(138, 17)
        Me.KeihiRituHoseiCheckBoxEx.TabIndex = 64
        Me.KeihiRituHoseiCheckBoxEx.Text = "海上輸送修正あり"
        '
        'TosyoHenkoComboBoxEx
        '
        Me.TosyoHenkoComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.TosyoHenkoComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TosyoHenkoComboBoxEx.FieldName = "kouji_kbn"
        Me.TosyoHenkoComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TosyoHenkoComboBoxEx.FormattingEnabled = True
        Me.TosyoHenkoComboBoxEx.Location = New System.Drawing.Point(634, 91)
        Me.TosyoHenkoComboBoxEx.Name = "TosyoHenkoComboBoxEx"
        Me.TosyoHenkoComboBoxEx.Size = New System.Drawing.Size(75, 24)
        Me.TosyoHenkoComboBoxEx.TabIndex = 65
        Me.TosyoHenkoComboBoxEx.Text = "00:当初"
        '
        'TankaTekiyoTextBoxEx
        '
        Me.TankaTekiyoTextBoxEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TankaTekiyoTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.TankaTekiyoTextBoxEx.DecimalPlacesDigits = 8
        Me.TankaTekiyoTextBoxEx.FieldName = "tan_tek_ymd"
        Me.TankaTekiyoTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TankaTekiyoTextBoxEx.IntegerPartDigits = 3
        Me.TankaTekiyoTextBoxEx.Location = New System.Drawing.Point(118, 510)
        Me.TankaTekiyoTextBoxEx.MaxLength = 8
        Me.TankaTekiyoTextBoxEx.Name = "TankaTekiyoTextBoxEx"
        Me.TankaTekiyoTextBoxEx.Size = New System.Drawing.Size(165, 24)
        Me.TankaTekiyoTextBoxEx.TabIndex = 72
        '
        'EffectDateLabelEx
        '
        Me.EffectDateLabelEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EffectDateLabelEx.AutoSize = True
        Me.EffectDateLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.EffectDateLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.EffectDateLabelEx.Location = New System.Drawing.Point(12, 513)
        Me.EffectDateLabelEx.Name = "EffectDateLabelEx"
        Me.EffectDateLabelEx.Size = New System.Drawing.Size(98, 17)
        Me.EffectDateLabelEx.TabIndex = 71
        Me.EffectDateLabelEx.Text = "単価適用日"
        '
        'ImageUpGroupBox
        '
        Me.ImageUpGroupBox.Controls.Add(Me.AllRadioButtonEx)
        Me.ImageUpGroupBox.Controls.Add(Me.HalfRadioButtonEx)
        Me.ImageUpGroupBox.Location = New System.Drawing.Point(879, 48)
        Me.ImageUpGroupBox.Name = "ImageUpGroupBox"
        Me.ImageUpGroupBox.Size = New System.Drawing.Size(353, 64)
        Me.ImageUpGroupBox.TabIndex = 73
        Me.ImageUpGroupBox.TabStop = False
        Me.ImageUpGroupBox.Text = "水道工事における管材費の現場環境改善費対象額"
        '
        'AllRadioButtonEx
        '
        Me.AllRadioButtonEx.AutoSize = True
        Me.AllRadioButtonEx.BackColor = System.Drawing.SystemColors.Control
        Me.AllRadioButtonEx.ButtonSelectionColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.AllRadioButtonEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AllRadioButtonEx.Location = New System.Drawing.Point(6, 43)
        Me.AllRadioButtonEx.Name = "AllRadioButtonEx"
        Me.AllRadioButtonEx.Size = New System.Drawing.Size(299, 21)
        Me.AllRadioButtonEx.TabIndex = 1
        Me.AllRadioButtonEx.TabStop = True
        Me.AllRadioButtonEx.Text = "現場環境改善費（管材費の全額）"
        '
        'HalfRadioButtonEx
        '
        Me.HalfRadioButtonEx.AutoSize = True
        Me.HalfRadioButtonEx.BackColor = System.Drawing.SystemColors.Control
        Me.HalfRadioButtonEx.ButtonSelectionColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.HalfRadioButtonEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HalfRadioButtonEx.Location = New System.Drawing.Point(6, 19)
        Me.HalfRadioButtonEx.Name = "HalfRadioButtonEx"
        Me.HalfRadioButtonEx.Size = New System.Drawing.Size(299, 21)
        Me.HalfRadioButtonEx.TabIndex = 0
        Me.HalfRadioButtonEx.TabStop = True
        Me.HalfRadioButtonEx.Text = "現場環境改善費（管材費の半分）"
        '
        'PriceRoundUpCheckBoxEx1
        '
        Me.PriceRoundUpCheckBoxEx1.AutoSize = True
        Me.PriceRoundUpCheckBoxEx1.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.PriceRoundUpCheckBoxEx1.BackColor = System.Drawing.SystemColors.Control
        Me.PriceRoundUpCheckBoxEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PriceRoundUpCheckBoxEx1.Location = New System.Drawing.Point(15, 544)
        Me.PriceRoundUpCheckBoxEx1.MinimumSize = New System.Drawing.Size(13, 13)
        Me.PriceRoundUpCheckBoxEx1.Name = "PriceRoundUpCheckBoxEx1"
        Me.PriceRoundUpCheckBoxEx1.Size = New System.Drawing.Size(349, 19)
        Me.PriceRoundUpCheckBoxEx1.TabIndex = 74
        Me.PriceRoundUpCheckBoxEx1.Text = "調査基準価格切上（薩摩川内市発注のみ）"
        '
        'CpcLumpLabelEx
        '
        Me.CpcLumpLabelEx.AutoSize = True
        Me.CpcLumpLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.CpcLumpLabelEx.FieldName = "kouji_basyo"
        Me.CpcLumpLabelEx.Font = New System.Drawing.Font("ＭＳ ゴシック", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CpcLumpLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CpcLumpLabelEx.Location = New System.Drawing.Point(9, 606)
        Me.CpcLumpLabelEx.Name = "CpcLumpLabelEx"
        Me.CpcLumpLabelEx.Size = New System.Drawing.Size(455, 14)
        Me.CpcLumpLabelEx.TabIndex = 76
        Me.CpcLumpLabelEx.Text = "一括計上価格がある場合は特記事項等に記載の補正値を入力して下さい"
        '
        'C0080Form
        '
        Me.ClientSize = New System.Drawing.Size(1264, 681)
        Me.Controls.Add(Me.CpcLumpLabelEx)
        Me.Controls.Add(Me.PriceRoundUpCheckBoxEx1)
        Me.Controls.Add(Me.ImageUpGroupBox)
        Me.Controls.Add(Me.TankaTekiyoTextBoxEx)
        Me.Controls.Add(Me.EffectDateLabelEx)
        Me.Controls.Add(Me.TosyoHenkoComboBoxEx)
        Me.Controls.Add(Me.KeihiRituHoseiCheckBoxEx)
        Me.Controls.Add(Me.DayOffHenComboBoxEx)
        Me.Controls.Add(Me.DayOffTouComboBoxEx)
        Me.Controls.Add(Me.LabelEx3)
        Me.Controls.Add(Me.Hen1LabelEx)
        Me.Controls.Add(Me.Tou1LabelEx)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.MarumeGroupBox)
        Me.Controls.Add(Me.KeihiHoseiGroupBox)
        Me.Controls.Add(Me.KyotuTumiGroupBox)
        Me.Controls.Add(Me.TyokuKojiGroupBox)
        Me.Controls.Add(Me.TyosaKijyunGroupBox)
        Me.Controls.Add(Me.Per2LabelEx)
        Me.Controls.Add(Me.MeterLabelEx)
        Me.Controls.Add(Me.Per1LabelEx)
        Me.Controls.Add(Me.Per0LabelEx)
        Me.Controls.Add(Me.HatKikanComboBoxEx)
        Me.Controls.Add(Me.HosyoHohoComboBoxEx)
        Me.Controls.Add(Me.TikuHoseiComboBoxEx)
        Me.Controls.Add(Me.ImageUpComboBoxEx)
        Me.Controls.Add(Me.KojiSyuComboBoxEx)
        Me.Controls.Add(Me.SyouhiZeiTextBoxEx)
        Me.Controls.Add(Me.YoteiKakakuTextBoxEx)
        Me.Controls.Add(Me.TeityoTakasaTextBoxEx)
        Me.Controls.Add(Me.JikiHoseiTextBoxEx)
        Me.Controls.Add(Me.MaeKinRituTextBoxEx)
        Me.Controls.Add(Me.KojiGenbaTextBoxEx)
        Me.Controls.Add(Me.KojiNameTextBoxEx)
        Me.Controls.Add(Me.KojiNbrTextBoxEx)
        Me.Controls.Add(Me.KojiKbnTextBoxEx)
        Me.Controls.Add(Me.SyouhiZeiLabelEx)
        Me.Controls.Add(Me.YoteiKakakuLabelEx)
        Me.Controls.Add(Me.HatKikanLabelEx)
        Me.Controls.Add(Me.HosyoHohoLabelEx)
        Me.Controls.Add(Me.TikuHoseiLabelEx)
        Me.Controls.Add(Me.TeityoTakasaLabelEx)
        Me.Controls.Add(Me.JikiHoseiLabelEx)
        Me.Controls.Add(Me.ImageUpLabelEx)
        Me.Controls.Add(Me.MaeKinRituLabelEx)
        Me.Controls.Add(Me.KojiSyuLabelEx)
        Me.Controls.Add(Me.KojiGenbaLabelEx)
        Me.Controls.Add(Me.KojiNameLabelEx)
        Me.Controls.Add(Me.KojiNbrLabelEx)
        Me.Controls.Add(Me.KojiKbnLabelEx)
        Me.Name = "C0080Form"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Evdadex - [ 工事費逆計算 ]"
        Me.Controls.SetChildIndex(Me.KojiKbnLabelEx, 0)
        Me.Controls.SetChildIndex(Me.KojiNbrLabelEx, 0)
        Me.Controls.SetChildIndex(Me.KojiNameLabelEx, 0)
        Me.Controls.SetChildIndex(Me.KojiGenbaLabelEx, 0)
        Me.Controls.SetChildIndex(Me.KojiSyuLabelEx, 0)
        Me.Controls.SetChildIndex(Me.MaeKinRituLabelEx, 0)
        Me.Controls.SetChildIndex(Me.ImageUpLabelEx, 0)
        Me.Controls.SetChildIndex(Me.JikiHoseiLabelEx, 0)
        Me.Controls.SetChildIndex(Me.TeityoTakasaLabelEx, 0)
        Me.Controls.SetChildIndex(Me.TikuHoseiLabelEx, 0)
        Me.Controls.SetChildIndex(Me.HosyoHohoLabelEx, 0)
        Me.Controls.SetChildIndex(Me.HatKikanLabelEx, 0)
        Me.Controls.SetChildIndex(Me.YoteiKakakuLabelEx, 0)
        Me.Controls.SetChildIndex(Me.SyouhiZeiLabelEx, 0)
        Me.Controls.SetChildIndex(Me.KojiKbnTextBoxEx, 0)
        Me.Controls.SetChildIndex(Me.KojiNbrTextBoxEx, 0)
        Me.Controls.SetChildIndex(Me.KojiNameTextBoxEx, 0)
        Me.Controls.SetChildIndex(Me.KojiGenbaTextBoxEx, 0)
        Me.Controls.SetChildIndex(Me.MaeKinRituTextBoxEx, 0)
        Me.Controls.SetChildIndex(Me.JikiHoseiTextBoxEx, 0)
        Me.Controls.SetChildIndex(Me.TeityoTakasaTextBoxEx, 0)
        Me.Controls.SetChildIndex(Me.YoteiKakakuTextBoxEx, 0)
        Me.Controls.SetChildIndex(Me.SyouhiZeiTextBoxEx, 0)
        Me.Controls.SetChildIndex(Me.KojiSyuComboBoxEx, 0)
        Me.Controls.SetChildIndex(Me.ImageUpComboBoxEx, 0)
        Me.Controls.SetChildIndex(Me.TikuHoseiComboBoxEx, 0)
        Me.Controls.SetChildIndex(Me.HosyoHohoComboBoxEx, 0)
        Me.Controls.SetChildIndex(Me.HatKikanComboBoxEx, 0)
        Me.Controls.SetChildIndex(Me.Per0LabelEx, 0)
        Me.Controls.SetChildIndex(Me.Per1LabelEx, 0)
        Me.Controls.SetChildIndex(Me.MeterLabelEx, 0)
        Me.Controls.SetChildIndex(Me.Per2LabelEx, 0)
        Me.Controls.SetChildIndex(Me.TyosaKijyunGroupBox, 0)
        Me.Controls.SetChildIndex(Me.TyokuKojiGroupBox, 0)
        Me.Controls.SetChildIndex(Me.KyotuTumiGroupBox, 0)
        Me.Controls.SetChildIndex(Me.KeihiHoseiGroupBox, 0)
        Me.Controls.SetChildIndex(Me.MarumeGroupBox, 0)
        Me.Controls.SetChildIndex(Me.HeaderPanel, 0)
        Me.Controls.SetChildIndex(Me.Tou1LabelEx, 0)
        Me.Controls.SetChildIndex(Me.Hen1LabelEx, 0)
        Me.Controls.SetChildIndex(Me.LabelEx3, 0)
        Me.Controls.SetChildIndex(Me.DayOffTouComboBoxEx, 0)
        Me.Controls.SetChildIndex(Me.DayOffHenComboBoxEx, 0)
        Me.Controls.SetChildIndex(Me.KeihiRituHoseiCheckBoxEx, 0)
        Me.Controls.SetChildIndex(Me.TosyoHenkoComboBoxEx, 0)
        Me.Controls.SetChildIndex(Me.EffectDateLabelEx, 0)
        Me.Controls.SetChildIndex(Me.TankaTekiyoTextBoxEx, 0)
        Me.Controls.SetChildIndex(Me.ImageUpGroupBox, 0)
        Me.Controls.SetChildIndex(Me.PriceRoundUpCheckBoxEx1, 0)
        Me.Controls.SetChildIndex(Me.CpcLumpLabelEx, 0)
        Me.TyosaKijyunGroupBox.ResumeLayout(False)
        Me.TyosaKijyunGroupBox.PerformLayout()
        Me.TyokuKojiGroupBox.ResumeLayout(False)
        Me.TyokuKojiGroupBox.PerformLayout()
        Me.KyotuTumiGroupBox.ResumeLayout(False)
        Me.JigyoSonGroupBox.ResumeLayout(False)
        Me.JigyoSonGroupBox.PerformLayout()
        Me.SonotaGroupBox.ResumeLayout(False)
        Me.SonotaGroupBox.PerformLayout()
        Me.KeihiHoseiGroupBox.ResumeLayout(False)
        Me.KeihiHoseiGroupBox.PerformLayout()
        Me.MarumeGroupBox.ResumeLayout(False)
        Me.MarumeGroupBox.PerformLayout()
        Me.HeaderPanel.ResumeLayout(False)
        Me.ImageUpGroupBox.ResumeLayout(False)
        Me.ImageUpGroupBox.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
