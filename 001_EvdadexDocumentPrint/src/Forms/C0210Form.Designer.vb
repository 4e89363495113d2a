Namespace Forms
Partial Class C0210Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        MeisaiTabControl = New TabControl()
        HyodaiTabPage = New TabPage()
        HasuCheckBoxEx1 = New Tortalix.Standard.Controls.CheckBoxEx()
        KakakuKankoTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        TankaTekiyoTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        DayOffHenComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        DayOffTouComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        LabelEx3 = New Tortalix.Standard.Controls.LabelEx()
        ImageUpGroupBox = New GroupBox()
        HalfRadioButtonEx = New Tortalix.Standard.Controls.RadioButtonEx()
        AllRadioButtonEx = New Tortalix.Standard.Controls.RadioButtonEx()
        LabelEx2 = New Tortalix.Standard.Controls.LabelEx()
        KetaLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        TikuLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        PrintDetailGroupBox = New GroupBox()
        OutputTraderNameCheckBoxEx = New Tortalix.Standard.Controls.CheckBoxEx()
        DelAtena1 = New Button()
        DelAtena0 = New Button()
        MarumeGroupBox = New GroupBox()
        KojiMarumeRadioButtonEx = New Tortalix.Standard.Controls.RadioButtonEx()
        ZaiMarumeRadioButtonEx = New Tortalix.Standard.Controls.RadioButtonEx()
        DateTimePickerEx1 = New Tortalix.Standard.Controls.DateTimePickerEx()
        DairiNameTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        DaihyoNameTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        DaihyoKatagakiComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        GyoAddressTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        RangaiCheckBoxEx = New Tortalix.Standard.Controls.CheckBoxEx()
        GyoNameTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        KeisyoComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        Atena1ComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        Atena0ComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        HyoujiLevelComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        HyoujiLevelLabelEx = New Tortalix.Standard.Controls.LabelEx()
        HirituTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        HirituLabelEx = New Tortalix.Standard.Controls.LabelEx()
        DairiNameLabelEx = New Tortalix.Standard.Controls.LabelEx()
        DaihyoNameLabelEx = New Tortalix.Standard.Controls.LabelEx()
        GyoAddressLabelEx = New Tortalix.Standard.Controls.LabelEx()
        GyoNameLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Atena1LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Atena0LabelEx = New Tortalix.Standard.Controls.LabelEx()
        NyusatuYmdLabelEx = New Tortalix.Standard.Controls.LabelEx()
        KoujiKakakuHenTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        KojiKakakuTouTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        KojiKakakuLabelEx = New Tortalix.Standard.Controls.LabelEx()
        IppanKanriHenTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        IppanKanriTouTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        IppanKanriLabelEx = New Tortalix.Standard.Controls.LabelEx()
        GenbaKanriHenTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        GenbaKanriTouTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        GenbaKanriLabelEx = New Tortalix.Standard.Controls.LabelEx()
        ImageUpKeiHenTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        ImageUpKeiTouTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        ImageUpKeiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        KyotuKasetuHenTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        KyotuKasetuTouTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        KyotuKasetuLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Hen1LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Tou1LabelEx = New Tortalix.Standard.Controls.LabelEx()
        KeihiRituHoseiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        KojiDataGridViewEx = New Tortalix.Standard.Controls.DataGridViewEx()
        KojiNbrColumn = New DataGridViewTextBoxColumn()
        KoujiNameColumn = New DataGridViewTextBoxColumn()
        KosyuLevelComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        KosyuLevelLabelEx = New Tortalix.Standard.Controls.LabelEx()
        KosyuSuComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        KosyuSuLabelEx = New Tortalix.Standard.Controls.LabelEx()
        KeihiRituHoseiCheckBoxEx = New Tortalix.Standard.Controls.CheckBoxEx()
        LabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        KeihiRituTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        KeihiRituLabelEx = New Tortalix.Standard.Controls.LabelEx()
        KetaLabelEx = New Tortalix.Standard.Controls.LabelEx()
        TikuHoseiComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        TikuHoseiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        ImageUpComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        ImageUpLabelEx = New Tortalix.Standard.Controls.LabelEx()
        HosyoHohoComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        HosyoHohoLabelEx = New Tortalix.Standard.Controls.LabelEx()
        KiriageCheckBoxEx = New Tortalix.Standard.Controls.CheckBoxEx()
        MeterLabelEx = New Tortalix.Standard.Controls.LabelEx()
        TeityoTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        TeityoLabelEx = New Tortalix.Standard.Controls.LabelEx()
        JikiHoseiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Per2LabelEx = New Tortalix.Standard.Controls.LabelEx()
        JikiHoseiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Per1LabelEx = New Tortalix.Standard.Controls.LabelEx()
        MaeKinRituTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        MaeKinRituLabelEx = New Tortalix.Standard.Controls.LabelEx()
        HatKikanComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        HatKikanLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Per0LabelEx = New Tortalix.Standard.Controls.LabelEx()
        SyohiZeiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        SyohiZeiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        EffectDateLabelEx = New Tortalix.Standard.Controls.LabelEx()
        TosyoHenkoComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        KojiGenbaTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        KojiNameTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        KojiNbrTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        KojiGenbaLabelEx = New Tortalix.Standard.Controls.LabelEx()
        KojiNameLabelEx = New Tortalix.Standard.Controls.LabelEx()
        KojiNbrLabelEx = New Tortalix.Standard.Controls.LabelEx()
        KosyuComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        KosyuLabelEx = New Tortalix.Standard.Controls.LabelEx()
        TikuLabelEx = New Tortalix.Standard.Controls.LabelEx()
        UtiwakeTabPage = New TabPage()
        UtiwakeDataGridViewEx = New Tortalix.Standard.Controls.DataGridViewEx()
        NoColumn = New DataGridViewTextBoxColumn()
        BL1Column = New DataGridViewTextBoxColumn()
        NameColumn = New DataGridViewTextBoxColumn()
        PriceColumn = New DataGridViewTextBoxColumn()
        ID = New DataGridViewTextBoxColumn()
        DispFlag = New DataGridViewTextBoxColumn()
        UNDO = New DataGridViewTextBoxColumn()
        ContextMenuStrip1 = New ContextMenuStrip(components)
        UndoToolStripMenuItem = New ToolStripMenuItem()
        InsertRowToolStripMenuItem = New ToolStripMenuItem()
        DeleteRowToolStripMenuItem = New ToolStripMenuItem()
        CopyToolStripMenuItem = New ToolStripMenuItem()
        PastedToolStripMenuItem = New ToolStripMenuItem()
        PastLineToolStripMenuItem = New ToolStripMenuItem()
        LevelUpToolStripMenuItem = New ToolStripMenuItem()
        LevelDownToolStripMenuItem = New ToolStripMenuItem()
        DeleteToolStripMenuItem1 = New ToolStripMenuItem()
        KyotuTumiGroupBox = New GroupBox()
        OtherGroupBox = New GroupBox()
        Yen36LabelEx = New Tortalix.Standard.Controls.LabelEx()
        OtherGenKaizenTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        OtherGenKaizenLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Yen39LabelEx = New Tortalix.Standard.Controls.LabelEx()
        OtherEizenTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Yen33LabelEx = New Tortalix.Standard.Controls.LabelEx()
        OtherGijyutuTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Yen38LabelEx = New Tortalix.Standard.Controls.LabelEx()
        OtherEkimuTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Yen32LabelEx = New Tortalix.Standard.Controls.LabelEx()
        OtherAnzenTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Yen37LabelEx = New Tortalix.Standard.Controls.LabelEx()
        OtherJyunbiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Yen31LabelEx = New Tortalix.Standard.Controls.LabelEx()
        OtherUnpanTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        OtherEizenLabelEx = New Tortalix.Standard.Controls.LabelEx()
        OtherEkimuLabelEx = New Tortalix.Standard.Controls.LabelEx()
        OtherJyunbiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        OtherGijyutuLabelEx = New Tortalix.Standard.Controls.LabelEx()
        OtherAnzenLabelEx = New Tortalix.Standard.Controls.LabelEx()
        OtherUnpanLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Yen40LabelEx = New Tortalix.Standard.Controls.LabelEx()
        OtherKeihiGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        OtherKeihiGaiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Yen34LabelEx = New Tortalix.Standard.Controls.LabelEx()
        OtherSyobunTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        OtherSyobunLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Yen35LabelEx = New Tortalix.Standard.Controls.LabelEx()
        OtherGenGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        OtherGenGaiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Yen42LabelEx = New Tortalix.Standard.Controls.LabelEx()
        OtherIkkatuKeijoTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        OtherIkkatuKeijoLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Yen41LabelEx = New Tortalix.Standard.Controls.LabelEx()
        OtherSikyuTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        OtherSikyuLabelEx = New Tortalix.Standard.Controls.LabelEx()
        SonbouSisetuGroupBox = New GroupBox()
        Yen24LabelEx = New Tortalix.Standard.Controls.LabelEx()
        JigyoSikyuSonTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        JigyoSikyuSonLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Yen23LabelEx = New Tortalix.Standard.Controls.LabelEx()
        JigyoKeihiGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        JigyoKeihiGaiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Yen22LabelEx = New Tortalix.Standard.Controls.LabelEx()
        JigyoGenGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        JigyoGenGaiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Yen21LabelEx = New Tortalix.Standard.Controls.LabelEx()
        JigyoSonBouTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        JigyoSonBouLabelEx = New Tortalix.Standard.Controls.LabelEx()
        TyokuKojiGroupBox = New GroupBox()
        LabelEx11 = New Tortalix.Standard.Controls.LabelEx()
        Yen8LabelEx = New Tortalix.Standard.Controls.LabelEx()
        TyokuSikyuTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        TyokuSikyuLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Yen5LabelEx = New Tortalix.Standard.Controls.LabelEx()
        TyokuGenIppanGaiLabelExTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        TyokuGenIppanGaiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        TyokuMusyoTaiyoKikaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        TyokuMusyoTaiyoKikaiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        TyokuAllTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        TyokuAllCLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Yen10LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Yen9LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Yen7LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Yen6LabelEx = New Tortalix.Standard.Controls.LabelEx()
        TyokunSikyuHikariTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        TyokuSikyuKetaTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        TyokuKanzaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        TyokunSikyuHikariLabelEx = New Tortalix.Standard.Controls.LabelEx()
        TyokuSikyuKetaLabelEx = New Tortalix.Standard.Controls.LabelEx()
        TyokuKanzaiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        TyokuKeihiGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        TyokuKeihiGaiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Yen4LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Yen3LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Yen2LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Yen1LabelEx = New Tortalix.Standard.Controls.LabelEx()
        TyokuKyotuGenGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        TyokuSyobunTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        TyokuKyotuKaGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        TyokuKyotuGenGaiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        TyokuSyobunLabelEx = New Tortalix.Standard.Controls.LabelEx()
        TyokuKyotuKaGaiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        KosyuDataGridViewEx = New Tortalix.Standard.Controls.DataGridViewEx()
        CodeColumn = New DataGridViewTextBoxColumn()
        KosyuNameColumn = New DataGridViewTextBoxColumn()
        HeaderPanel = New Panel()
        ReferenceButton = New Button()
        CloseButton = New Button()
        PrintButton = New Button()
        DelButton = New Button()
        SaveButton = New Button()
        RefButton = New Button()
        NewButton = New Button()
        MeisaiTabControl.SuspendLayout()
        HyodaiTabPage.SuspendLayout()
        ImageUpGroupBox.SuspendLayout()
        PrintDetailGroupBox.SuspendLayout()
        MarumeGroupBox.SuspendLayout()
        CType(KojiDataGridViewEx, ComponentModel.ISupportInitialize).BeginInit()
        UtiwakeTabPage.SuspendLayout()
        CType(UtiwakeDataGridViewEx, ComponentModel.ISupportInitialize).BeginInit()
        ContextMenuStrip1.SuspendLayout()
        KyotuTumiGroupBox.SuspendLayout()
        OtherGroupBox.SuspendLayout()
        SonbouSisetuGroupBox.SuspendLayout()
        TyokuKojiGroupBox.SuspendLayout()
        CType(KosyuDataGridViewEx, ComponentModel.ISupportInitialize).BeginInit()
        HeaderPanel.SuspendLayout()
        SuspendLayout()
        ' 
        ' MeisaiTabControl
        ' 
        MeisaiTabControl.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        MeisaiTabControl.Controls.Add(HyodaiTabPage)
        MeisaiTabControl.Controls.Add(UtiwakeTabPage)
        MeisaiTabControl.Location = New Point(12, 50)
        MeisaiTabControl.Name = "MeisaiTabControl"
        MeisaiTabControl.SelectedIndex = 0
        MeisaiTabControl.Size = New Size(1240, 606)
        MeisaiTabControl.TabIndex = 0
        ' 
        ' HyodaiTabPage
        ' 
        HyodaiTabPage.Controls.Add(HasuCheckBoxEx1)
        HyodaiTabPage.Controls.Add(KakakuKankoTextBoxEx)
        HyodaiTabPage.Controls.Add(TankaTekiyoTextBoxEx)
        HyodaiTabPage.Controls.Add(DayOffHenComboBoxEx)
        HyodaiTabPage.Controls.Add(DayOffTouComboBoxEx)
        HyodaiTabPage.Controls.Add(LabelEx3)
        HyodaiTabPage.Controls.Add(ImageUpGroupBox)
        HyodaiTabPage.Controls.Add(LabelEx2)
        HyodaiTabPage.Controls.Add(KetaLabelEx1)
        HyodaiTabPage.Controls.Add(TikuLabelEx1)
        HyodaiTabPage.Controls.Add(PrintDetailGroupBox)
        HyodaiTabPage.Controls.Add(KoujiKakakuHenTextBoxEx)
        HyodaiTabPage.Controls.Add(KojiKakakuTouTextBoxEx)
        HyodaiTabPage.Controls.Add(KojiKakakuLabelEx)
        HyodaiTabPage.Controls.Add(IppanKanriHenTextBoxEx)
        HyodaiTabPage.Controls.Add(IppanKanriTouTextBoxEx)
        HyodaiTabPage.Controls.Add(IppanKanriLabelEx)
        HyodaiTabPage.Controls.Add(GenbaKanriHenTextBoxEx)
        HyodaiTabPage.Controls.Add(GenbaKanriTouTextBoxEx)
        HyodaiTabPage.Controls.Add(GenbaKanriLabelEx)
        HyodaiTabPage.Controls.Add(ImageUpKeiHenTextBoxEx)
        HyodaiTabPage.Controls.Add(ImageUpKeiTouTextBoxEx)
        HyodaiTabPage.Controls.Add(ImageUpKeiLabelEx)
        HyodaiTabPage.Controls.Add(KyotuKasetuHenTextBoxEx)
        HyodaiTabPage.Controls.Add(KyotuKasetuTouTextBoxEx)
        HyodaiTabPage.Controls.Add(KyotuKasetuLabelEx)
        HyodaiTabPage.Controls.Add(Hen1LabelEx)
        HyodaiTabPage.Controls.Add(Tou1LabelEx)
        HyodaiTabPage.Controls.Add(KeihiRituHoseiLabelEx)
        HyodaiTabPage.Controls.Add(KojiDataGridViewEx)
        HyodaiTabPage.Controls.Add(KosyuLevelComboBoxEx)
        HyodaiTabPage.Controls.Add(KosyuLevelLabelEx)
        HyodaiTabPage.Controls.Add(KosyuSuComboBoxEx)
        HyodaiTabPage.Controls.Add(KosyuSuLabelEx)
        HyodaiTabPage.Controls.Add(KeihiRituHoseiCheckBoxEx)
        HyodaiTabPage.Controls.Add(LabelEx1)
        HyodaiTabPage.Controls.Add(KeihiRituTextBoxEx)
        HyodaiTabPage.Controls.Add(KeihiRituLabelEx)
        HyodaiTabPage.Controls.Add(KetaLabelEx)
        HyodaiTabPage.Controls.Add(TikuHoseiComboBoxEx)
        HyodaiTabPage.Controls.Add(TikuHoseiLabelEx)
        HyodaiTabPage.Controls.Add(ImageUpComboBoxEx)
        HyodaiTabPage.Controls.Add(ImageUpLabelEx)
        HyodaiTabPage.Controls.Add(HosyoHohoComboBoxEx)
        HyodaiTabPage.Controls.Add(HosyoHohoLabelEx)
        HyodaiTabPage.Controls.Add(KiriageCheckBoxEx)
        HyodaiTabPage.Controls.Add(MeterLabelEx)
        HyodaiTabPage.Controls.Add(TeityoTextBoxEx)
        HyodaiTabPage.Controls.Add(TeityoLabelEx)
        HyodaiTabPage.Controls.Add(JikiHoseiTextBoxEx)
        HyodaiTabPage.Controls.Add(Per2LabelEx)
        HyodaiTabPage.Controls.Add(JikiHoseiLabelEx)
        HyodaiTabPage.Controls.Add(Per1LabelEx)
        HyodaiTabPage.Controls.Add(MaeKinRituTextBoxEx)
        HyodaiTabPage.Controls.Add(MaeKinRituLabelEx)
        HyodaiTabPage.Controls.Add(HatKikanComboBoxEx)
        HyodaiTabPage.Controls.Add(HatKikanLabelEx)
        HyodaiTabPage.Controls.Add(Per0LabelEx)
        HyodaiTabPage.Controls.Add(SyohiZeiTextBoxEx)
        HyodaiTabPage.Controls.Add(SyohiZeiLabelEx)
        HyodaiTabPage.Controls.Add(EffectDateLabelEx)
        HyodaiTabPage.Controls.Add(TosyoHenkoComboBoxEx)
        HyodaiTabPage.Controls.Add(KojiGenbaTextBoxEx)
        HyodaiTabPage.Controls.Add(KojiNameTextBoxEx)
        HyodaiTabPage.Controls.Add(KojiNbrTextBoxEx)
        HyodaiTabPage.Controls.Add(KojiGenbaLabelEx)
        HyodaiTabPage.Controls.Add(KojiNameLabelEx)
        HyodaiTabPage.Controls.Add(KojiNbrLabelEx)
        HyodaiTabPage.Controls.Add(KosyuComboBoxEx)
        HyodaiTabPage.Controls.Add(KosyuLabelEx)
        HyodaiTabPage.Controls.Add(TikuLabelEx)
        HyodaiTabPage.Location = New Point(4, 26)
        HyodaiTabPage.Name = "HyodaiTabPage"
        HyodaiTabPage.Padding = New Padding(3)
        HyodaiTabPage.Size = New Size(1232, 576)
        HyodaiTabPage.TabIndex = 0
        HyodaiTabPage.Text = "工事表題"
        HyodaiTabPage.UseVisualStyleBackColor = True
        ' 
        ' HasuCheckBoxEx1
        ' 
        HasuCheckBoxEx1.AutoSize = True
        HasuCheckBoxEx1.AutoValidate = AutoValidate.EnablePreventFocusChange
        HasuCheckBoxEx1.BackColor = SystemColors.Control
        HasuCheckBoxEx1.Checked = True
        HasuCheckBoxEx1.CheckState = CheckState.Checked
        HasuCheckBoxEx1.ForeColor = SystemColors.ControlText
        HasuCheckBoxEx1.Location = New Point(390, 230)
        HasuCheckBoxEx1.MinimumSize = New Size(13, 13)
        HasuCheckBoxEx1.Name = "HasuCheckBoxEx1"
        HasuCheckBoxEx1.Size = New Size(166, 17)
        HasuCheckBoxEx1.TabIndex = 73
        HasuCheckBoxEx1.Text = "工種の端数調整をする"
        ' 
        ' KakakuKankoTextBoxEx
        ' 
        KakakuKankoTextBoxEx.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        KakakuKankoTextBoxEx.BackColor = SystemColors.Window
        KakakuKankoTextBoxEx.DecimalPlacesDigits = 8
        KakakuKankoTextBoxEx.FieldName = "tan_tek_ymd2"
        KakakuKankoTextBoxEx.ForeColor = SystemColors.WindowText
        KakakuKankoTextBoxEx.IntegerPartDigits = 3
        KakakuKankoTextBoxEx.Location = New Point(908, 33)
        KakakuKankoTextBoxEx.MaxLength = 8
        KakakuKankoTextBoxEx.Name = "KakakuKankoTextBoxEx"
        KakakuKankoTextBoxEx.Size = New Size(211, 24)
        KakakuKankoTextBoxEx.TabIndex = 71
        ' 
        ' TankaTekiyoTextBoxEx
        ' 
        TankaTekiyoTextBoxEx.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        TankaTekiyoTextBoxEx.BackColor = SystemColors.Window
        TankaTekiyoTextBoxEx.DecimalPlacesDigits = 8
        TankaTekiyoTextBoxEx.FieldName = "tan_tek_ymd"
        TankaTekiyoTextBoxEx.ForeColor = SystemColors.WindowText
        TankaTekiyoTextBoxEx.IntegerPartDigits = 3
        TankaTekiyoTextBoxEx.Location = New Point(908, 8)
        TankaTekiyoTextBoxEx.MaxLength = 8
        TankaTekiyoTextBoxEx.Name = "TankaTekiyoTextBoxEx"
        TankaTekiyoTextBoxEx.Size = New Size(211, 24)
        TankaTekiyoTextBoxEx.TabIndex = 70
        ' 
        ' DayOffHenComboBoxEx
        ' 
        DayOffHenComboBoxEx.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        DayOffHenComboBoxEx.BackColor = SystemColors.Window
        DayOffHenComboBoxEx.DropDownStyle = ComboBoxStyle.DropDownList
        DayOffHenComboBoxEx.FieldName = "shukyu_flag2"
        DayOffHenComboBoxEx.ForeColor = SystemColors.WindowText
        DayOffHenComboBoxEx.FormattingEnabled = True
        DayOffHenComboBoxEx.Location = New Point(1058, 178)
        DayOffHenComboBoxEx.Name = "DayOffHenComboBoxEx"
        DayOffHenComboBoxEx.Size = New Size(144, 24)
        DayOffHenComboBoxEx.TabIndex = 52
        ' 
        ' DayOffTouComboBoxEx
        ' 
        DayOffTouComboBoxEx.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        DayOffTouComboBoxEx.BackColor = SystemColors.Window
        DayOffTouComboBoxEx.DropDownStyle = ComboBoxStyle.DropDownList
        DayOffTouComboBoxEx.FieldName = "shukyu_flag"
        DayOffTouComboBoxEx.ForeColor = SystemColors.WindowText
        DayOffTouComboBoxEx.FormattingEnabled = True
        DayOffTouComboBoxEx.Location = New Point(907, 178)
        DayOffTouComboBoxEx.Name = "DayOffTouComboBoxEx"
        DayOffTouComboBoxEx.Size = New Size(144, 24)
        DayOffTouComboBoxEx.TabIndex = 51
        ' 
        ' LabelEx3
        ' 
        LabelEx3.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        LabelEx3.AutoSize = True
        LabelEx3.BackColor = SystemColors.Control
        LabelEx3.ForeColor = SystemColors.ControlText
        LabelEx3.Location = New Point(780, 181)
        LabelEx3.Name = "LabelEx3"
        LabelEx3.Size = New Size(152, 17)
        LabelEx3.TabIndex = 48
        LabelEx3.Text = "週休２日制の補正"
        ' 
        ' ImageUpGroupBox
        ' 
        ImageUpGroupBox.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        ImageUpGroupBox.Controls.Add(HalfRadioButtonEx)
        ImageUpGroupBox.Controls.Add(AllRadioButtonEx)
        ImageUpGroupBox.Location = New Point(377, 263)
        ImageUpGroupBox.Name = "ImageUpGroupBox"
        ImageUpGroupBox.Size = New Size(402, 70)
        ImageUpGroupBox.TabIndex = 34
        ImageUpGroupBox.TabStop = False
        ImageUpGroupBox.Text = "水道工事における管材費の現場環境改善費対象額"
        ImageUpGroupBox.Visible = False
        ' 
        ' HalfRadioButtonEx
        ' 
        HalfRadioButtonEx.AutoSize = True
        HalfRadioButtonEx.BackColor = SystemColors.Control
        HalfRadioButtonEx.ButtonSelectionColor = SystemColors.GradientInactiveCaption
        HalfRadioButtonEx.ForeColor = SystemColors.ControlText
        HalfRadioButtonEx.Location = New Point(50, 19)
        HalfRadioButtonEx.Name = "HalfRadioButtonEx"
        HalfRadioButtonEx.Size = New Size(281, 21)
        HalfRadioButtonEx.TabIndex = 0
        HalfRadioButtonEx.TabStop = True
        HalfRadioButtonEx.Text = "現場環境改善費(管材費の半分)"
        HalfRadioButtonEx.TextImageRelation = TextImageRelation.ImageBeforeText
        ' 
        ' AllRadioButtonEx
        ' 
        AllRadioButtonEx.AutoSize = True
        AllRadioButtonEx.BackColor = SystemColors.Control
        AllRadioButtonEx.ButtonSelectionColor = SystemColors.GradientInactiveCaption
        AllRadioButtonEx.ForeColor = SystemColors.ControlText
        AllRadioButtonEx.Location = New Point(50, 37)
        AllRadioButtonEx.Name = "AllRadioButtonEx"
        AllRadioButtonEx.Size = New Size(407, 21)
        AllRadioButtonEx.TabIndex = 1
        AllRadioButtonEx.TabStop = True
        AllRadioButtonEx.Text = "現場環境改善費(管材費の全額)サンプル市のみ"
        AllRadioButtonEx.TextImageRelation = TextImageRelation.ImageBeforeText
        ' 
        ' LabelEx2
        ' 
        LabelEx2.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        LabelEx2.AutoSize = True
        LabelEx2.BackColor = SystemColors.Control
        LabelEx2.ForeColor = SystemColors.ControlText
        LabelEx2.Location = New Point(822, 36)
        LabelEx2.Name = "LabelEx2"
        LabelEx2.Size = New Size(98, 17)
        LabelEx2.TabIndex = 37
        LabelEx2.Text = "価格刊行物"
        ' 
        ' KetaLabelEx1
        ' 
        KetaLabelEx1.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        KetaLabelEx1.AutoSize = True
        KetaLabelEx1.BackColor = SystemColors.Control
        KetaLabelEx1.FieldName = "kurai_name"
        KetaLabelEx1.ForeColor = SystemColors.ControlText
        KetaLabelEx1.Location = New Point(905, 141)
        KetaLabelEx1.Name = "KetaLabelEx1"
        KetaLabelEx1.Size = New Size(44, 17)
        KetaLabelEx1.TabIndex = 47
        KetaLabelEx1.Text = "２位"
        ' 
        ' TikuLabelEx1
        ' 
        TikuLabelEx1.AutoSize = True
        TikuLabelEx1.BackColor = SystemColors.Control
        TikuLabelEx1.FieldName = "tiku_name"
        TikuLabelEx1.ForeColor = SystemColors.ControlText
        TikuLabelEx1.Location = New Point(90, 10)
        TikuLabelEx1.Name = "TikuLabelEx1"
        TikuLabelEx1.Size = New Size(0, 17)
        TikuLabelEx1.TabIndex = 6
        ' 
        ' PrintDetailGroupBox
        ' 
        PrintDetailGroupBox.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        PrintDetailGroupBox.Controls.Add(OutputTraderNameCheckBoxEx)
        PrintDetailGroupBox.Controls.Add(DelAtena1)
        PrintDetailGroupBox.Controls.Add(DelAtena0)
        PrintDetailGroupBox.Controls.Add(MarumeGroupBox)
        PrintDetailGroupBox.Controls.Add(DateTimePickerEx1)
        PrintDetailGroupBox.Controls.Add(DairiNameTextBoxEx)
        PrintDetailGroupBox.Controls.Add(DaihyoNameTextBoxEx)
        PrintDetailGroupBox.Controls.Add(DaihyoKatagakiComboBoxEx)
        PrintDetailGroupBox.Controls.Add(GyoAddressTextBoxEx)
        PrintDetailGroupBox.Controls.Add(RangaiCheckBoxEx)
        PrintDetailGroupBox.Controls.Add(GyoNameTextBoxEx)
        PrintDetailGroupBox.Controls.Add(KeisyoComboBoxEx)
        PrintDetailGroupBox.Controls.Add(Atena1ComboBoxEx)
        PrintDetailGroupBox.Controls.Add(Atena0ComboBoxEx)
        PrintDetailGroupBox.Controls.Add(HyoujiLevelComboBoxEx)
        PrintDetailGroupBox.Controls.Add(HyoujiLevelLabelEx)
        PrintDetailGroupBox.Controls.Add(HirituTextBoxEx)
        PrintDetailGroupBox.Controls.Add(HirituLabelEx)
        PrintDetailGroupBox.Controls.Add(DairiNameLabelEx)
        PrintDetailGroupBox.Controls.Add(DaihyoNameLabelEx)
        PrintDetailGroupBox.Controls.Add(GyoAddressLabelEx)
        PrintDetailGroupBox.Controls.Add(GyoNameLabelEx)
        PrintDetailGroupBox.Controls.Add(Atena1LabelEx)
        PrintDetailGroupBox.Controls.Add(Atena0LabelEx)
        PrintDetailGroupBox.Controls.Add(NyusatuYmdLabelEx)
        PrintDetailGroupBox.Location = New Point(377, 359)
        PrintDetailGroupBox.Name = "PrintDetailGroupBox"
        PrintDetailGroupBox.Size = New Size(849, 217)
        PrintDetailGroupBox.TabIndex = 69
        PrintDetailGroupBox.TabStop = False
        PrintDetailGroupBox.Text = "印刷内容"
        ' 
        ' OutputTraderNameCheckBoxEx
        ' 
        OutputTraderNameCheckBoxEx.AutoSize = True
        OutputTraderNameCheckBoxEx.AutoValidate = AutoValidate.EnablePreventFocusChange
        OutputTraderNameCheckBoxEx.BackColor = SystemColors.Control
        OutputTraderNameCheckBoxEx.ForeColor = SystemColors.ControlText
        OutputTraderNameCheckBoxEx.Location = New Point(434, 109)
        OutputTraderNameCheckBoxEx.MinimumSize = New Size(13, 13)
        OutputTraderNameCheckBoxEx.Name = "OutputTraderNameCheckBoxEx"
        OutputTraderNameCheckBoxEx.Size = New Size(145, 16)
        OutputTraderNameCheckBoxEx.TabIndex = 21
        OutputTraderNameCheckBoxEx.Text = "業者名を出力しない"
        ' 
        ' DelAtena1
        ' 
        DelAtena1.Location = New Point(689, 21)
        DelAtena1.Name = "DelAtena1"
        DelAtena1.Size = New Size(74, 22)
        DelAtena1.TabIndex = 74
        DelAtena1.Text = "宛名削除"
        DelAtena1.UseVisualStyleBackColor = True
        ' 
        ' DelAtena0
        ' 
        DelAtena0.Location = New Point(323, 22)
        DelAtena0.Name = "DelAtena0"
        DelAtena0.Size = New Size(74, 22)
        DelAtena0.TabIndex = 73
        DelAtena0.Text = "宛名削除"
        DelAtena0.UseVisualStyleBackColor = True
        ' 
        ' MarumeGroupBox
        ' 
        MarumeGroupBox.Controls.Add(KojiMarumeRadioButtonEx)
        MarumeGroupBox.Controls.Add(ZaiMarumeRadioButtonEx)
        MarumeGroupBox.Location = New Point(434, 159)
        MarumeGroupBox.Name = "MarumeGroupBox"
        MarumeGroupBox.Size = New Size(402, 44)
        MarumeGroupBox.TabIndex = 23
        MarumeGroupBox.TabStop = False
        MarumeGroupBox.Text = "工事費等丸め方"
        MarumeGroupBox.Visible = False
        ' 
        ' KojiMarumeRadioButtonEx
        ' 
        KojiMarumeRadioButtonEx.AutoSize = True
        KojiMarumeRadioButtonEx.BackColor = SystemColors.Control
        KojiMarumeRadioButtonEx.ButtonSelectionColor = SystemColors.GradientInactiveCaption
        KojiMarumeRadioButtonEx.ForeColor = SystemColors.ControlText
        KojiMarumeRadioButtonEx.Location = New Point(50, 19)
        KojiMarumeRadioButtonEx.Name = "KojiMarumeRadioButtonEx"
        KojiMarumeRadioButtonEx.Size = New Size(191, 21)
        KojiMarumeRadioButtonEx.TabIndex = 0
        KojiMarumeRadioButtonEx.TabStop = True
        KojiMarumeRadioButtonEx.Text = "工事価格で千円丸め"
        KojiMarumeRadioButtonEx.TextImageRelation = TextImageRelation.ImageBeforeText
        ' 
        ' ZaiMarumeRadioButtonEx
        ' 
        ZaiMarumeRadioButtonEx.AutoSize = True
        ZaiMarumeRadioButtonEx.BackColor = SystemColors.Control
        ZaiMarumeRadioButtonEx.ButtonSelectionColor = SystemColors.GradientInactiveCaption
        ZaiMarumeRadioButtonEx.ForeColor = SystemColors.ControlText
        ZaiMarumeRadioButtonEx.Location = New Point(235, 19)
        ZaiMarumeRadioButtonEx.Name = "ZaiMarumeRadioButtonEx"
        ZaiMarumeRadioButtonEx.Size = New Size(191, 21)
        ZaiMarumeRadioButtonEx.TabIndex = 1
        ZaiMarumeRadioButtonEx.TabStop = True
        ZaiMarumeRadioButtonEx.Text = "消費税込で千円丸め"
        ZaiMarumeRadioButtonEx.TextImageRelation = TextImageRelation.ImageBeforeText
        ' 
        ' DateTimePickerEx1
        ' 
        DateTimePickerEx1.Format = DateTimePickerFormat.Custom
        DateTimePickerEx1.Location = New Point(94, 22)
        DateTimePickerEx1.Name = "DateTimePickerEx1"
        DateTimePickerEx1.Size = New Size(200, 24)
        DateTimePickerEx1.TabIndex = 7
        ' 
        ' DairiNameTextBoxEx
        ' 
        DairiNameTextBoxEx.BackColor = SystemColors.Window
        DairiNameTextBoxEx.ForeColor = SystemColors.WindowText
        DairiNameTextBoxEx.Location = New Point(92, 159)
        DairiNameTextBoxEx.MaxLength = 32
        DairiNameTextBoxEx.Name = "DairiNameTextBoxEx"
        DairiNameTextBoxEx.Size = New Size(305, 24)
        DairiNameTextBoxEx.TabIndex = 13
        ' 
        ' DaihyoNameTextBoxEx
        ' 
        DaihyoNameTextBoxEx.BackColor = SystemColors.Window
        DaihyoNameTextBoxEx.FieldName = "representative"
        DaihyoNameTextBoxEx.ForeColor = SystemColors.WindowText
        DaihyoNameTextBoxEx.Location = New Point(233, 132)
        DaihyoNameTextBoxEx.MaxLength = 32
        DaihyoNameTextBoxEx.Name = "DaihyoNameTextBoxEx"
        DaihyoNameTextBoxEx.Size = New Size(164, 24)
        DaihyoNameTextBoxEx.TabIndex = 12
        ' 
        ' DaihyoKatagakiComboBoxEx
        ' 
        DaihyoKatagakiComboBoxEx.BackColor = SystemColors.Window
        DaihyoKatagakiComboBoxEx.ForeColor = SystemColors.WindowText
        DaihyoKatagakiComboBoxEx.FormattingEnabled = True
        DaihyoKatagakiComboBoxEx.Items.AddRange(New Object() {"0:当初", "1:変更"})
        DaihyoKatagakiComboBoxEx.Location = New Point(92, 132)
        DaihyoKatagakiComboBoxEx.Name = "DaihyoKatagakiComboBoxEx"
        DaihyoKatagakiComboBoxEx.Size = New Size(135, 24)
        DaihyoKatagakiComboBoxEx.TabIndex = 11
        ' 
        ' GyoAddressTextBoxEx
        ' 
        GyoAddressTextBoxEx.BackColor = SystemColors.Window
        GyoAddressTextBoxEx.FieldName = "address"
        GyoAddressTextBoxEx.ForeColor = SystemColors.WindowText
        GyoAddressTextBoxEx.Location = New Point(92, 105)
        GyoAddressTextBoxEx.MaxLength = 128
        GyoAddressTextBoxEx.Name = "GyoAddressTextBoxEx"
        GyoAddressTextBoxEx.Size = New Size(305, 24)
        GyoAddressTextBoxEx.TabIndex = 10
        ' 
        ' RangaiCheckBoxEx
        ' 
        RangaiCheckBoxEx.AutoSize = True
        RangaiCheckBoxEx.AutoValidate = AutoValidate.EnablePreventFocusChange
        RangaiCheckBoxEx.BackColor = SystemColors.Control
        RangaiCheckBoxEx.ForeColor = SystemColors.ControlText
        RangaiCheckBoxEx.Location = New Point(434, 82)
        RangaiCheckBoxEx.MinimumSize = New Size(13, 13)
        RangaiCheckBoxEx.Name = "RangaiCheckBoxEx"
        RangaiCheckBoxEx.Size = New Size(82, 17)
        RangaiCheckBoxEx.TabIndex = 20
        RangaiCheckBoxEx.Text = "欄外印刷"
        ' 
        ' GyoNameTextBoxEx
        ' 
        GyoNameTextBoxEx.BackColor = SystemColors.Window
        GyoNameTextBoxEx.FieldName = "contract_name"
        GyoNameTextBoxEx.ForeColor = SystemColors.WindowText
        GyoNameTextBoxEx.Location = New Point(92, 78)
        GyoNameTextBoxEx.MaxLength = 64
        GyoNameTextBoxEx.Name = "GyoNameTextBoxEx"
        GyoNameTextBoxEx.Size = New Size(305, 24)
        GyoNameTextBoxEx.TabIndex = 9
        ' 
        ' KeisyoComboBoxEx
        ' 
        KeisyoComboBoxEx.BackColor = SystemColors.Window
        KeisyoComboBoxEx.DropDownStyle = ComboBoxStyle.DropDownList
        KeisyoComboBoxEx.ForeColor = SystemColors.WindowText
        KeisyoComboBoxEx.FormattingEnabled = True
        KeisyoComboBoxEx.Items.AddRange(New Object() {"0:当初", "1:変更"})
        KeisyoComboBoxEx.Location = New Point(769, 49)
        KeisyoComboBoxEx.Name = "KeisyoComboBoxEx"
        KeisyoComboBoxEx.Size = New Size(67, 24)
        KeisyoComboBoxEx.TabIndex = 19
        KeisyoComboBoxEx.Text = "01:殿"
        ' 
        ' Atena1ComboBoxEx
        ' 
        Atena1ComboBoxEx.BackColor = SystemColors.Window
        Atena1ComboBoxEx.ForeColor = SystemColors.WindowText
        Atena1ComboBoxEx.FormattingEnabled = True
        Atena1ComboBoxEx.Items.AddRange(New Object() {"0:当初", "1:変更"})
        Atena1ComboBoxEx.Location = New Point(531, 49)
        Atena1ComboBoxEx.Name = "Atena1ComboBoxEx"
        Atena1ComboBoxEx.Size = New Size(232, 24)
        Atena1ComboBoxEx.TabIndex = 18
        ' 
        ' Atena0ComboBoxEx
        ' 
        Atena0ComboBoxEx.BackColor = SystemColors.Window
        Atena0ComboBoxEx.ForeColor = SystemColors.WindowText
        Atena0ComboBoxEx.FormattingEnabled = True
        Atena0ComboBoxEx.Items.AddRange(New Object() {"0:当初", "1:変更"})
        Atena0ComboBoxEx.Location = New Point(92, 50)
        Atena0ComboBoxEx.Name = "Atena0ComboBoxEx"
        Atena0ComboBoxEx.Size = New Size(305, 24)
        Atena0ComboBoxEx.TabIndex = 8
        ' 
        ' HyoujiLevelComboBoxEx
        ' 
        HyoujiLevelComboBoxEx.BackColor = SystemColors.Window
        HyoujiLevelComboBoxEx.DropDownStyle = ComboBoxStyle.DropDownList
        HyoujiLevelComboBoxEx.ForeColor = SystemColors.WindowText
        HyoujiLevelComboBoxEx.FormattingEnabled = True
        HyoujiLevelComboBoxEx.Items.AddRange(New Object() {"0:当初", "1:変更"})
        HyoujiLevelComboBoxEx.Location = New Point(308, 186)
        HyoujiLevelComboBoxEx.Name = "HyoujiLevelComboBoxEx"
        HyoujiLevelComboBoxEx.Size = New Size(89, 24)
        HyoujiLevelComboBoxEx.TabIndex = 16
        HyoujiLevelComboBoxEx.Text = "01:1円"
        ' 
        ' HyoujiLevelLabelEx
        ' 
        HyoujiLevelLabelEx.AutoSize = True
        HyoujiLevelLabelEx.BackColor = SystemColors.Control
        HyoujiLevelLabelEx.ForeColor = SystemColors.ControlText
        HyoujiLevelLabelEx.Location = New Point(189, 190)
        HyoujiLevelLabelEx.Name = "HyoujiLevelLabelEx"
        HyoujiLevelLabelEx.Size = New Size(134, 17)
        HyoujiLevelLabelEx.TabIndex = 15
        HyoujiLevelLabelEx.Text = "入札金額表示位"
        ' 
        ' HirituTextBoxEx
        ' 
        HirituTextBoxEx.BackColor = SystemColors.Window
        HirituTextBoxEx.CallNameLinkingLabel = "HirituLabelEx"
        HirituTextBoxEx.DecimalPlacesDigits = 3
        HirituTextBoxEx.DefaultValue = "1.000"
        HirituTextBoxEx.ForeColor = SystemColors.WindowText
        HirituTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.HalfAlphanumeric
        HirituTextBoxEx.IntegerPartDigits = 5
        HirituTextBoxEx.Location = New Point(92, 186)
        HirituTextBoxEx.MaxLength = 5
        HirituTextBoxEx.Name = "HirituTextBoxEx"
        HirituTextBoxEx.Required = True
        HirituTextBoxEx.Size = New Size(91, 24)
        HirituTextBoxEx.TabIndex = 14
        HirituTextBoxEx.TextAlign = HorizontalAlignment.Right
        HirituTextBoxEx.TextValueType = Tortalix.Standard.Controls.TextBoxEx.TextValueTypes.Number
        ' 
        ' HirituLabelEx
        ' 
        HirituLabelEx.AutoSize = True
        HirituLabelEx.BackColor = SystemColors.Control
        HirituLabelEx.ForeColor = SystemColors.ControlText
        HirituLabelEx.Location = New Point(23, 190)
        HirituLabelEx.Name = "HirituLabelEx"
        HirituLabelEx.Size = New Size(80, 17)
        HirituLabelEx.TabIndex = 6
        HirituLabelEx.Text = "単価比率"
        ' 
        ' DairiNameLabelEx
        ' 
        DairiNameLabelEx.AutoSize = True
        DairiNameLabelEx.BackColor = SystemColors.Control
        DairiNameLabelEx.ForeColor = SystemColors.ControlText
        DairiNameLabelEx.Location = New Point(23, 163)
        DairiNameLabelEx.Name = "DairiNameLabelEx"
        DairiNameLabelEx.Size = New Size(80, 17)
        DairiNameLabelEx.TabIndex = 5
        DairiNameLabelEx.Text = "代理人名"
        ' 
        ' DaihyoNameLabelEx
        ' 
        DaihyoNameLabelEx.AutoSize = True
        DaihyoNameLabelEx.BackColor = SystemColors.Control
        DaihyoNameLabelEx.ForeColor = SystemColors.ControlText
        DaihyoNameLabelEx.Location = New Point(23, 136)
        DaihyoNameLabelEx.Name = "DaihyoNameLabelEx"
        DaihyoNameLabelEx.Size = New Size(80, 17)
        DaihyoNameLabelEx.TabIndex = 4
        DaihyoNameLabelEx.Text = "代表者名"
        ' 
        ' GyoAddressLabelEx
        ' 
        GyoAddressLabelEx.AutoSize = True
        GyoAddressLabelEx.BackColor = SystemColors.Control
        GyoAddressLabelEx.ForeColor = SystemColors.ControlText
        GyoAddressLabelEx.Location = New Point(23, 109)
        GyoAddressLabelEx.Name = "GyoAddressLabelEx"
        GyoAddressLabelEx.Size = New Size(80, 17)
        GyoAddressLabelEx.TabIndex = 3
        GyoAddressLabelEx.Text = "業者住所"
        ' 
        ' GyoNameLabelEx
        ' 
        GyoNameLabelEx.AutoSize = True
        GyoNameLabelEx.BackColor = SystemColors.Control
        GyoNameLabelEx.ForeColor = SystemColors.ControlText
        GyoNameLabelEx.Location = New Point(9, 82)
        GyoNameLabelEx.Name = "GyoNameLabelEx"
        GyoNameLabelEx.Size = New Size(98, 17)
        GyoNameLabelEx.TabIndex = 2
        GyoNameLabelEx.Text = "打出業者名"
        ' 
        ' Atena1LabelEx
        ' 
        Atena1LabelEx.AutoSize = True
        Atena1LabelEx.BackColor = SystemColors.Control
        Atena1LabelEx.ForeColor = SystemColors.ControlText
        Atena1LabelEx.Location = New Point(431, 53)
        Atena1LabelEx.Name = "Atena1LabelEx"
        Atena1LabelEx.Size = New Size(62, 17)
        Atena1LabelEx.TabIndex = 17
        Atena1LabelEx.Text = "宛名１"
        ' 
        ' Atena0LabelEx
        ' 
        Atena0LabelEx.AutoSize = True
        Atena0LabelEx.BackColor = SystemColors.Control
        Atena0LabelEx.ForeColor = SystemColors.ControlText
        Atena0LabelEx.Location = New Point(37, 53)
        Atena0LabelEx.Name = "Atena0LabelEx"
        InitializeHeadingTabComponents()
        InitializeBreakdownTabComponents()
        InitializeDirectCostAndHeaderComponents()
    End Sub

End Class
End Namespace
