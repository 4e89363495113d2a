Namespace Forms
Partial Class C0240Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    Friend WithEvents KeihiHoseiIppanLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents KoukuDataGridViewEx As Tortalix.Standard.Controls.DataGridViewEx
    Friend WithEvents CheckPriceCorrectionPanel As System.Windows.Forms.Panel
    Friend WithEvents CpcEconomyLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents CpcEconomyTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents CpcIkkatuLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents CpcLumpSumTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents CpcIppanLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents CpcIppanTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents CpcGenbaLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents CpcGenbaTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents CpcKasetuLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents CpcKasetuTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents CpcChokuLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents CpcChokuTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents CpcEconomyLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents CpcGItakuLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents CpcIppanLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents CpcGenbaLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents CpcKasetuLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents CpcChokuLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents CheckPriceCorrectionLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents UchiwakePButton As System.Windows.Forms.Button
    Friend WithEvents UchiwakeCButton As System.Windows.Forms.Button
    Friend WithEvents DaihyoKatagakiComboBoxEx As Tortalix.Standard.Controls.ComboBoxEx
    Friend WithEvents HatKikanComboBoxEx As Tortalix.Standard.Controls.ComboBoxEx
    Friend WithEvents KyoutuKasetuGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents OtherGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents OtherIkkatuKeijyoLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents OtherShikyuHinHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents OtherKeihiGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents OtherGenbaKanriHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents OtherShobunHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents OtherSummaryLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents OtherIkkatuKeijyoTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents OtherShikyuHinHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents OtherKeihiGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents OtherGenbaKanriHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents OtherShobunHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents OtherSummaryTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents OtherIkkatuKeijyoLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents OtherShikyuHinHiLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents OtherKeihiGaiLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents OtherGenbaKanriHiLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents OtherShobunHiLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents OtherSummaryLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents JigyoGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents JigyoSikyuLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents JigyoSikyuTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents JigyoSikyuLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents JigyoKeihiGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents JigyoKeihiGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents JigyoKeihiGaiLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents JigyoGenIppanGaiLabelEx2 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents JigyoGenIppanGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents JigyoGenIppanGaiLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents JigyoSonshituBoushiShisetuHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents JigyoSonshituBoushiShisetuHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents JigyoSonshituBoushiShisetuHiLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents ChokuKouHiGroupBox As System.Windows.Forms.GroupBox
End Class
End Namespace
