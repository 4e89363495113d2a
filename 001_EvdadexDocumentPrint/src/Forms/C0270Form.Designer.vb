Namespace Forms
Partial Class C0270Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm


    '''<summary>
    '''デザイナー サポートに必要なメソッドです。このメソッドの内容を
    '''コード エディターで変更しないでください。
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.KojiNbrLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.KojiGenbaTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.KojiNameTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.KojiGenbaLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.KojiNameLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.TosyoHenkoComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        Me.HosyoHohoComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        Me.HosyoHohoLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.HatKikanComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        Me.HatKikanLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.Per0LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.SyohiZeiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.SyohiZeiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.EffectDateLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.MeterLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.TeityoTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.TeityoLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.JikiHoseiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.Per2LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.JikiHoseiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.Per1LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.MaeKinRituTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.MaeKinRituLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.TikuHoseiComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        Me.TikuHoseiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.ImageUpComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        Me.ImageUpLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.TyokkinRakusatuRituLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.TyokkinRakusatuRitTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.ReferenceButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.PrintHyosiButton = New System.Windows.Forms.Button()
        Me.NewButton = New System.Windows.Forms.Button()
        Me.PrintUtiwakeButton = New System.Windows.Forms.Button()
        Me.LabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.KojiNbrLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.KousyuComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        Me.KousyuLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.AreaLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.AreaLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.TousyoRakusatuRitsuTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.TousyoRakusatuRituLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.DaiLabelEx2 = New Tortalix.Standard.Controls.LabelEx()
        Me.KaisuLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.EffectDateLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.HenkoGroupBox = New System.Windows.Forms.GroupBox()
        Me.HenNewOtherIkkatuKeijyoLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenNewOtherShikyuHinHiOtherLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenNewOtherKeihiGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenNewOtherGenbaKanriHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenNewOtherShobunHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenNewOtherSummaryLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenNewOtherIkkatuKeijyoTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenNewOtherShikyuHinHiOtherTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenNewOtherKeihiGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenNewOtherGenbaKanriHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenNewOtherShobunHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenNewOtherSummaryTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenNewJigyoSikyuLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenNewJigyoSikyuTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenNewJigyoKeihiGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenNewJigyoKeihiGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenNewJigyoGenIppanGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenNewJigyoGenIppanGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenNewJigyoSonshituBoushiShisetuHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenNewJigyoSonshituBoushiShisetuHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenFirstOtherIkkatuKeijyoLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenFirstOtherShikyuHinHiOtherLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenFirstOtherKeihiGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenFirstOtherGenbaKanriHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenFirstOtherShobunHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenFirstOtherSummaryLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenFirstOtherIkkatuKeijyoTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenFirstOtherShikyuHinHiOtherTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenFirstOtherKeihiGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenFirstOtherGenbaKanriHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenFirstOtherShobunHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenFirstOtherSummaryTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenFirstJigyoSikyuLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenFirstJigyoSikyuTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenFirstJigyoKeihiGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenFirstJigyoKeihiGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenFirstJigyoGenIppanGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenFirstJigyoGenIppanGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenFirstJigyoSonshituBoushiShisetuHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenFirstJigyoSonshituBoushiShisetuHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenSekOtherIkkatuKeijyoLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenSekOtherShikyuHinHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenSekOtherKeihiGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenSekOtherGenbaKanriHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenSekOtherShobunHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenSekOtherSummaryLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenSekOtherIkkatuKeijyoTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenSekOtherShikyuHinHiOtherTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenSekOtherKeihiGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenSekOtherGenbaKanriHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenSekOtherShobunHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenSekOtherSummaryTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenSekJigyoSikyuLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenSekJigyoSikyuTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenSekJigyoKeihiGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenSekJigyoKeihiGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenSekJigyoGenIppanGaiLabelEx2 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenSekJigyoGenIppanGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenSekJigyoSonshituBoushiShisetuHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenSekJigyoSonshituBoushiShisetuHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenNewChokuGenIppanGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenNewChokuShikyuhinHiHikariLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenNewChokuShikyuhinHiKounyuLabelEx1LabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenNewChokuShikyuhinHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenNewChokuMushoKashiKikaiHyoukaLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenNewChokuKanzaiHiTextBoxEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenNewChokuKeihiGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenNewChokuGenIppanGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenNewChokuKyotuGenbaGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenNewChokuKyotuKasetuGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenNewChokuShobunLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenNewChokuKouHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenNewChokuShikyuhinHiKanzaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenNewChokuShikyuhinHiKounyuTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenNewChokuShikyuhinHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenNewChokuMushoKashiKikaiHyoukaTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenNewChokuKanzaiHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenNewChokuKeihiGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenNewChokuKyotuGenbaGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenNewChokuKyotuKasetuGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenNewChokuShobunTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenNewChokuKouHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenFirstChokuGenIppanGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenFirstChokuShikyuhinHiHikariLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenFirstChokuShikyuhinHiKounyuLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenFirstChokuShikyuhinHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenFirstChokuMushoKashiKikaiHyoukaLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenFirstChokuKanzaiHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenFirstChokuKeihiGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenFirstChokuGenIppanGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenFirstChokuKyotuGenbaGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenFirstChokuKyotuKasetuGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenFirstChokuShobunLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenFirstChokuKouHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenFirstChokuShikyuhinHiKanzaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenFirstChokuShikyuhinHiKounyuTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenFirstChokuShikyuhinHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenFirstChokuMushoKashiKikaiHyoukaTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenFirstChokuKanzaiHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenFirstChokuKeihiGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenFirstChokuKyotuGenbaGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenFirstChokuKyotuKasetuGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenFirstChokuShobunTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenFirstChokuKouHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenSekChokuGenIppanGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenSekChokuShikyuhinHiHikariLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenSekChokuShikyuhinHiDenryokuLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenSekChokuShikyuhinHiKounyuLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenSekChokuShikyuhinHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenSekChokuMushoKashiKikaiHyoukaLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenSekChokuKanzaiHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenSekChokuKeihiGaiLabelEx11 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenSekChokuKyotuGenbaGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenSekChokuKyotuKasetuGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenSekChokuShobunLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenSekChokuKouHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.HenSekChokuShikyuhinHiKanzaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenSekChokuShikyuhinHiKounyuTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenSekChokuShikyuhinHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenSekChokuMushoKashiKikaiHyoukaTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenSekChokuKanzaiHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenSekChokuKeihiGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenSekChokuKyotuGenbaGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenSekChokuKyotuKasetuGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenSekChokuShobunTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenSekChokuKouHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HenNewLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.HenFirstLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.HenSekLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.TitleGroupBox = New System.Windows.Forms.GroupBox()
        Me.OtherIkkatuKeijyoLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.OtherShikyuHinHiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.OtherKeihiGaiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.OtherGenbaKanriHiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.OtherShobunHiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.OtherSummaryLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.JigyoSikyuLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.JigyoKeihiGaiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.JigyoGenIppanGaiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.JigyoSonshituBoushiShisetuHiLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.ChokuGenIppanGaiLabelEx = New Tortalix.Standard.Controls.LabelEx()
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
        Me.FirstGroupBox = New System.Windows.Forms.GroupBox()
        Me.NewOtherIkkatuKeijyoLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.NewOtherShikyuHinHiOtherLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.NewOtherKeihiGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.NewOtherGenbaKanriHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.NewOtherShobunHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.NewOtherSummaryLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.NewOtherIkkatuKeijyoTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.NewOtherShikyuHinHiOtherTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.NewOtherKeihiGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.NewOtherGenbaKanriHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.NewOtherShobunHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.NewOtherSummaryTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.NewJigyoSikyuLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.NewJigyoSikyuTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.NewJigyoKeihiGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.NewJigyoKeihiGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.NewJigyoGenIppanGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.NewJigyoGenIppanGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.NewJigyoSonshituBoushiShisetuHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.NewJigyoSonshituBoushiShisetuHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.FirstOtherIkkatuKeijyoLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.FirstOtherShikyuHinHiOtherLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.FirstOtherKeihiGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.FirstOtherGenbaKanriHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.FirstOtherShobunHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.FirstOtherSummaryLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.FirstOtherIkkatuKeijyoTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.FirstOtherShikyuHinHiOtherTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.FirstOtherKeihiGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.FirstOtherGenbaKanriHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.FirstOtherShobunHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.FirstOtherSummaryTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.FirstJigyoSikyuLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.FirstJigyoSikyuTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.FirstJigyoKeihiGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.FirstJigyoKeihiGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.FirstJigyoGenIppanGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.FirstJigyoGenIppanGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.FirstJigyoSonshituBoushiShisetuHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.FirstJigyoSonshituBoushiShisetuHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.SekOtherIkkatuKeijyoLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.SekOtherShikyuHinHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.SekOtherKeihiGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.SekOtherGenbaKanriHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.SekOtherShobunHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.SekOtherSummaryLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.SekOtherIkkatuKeijyoTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.SekOtherShikyuHinHiOtherTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.SekOtherKeihiGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.SekOtherGenbaKanriHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.SekOtherShobunHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.SekOtherSummaryTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.SekJigyoSikyuLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.SekJigyoSikyuTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.SekJigyoKeihiGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.SekJigyoKeihiGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.SekJigyoGenIppanGaiLabelEx2 = New Tortalix.Standard.Controls.LabelEx()
        Me.SekJigyoGenIppanGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.SekJigyoSonshituBoushiShisetuHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.SekJigyoSonshituBoushiShisetuHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.NewChokuGenIppanGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.NewChokuShikyuhinHiHikariLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.NewChokuShikyuhinHiKounyuLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.NewChokuShikyuhinHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.NewChokuMushoKashiKikaiHyoukaLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.NewChokuKanzaiHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.NewChokuKeihiGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.NewChokuGenIppanGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.NewChokuKyotuGenbaGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.NewChokuKyotuKasetuGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.NewChokuShobunLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.NewFirstChokuKouHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.NewChokuShikyuhinHiKanzaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.NewChokuShikyuhinHiKounyuTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.NewChokuShikyuhinHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.NewChokuMushoKashiKikaiHyoukaTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.NewChokuKanzaiHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.NewChokuKeihiGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.NewChokuKyotuGenbaGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.NewChokuKyotuKasetuGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.NewChokuShobunTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.NewChokuKouHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.FirstChokuGenIppanGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.FirstChokuShikyuhinHiHikariLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.FirstChokuShikyuhinHiKounyuLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.FirstChokuShikyuhinHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.FirstChokuMushoKashiKikaiHyoukaLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.FirstChokuKanzaiHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.FirstChokuKeihiGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.FirstChokuGenIppanGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.FirstChokuKyotuGenbaGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.FirstChokuKyotuKasetuGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.FirstChokuShobunLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.FirstChokuKouHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.FirstChokuShikyuhinHiKanzaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.FirstChokuShikyuhinHiKounyuTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.FirstChokuShikyuhinHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.FirstChokuMushoKashiKikaiHyoukaTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.FirstChokuKanzaiHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.FirstChokuKeihiGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.FirstChokuKyotuGenbaGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.FirstChokuKyotuKasetuGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.FirstChokuShobunTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.FirstChokuKouHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.SekChokuKouHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.SekChokuGenIppanGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.SekChokuShikyuhinHiHikariLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.SekChokuShikyuhinHiDenryokuLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.SekChokuShikyuhinHiKounyuLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.SekChokuShikyuhinHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.SekChokuMushoKashiKikaiHyoukaLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.SekChokuKanzaiHiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.SekChokuKeihiGaiLabelEx11 = New Tortalix.Standard.Controls.LabelEx()
        Me.SekChokuKyotuGenbaGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.SekChokuKyotuKasetuGaiLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.SekChokuShobunLabelEx1 = New Tortalix.Standard.Controls.LabelEx()
        Me.SekChokuShikyuhinHiKanzaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.SekChokuShikyuhinHiKounyuTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.SekChokuShikyuhinHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.SekChokuMushoKashiKikaiHyoukaTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.SekChokuKanzaiHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.SekChokuKeihiGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.SekChokuKyotuGenbaGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.SekChokuKyotuKasetuGaiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.SekChokuShobunTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.SekChokuKouHiTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.NewLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.FirstLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.SekLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.DayOffGroupBox = New System.Windows.Forms.GroupBox()
        Me.DayOffHenComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        Me.DayOffTouComboBoxEx = New Tortalix.Standard.Controls.ComboBoxEx()
        Me.ChangeDayOffLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.FirstDayOffLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.KaijyoCheckBoxEx = New Tortalix.Standard.Controls.CheckBoxEx()
        Me.KaisuTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.HeaderPanel.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.HenkoGroupBox.SuspendLayout()
        Me.TitleGroupBox.SuspendLayout()
        Me.FirstGroupBox.SuspendLayout()
        Me.DayOffGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'KojiNbrLabelEx
        '
        Me.KojiNbrLabelEx.AutoSize = True
        Me.KojiNbrLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KojiNbrLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KojiNbrLabelEx.Location = New System.Drawing.Point(12, 63)
        Me.KojiNbrLabelEx.Name = "KojiNbrLabelEx"
        Me.KojiNbrLabelEx.Size = New System.Drawing.Size(63, 13)
        Me.KojiNbrLabelEx.TabIndex = 0
        Me.KojiNbrLabelEx.Text = "工事番号"
        '
        'KojiGenbaTextBoxEx
        '
        Me.KojiGenbaTextBoxEx.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KojiGenbaTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.KojiGenbaTextBoxEx.FieldName = "kouji_basyo"
        Me.KojiGenbaTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KojiGenbaTextBoxEx.Location = New System.Drawing.Point(81, 106)
        Me.KojiGenbaTextBoxEx.Name = "KojiGenbaTextBoxEx"
        Me.KojiGenbaTextBoxEx.Size = New System.Drawing.Size(600, 20)
        Me.KojiGenbaTextBoxEx.TabIndex = 10
        '
        'KojiNameTextBoxEx
        '
        Me.KojiNameTextBoxEx.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KojiNameTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.KojiNameTextBoxEx.CallNameLinkingLabel = "KojiNameLabelEx"
        Me.KojiNameTextBoxEx.FieldName = "kouji_name"
        Me.KojiNameTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KojiNameTextBoxEx.Location = New System.Drawing.Point(81, 83)
        Me.KojiNameTextBoxEx.Name = "KojiNameTextBoxEx"
        Me.KojiNameTextBoxEx.Required = True
        Me.KojiNameTextBoxEx.Size = New System.Drawing.Size(600, 20)
        Me.KojiNameTextBoxEx.TabIndex = 8
        '
        'KojiGenbaLabelEx
        '
        Me.KojiGenbaLabelEx.AutoSize = True
        Me.KojiGenbaLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KojiGenbaLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KojiGenbaLabelEx.Location = New System.Drawing.Point(12, 109)
        Me.KojiGenbaLabelEx.Name = "KojiGenbaLabelEx"
        Me.KojiGenbaLabelEx.Size = New System.Drawing.Size(63, 13)
        Me.KojiGenbaLabelEx.TabIndex = 9
        Me.KojiGenbaLabelEx.Text = "工事場所"
        '
        'KojiNameLabelEx
        '
        Me.KojiNameLabelEx.AutoSize = True
        Me.KojiNameLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.KojiNameLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KojiNameLabelEx.Location = New System.Drawing.Point(12, 86)
        Me.KojiNameLabelEx.Name = "KojiNameLabelEx"
        Me.KojiNameLabelEx.Size = New System.Drawing.Size(49, 13)
        Me.KojiNameLabelEx.TabIndex = 7
        Me.KojiNameLabelEx.Text = "工事名"
        '
        'TosyoHenkoComboBoxEx
        '
        Me.TosyoHenkoComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.TosyoHenkoComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TosyoHenkoComboBoxEx.FieldName = "kouji_kbn"
        Me.TosyoHenkoComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TosyoHenkoComboBoxEx.FormattingEnabled = True
        Me.TosyoHenkoComboBoxEx.Location = New System.Drawing.Point(606, 60)
        Me.TosyoHenkoComboBoxEx.Name = "TosyoHenkoComboBoxEx"
        Me.TosyoHenkoComboBoxEx.Size = New System.Drawing.Size(75, 21)
        Me.TosyoHenkoComboBoxEx.TabIndex = 6
        Me.TosyoHenkoComboBoxEx.Text = "00:当初"
        Me.TosyoHenkoComboBoxEx.Visible = False
        '
        'HosyoHohoComboBoxEx
        '
        Me.HosyoHohoComboBoxEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HosyoHohoComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HosyoHohoComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HosyoHohoComboBoxEx.FieldName = "hosyou"
        Me.HosyoHohoComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HosyoHohoComboBoxEx.FormattingEnabled = True
        Me.HosyoHohoComboBoxEx.Location = New System.Drawing.Point(1106, 130)
        Me.HosyoHohoComboBoxEx.Name = "HosyoHohoComboBoxEx"
        Me.HosyoHohoComboBoxEx.Size = New System.Drawing.Size(144, 21)
        Me.HosyoHohoComboBoxEx.TabIndex = 41
        '
        'HosyoHohoLabelEx
        '
        Me.HosyoHohoLabelEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HosyoHohoLabelEx.AutoSize = True
        Me.HosyoHohoLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.HosyoHohoLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HosyoHohoLabelEx.Location = New System.Drawing.Point(1027, 133)
        Me.HosyoHohoLabelEx.Name = "HosyoHohoLabelEx"
        Me.HosyoHohoLabelEx.Size = New System.Drawing.Size(63, 13)
        Me.HosyoHohoLabelEx.TabIndex = 36
        Me.HosyoHohoLabelEx.Text = "補償方法"
        '
        'HatKikanComboBoxEx
        '
        Me.HatKikanComboBoxEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HatKikanComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.HatKikanComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HatKikanComboBoxEx.FieldName = "hatyu"
        Me.HatKikanComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HatKikanComboBoxEx.FormattingEnabled = True
        Me.HatKikanComboBoxEx.ItemHeight = 13
        Me.HatKikanComboBoxEx.Location = New System.Drawing.Point(1106, 106)
        Me.HatKikanComboBoxEx.Name = "HatKikanComboBoxEx"
        Me.HatKikanComboBoxEx.Size = New System.Drawing.Size(144, 21)
        Me.HatKikanComboBoxEx.TabIndex = 40
        '
        'HatKikanLabelEx
        '
        Me.HatKikanLabelEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HatKikanLabelEx.AutoSize = True
        Me.HatKikanLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.HatKikanLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HatKikanLabelEx.Location = New System.Drawing.Point(1027, 109)
        Me.HatKikanLabelEx.Name = "HatKikanLabelEx"
        Me.HatKikanLabelEx.Size = New System.Drawing.Size(63, 13)
        Me.HatKikanLabelEx.TabIndex = 35
        Me.HatKikanLabelEx.Text = "発注機関"
        '
        'Per0LabelEx
        '
        Me.Per0LabelEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Per0LabelEx.AutoSize = True
        Me.Per0LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Per0LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Per0LabelEx.Location = New System.Drawing.Point(1172, 86)
        Me.Per0LabelEx.Name = "Per0LabelEx"
        Me.Per0LabelEx.Size = New System.Drawing.Size(14, 13)
        Me.Per0LabelEx.TabIndex = 39
        Me.Per0LabelEx.Text = "%"
        '
        'SyohiZeiTextBoxEx
        '
        Me.SyohiZeiTextBoxEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SyohiZeiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.SyohiZeiTextBoxEx.CallNameLinkingLabel = "SyohiZeiLabelEx"
        Me.SyohiZeiTextBoxEx.ClearType = CType(1, Tortalix.Standard.Controls.Definition.ClearTypes)
        Me.SyohiZeiTextBoxEx.DefaultValue = "0"
        Me.SyohiZeiTextBoxEx.FieldName = "shohi_zei"
        Me.SyohiZeiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SyohiZeiTextBoxEx.InputCharacterType = CType(3, Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes)
        Me.SyohiZeiTextBoxEx.Location = New System.Drawing.Point(1106, 83)
        Me.SyohiZeiTextBoxEx.MaxLength = 2
        Me.SyohiZeiTextBoxEx.Name = "SyohiZeiTextBoxEx"
        Me.SyohiZeiTextBoxEx.Required = True
        Me.SyohiZeiTextBoxEx.Size = New System.Drawing.Size(60, 20)
        Me.SyohiZeiTextBoxEx.TabIndex = 38
        Me.SyohiZeiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SyohiZeiLabelEx
        '
        Me.SyohiZeiLabelEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SyohiZeiLabelEx.AutoSize = True
        Me.SyohiZeiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.SyohiZeiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SyohiZeiLabelEx.Location = New System.Drawing.Point(1041, 86)
        Me.SyohiZeiLabelEx.Name = "SyohiZeiLabelEx"
        Me.SyohiZeiLabelEx.Size = New System.Drawing.Size(49, 13)
        Me.SyohiZeiLabelEx.TabIndex = 34
        Me.SyohiZeiLabelEx.Text = "消費税"
        '
        'EffectDateLabelEx
        '
        Me.EffectDateLabelEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EffectDateLabelEx.AutoSize = True
        Me.EffectDateLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.EffectDateLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.EffectDateLabelEx.Location = New System.Drawing.Point(1013, 63)
        Me.EffectDateLabelEx.Name = "EffectDateLabelEx"
        Me.EffectDateLabelEx.Size = New System.Drawing.Size(77, 13)
        Me.EffectDateLabelEx.TabIndex = 33
        Me.EffectDateLabelEx.Text = "単価適用日"
        '
        'MeterLabelEx
        '
        Me.MeterLabelEx.AutoSize = True
        Me.MeterLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.MeterLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MeterLabelEx.Location = New System.Drawing.Point(515, 132)
        Me.MeterLabelEx.Name = "MeterLabelEx"
        Me.MeterLabelEx.Size = New System.Drawing.Size(14, 13)
        Me.MeterLabelEx.TabIndex = 19
        Me.MeterLabelEx.Text = "m"
        '
        'TeityoTextBoxEx
        '
        Me.TeityoTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.TeityoTextBoxEx.CallNameLinkingLabel = "TeityoLabelEx"
        Me.TeityoTextBoxEx.ClearType = CType(1, Tortalix.Standard.Controls.Definition.ClearTypes)
        Me.TeityoTextBoxEx.DecimalPlacesDigits = 1
        Me.TeityoTextBoxEx.DefaultValue = "0"
        Me.TeityoTextBoxEx.FieldName = "takasa"
        Me.TeityoTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TeityoTextBoxEx.InputCharacterType = CType(4, Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes)
        Me.TeityoTextBoxEx.IntegerPartDigits = 4
        Me.TeityoTextBoxEx.Location = New System.Drawing.Point(449, 129)
        Me.TeityoTextBoxEx.MaxLength = 6
        Me.TeityoTextBoxEx.Name = "TeityoTextBoxEx"
        Me.TeityoTextBoxEx.Required = True
        Me.TeityoTextBoxEx.Size = New System.Drawing.Size(60, 20)
        Me.TeityoTextBoxEx.TabIndex = 18
        Me.TeityoTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TeityoLabelEx
        '
        Me.TeityoLabelEx.AutoSize = True
        Me.TeityoLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.TeityoLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TeityoLabelEx.Location = New System.Drawing.Point(380, 132)
        Me.TeityoLabelEx.Name = "TeityoLabelEx"
        Me.TeityoLabelEx.Size = New System.Drawing.Size(63, 13)
        Me.TeityoLabelEx.TabIndex = 17
        Me.TeityoLabelEx.Text = "堤頂高さ"
        '
        'JikiHoseiTextBoxEx
        '
        Me.JikiHoseiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.JikiHoseiTextBoxEx.CallNameLinkingLabel = "JikiHoseiLabelEx"
        Me.JikiHoseiTextBoxEx.ClearType = CType(1, Tortalix.Standard.Controls.Definition.ClearTypes)
        Me.JikiHoseiTextBoxEx.DefaultValue = "0"
        Me.JikiHoseiTextBoxEx.FieldName = "jiki_hosei"
        Me.JikiHoseiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.JikiHoseiTextBoxEx.InputCharacterType = CType(3, Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes)
        Me.JikiHoseiTextBoxEx.Location = New System.Drawing.Point(266, 128)
        Me.JikiHoseiTextBoxEx.MaxLength = 2
        Me.JikiHoseiTextBoxEx.Name = "JikiHoseiTextBoxEx"
        Me.JikiHoseiTextBoxEx.Required = True
        Me.JikiHoseiTextBoxEx.Size = New System.Drawing.Size(60, 20)
        Me.JikiHoseiTextBoxEx.TabIndex = 15
        Me.JikiHoseiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Per2LabelEx
        '
        Me.Per2LabelEx.AutoSize = True
        Me.Per2LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Per2LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Per2LabelEx.Location = New System.Drawing.Point(348, 132)
        Me.Per2LabelEx.Name = "Per2LabelEx"
        Me.Per2LabelEx.Size = New System.Drawing.Size(14, 13)
        Me.Per2LabelEx.TabIndex = 16
        Me.Per2LabelEx.Text = "%"
        '
        'JikiHoseiLabelEx
        '
        Me.JikiHoseiLabelEx.AutoSize = True
        Me.JikiHoseiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.JikiHoseiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.JikiHoseiLabelEx.Location = New System.Drawing.Point(200, 132)
        Me.JikiHoseiLabelEx.Name = "JikiHoseiLabelEx"
        Me.JikiHoseiLabelEx.Size = New System.Drawing.Size(63, 13)
        Me.JikiHoseiLabelEx.TabIndex = 14
        Me.JikiHoseiLabelEx.Text = "時期補正"
        '
        'Per1LabelEx
        '
        Me.Per1LabelEx.AutoSize = True
        Me.Per1LabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.Per1LabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Per1LabelEx.Location = New System.Drawing.Point(147, 132)
        Me.Per1LabelEx.Name = "Per1LabelEx"
        Me.Per1LabelEx.Size = New System.Drawing.Size(14, 13)
        Me.Per1LabelEx.TabIndex = 13
        Me.Per1LabelEx.Text = "%"
        '
        'MaeKinRituTextBoxEx
        '
        Me.MaeKinRituTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.MaeKinRituTextBoxEx.CallNameLinkingLabel = "MaeKinRituLabelEx"
        Me.MaeKinRituTextBoxEx.ClearType = CType(1, Tortalix.Standard.Controls.Definition.ClearTypes)
        Me.MaeKinRituTextBoxEx.DefaultValue = "0"
        Me.MaeKinRituTextBoxEx.FieldName = "maebarai"
        Me.MaeKinRituTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MaeKinRituTextBoxEx.InputCharacterType = CType(3, Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes)
        Me.MaeKinRituTextBoxEx.Location = New System.Drawing.Point(81, 128)
        Me.MaeKinRituTextBoxEx.MaxLength = 2
        Me.MaeKinRituTextBoxEx.Name = "MaeKinRituTextBoxEx"
        Me.MaeKinRituTextBoxEx.Required = True
        Me.MaeKinRituTextBoxEx.Size = New System.Drawing.Size(60, 20)
        Me.MaeKinRituTextBoxEx.TabIndex = 12
        Me.MaeKinRituTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MaeKinRituLabelEx
        '
        Me.MaeKinRituLabelEx.AutoSize = True
        Me.MaeKinRituLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.MaeKinRituLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MaeKinRituLabelEx.Location = New System.Drawing.Point(12, 132)
        Me.MaeKinRituLabelEx.Name = "MaeKinRituLabelEx"
        Me.MaeKinRituLabelEx.Size = New System.Drawing.Size(63, 13)
        Me.MaeKinRituLabelEx.TabIndex = 11
        Me.MaeKinRituLabelEx.Text = "前払金率"
        '
        'TikuHoseiComboBoxEx
        '
        Me.TikuHoseiComboBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.TikuHoseiComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TikuHoseiComboBoxEx.FieldName = "tiku_hosei"
        Me.TikuHoseiComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TikuHoseiComboBoxEx.FormattingEnabled = True
        Me.TikuHoseiComboBoxEx.Location = New System.Drawing.Point(449, 153)
        Me.TikuHoseiComboBoxEx.Name = "TikuHoseiComboBoxEx"
        Me.TikuHoseiComboBoxEx.Size = New System.Drawing.Size(232, 21)
        Me.TikuHoseiComboBoxEx.TabIndex = 24
        '
        'TikuHoseiLabelEx
        '
        Me.TikuHoseiLabelEx.AutoSize = True
        Me.TikuHoseiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.TikuHoseiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TikuHoseiLabelEx.Location = New System.Drawing.Point(380, 158)
        Me.TikuHoseiLabelEx.Name = "TikuHoseiLabelEx"
        Me.TikuHoseiLabelEx.Size = New System.Drawing.Size(63, 13)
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
        Me.ImageUpComboBoxEx.Location = New System.Drawing.Point(125, 152)
        Me.ImageUpComboBoxEx.Name = "ImageUpComboBoxEx"
        Me.ImageUpComboBoxEx.Size = New System.Drawing.Size(237, 21)
        Me.ImageUpComboBoxEx.TabIndex = 22
        '
        'ImageUpLabelEx
        '
        Me.ImageUpLabelEx.AutoSize = True
        Me.ImageUpLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.ImageUpLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ImageUpLabelEx.Location = New System.Drawing.Point(14, 155)
        Me.ImageUpLabelEx.Name = "ImageUpLabelEx"
        Me.ImageUpLabelEx.Size = New System.Drawing.Size(105, 13)
        Me.ImageUpLabelEx.TabIndex = 21
        Me.ImageUpLabelEx.Text = "現場環境改善費"
        '
        'TyokkinRakusatuRituLabelEx
        '
        Me.TyokkinRakusatuRituLabelEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TyokkinRakusatuRituLabelEx.AutoSize = True
        Me.TyokkinRakusatuRituLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.TyokkinRakusatuRituLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TyokkinRakusatuRituLabelEx.Location = New System.Drawing.Point(692, 87)
        Me.TyokkinRakusatuRituLabelEx.Name = "TyokkinRakusatuRituLabelEx"
        Me.TyokkinRakusatuRituLabelEx.Size = New System.Drawing.Size(77, 13)
        Me.TyokkinRakusatuRituLabelEx.TabIndex = 28
        Me.TyokkinRakusatuRituLabelEx.Text = "直近落札率"
        '
        'TyokkinRakusatuRitTextBoxEx
        '
        Me.TyokkinRakusatuRitTextBoxEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TyokkinRakusatuRitTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.TyokkinRakusatuRitTextBoxEx.CallNameLinkingLabel = "TyokkinRakusatuRituLabelEx"
        Me.TyokkinRakusatuRitTextBoxEx.ClearType = CType(1, Tortalix.Standard.Controls.Definition.ClearTypes)
        Me.TyokkinRakusatuRitTextBoxEx.DecimalPlacesDigits = 1
        Me.TyokkinRakusatuRitTextBoxEx.DefaultValue = "0"
        Me.TyokkinRakusatuRitTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TyokkinRakusatuRitTextBoxEx.InputCharacterType = CType(4, Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes)
        Me.TyokkinRakusatuRitTextBoxEx.IntegerPartDigits = 1
        Me.TyokkinRakusatuRitTextBoxEx.Location = New System.Drawing.Point(723, 103)
        Me.TyokkinRakusatuRitTextBoxEx.Name = "TyokkinRakusatuRitTextBoxEx"
        Me.TyokkinRakusatuRitTextBoxEx.Required = True
        Me.TyokkinRakusatuRitTextBoxEx.Size = New System.Drawing.Size(140, 20)
        Me.TyokkinRakusatuRitTextBoxEx.TabIndex = 29
        Me.TyokkinRakusatuRitTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HeaderPanel.Controls.Add(Me.ReferenceButton)
        Me.HeaderPanel.Controls.Add(Me.CloseButton)
        Me.HeaderPanel.Controls.Add(Me.PrintHyosiButton)
        Me.HeaderPanel.Controls.Add(Me.NewButton)
        Me.HeaderPanel.Controls.Add(Me.PrintUtiwakeButton)
        Me.HeaderPanel.Location = New System.Drawing.Point(0, 0)
        Me.HeaderPanel.Name = "HeaderPanel"
        Me.HeaderPanel.Size = New System.Drawing.Size(1264, 45)
        Me.HeaderPanel.TabIndex = 0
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
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.Image = My.Resources.Resources.close
        Me.InitializeHeaderAndChangeGroupLayout()
        Me.InitializeChangeExpenseLayout()
        Me.InitializeChangeDirectCostLayout()
        Me.InitializeCaptionsAndOriginalGroupLayout()
        Me.InitializeOriginalExpenseLayout()
        Me.InitializeOriginalDirectCostLayout()
        Me.InitializeDayOffAndFormLayout()
    End Sub

End Class
End Namespace
