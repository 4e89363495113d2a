Namespace Forms
Partial Class C0240Form
    Inherits Ajc.Standard.ApplicationBaseForm

    Friend WithEvents KeihiHoseiIppanLabelEx As Ajc.Standard.Controls.LabelEx
    Friend WithEvents KoukuDataGridViewEx As Ajc.Standard.Controls.DataGridViewEx
    Friend WithEvents CheckPriceCorrectionPanel As System.Windows.Forms.Panel
    Friend WithEvents CpcEconomyLabelEx1 As Ajc.Standard.Controls.LabelEx
    Friend WithEvents CpcEconomyTextBoxEx As Ajc.Standard.Controls.TextBoxEx
    Friend WithEvents CpcIkkatuLabelEx1 As Ajc.Standard.Controls.LabelEx
    Friend WithEvents CpcLumpSumTextBoxEx As Ajc.Standard.Controls.TextBoxEx
    Friend WithEvents CpcIppanLabelEx1 As Ajc.Standard.Controls.LabelEx
    Friend WithEvents CpcIppanTextBoxEx As Ajc.Standard.Controls.TextBoxEx
    Friend WithEvents CpcGenbaLabelEx1 As Ajc.Standard.Controls.LabelEx
    Friend WithEvents CpcGenbaTextBoxEx As Ajc.Standard.Controls.TextBoxEx
    Friend WithEvents CpcKasetuLabelEx1 As Ajc.Standard.Controls.LabelEx
    Friend WithEvents CpcKasetuTextBoxEx As Ajc.Standard.Controls.TextBoxEx
    Friend WithEvents CpcChokuLabelEx1 As Ajc.Standard.Controls.LabelEx
    Friend WithEvents CpcChokuTextBoxEx As Ajc.Standard.Controls.TextBoxEx
    Friend WithEvents CpcEconomyLabelEx As Ajc.Standard.Controls.LabelEx
    Friend WithEvents CpcGItakuLabelEx As Ajc.Standard.Controls.LabelEx
    Friend WithEvents CpcIppanLabelEx As Ajc.Standard.Controls.LabelEx
    Friend WithEvents CpcGenbaLabelEx As Ajc.Standard.Controls.LabelEx
    Friend WithEvents CpcKasetuLabelEx As Ajc.Standard.Controls.LabelEx
    Friend WithEvents CpcChokuLabelEx As Ajc.Standard.Controls.LabelEx
    Friend WithEvents CheckPriceCorrectionLabelEx As Ajc.Standard.Controls.LabelEx
    Friend WithEvents UchiwakePButton As System.Windows.Forms.Button
    Friend WithEvents UchiwakeCButton As System.Windows.Forms.Button
    Friend WithEvents DaihyoKatagakiComboBoxEx As Ajc.Standard.Controls.ComboBoxEx
    Friend WithEvents HatKikanComboBoxEx As Ajc.Standard.Controls.ComboBoxEx
    Friend WithEvents KyoutuKasetuGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents OtherGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents OtherIkkatuKeijyoLabelEx1 As Ajc.Standard.Controls.LabelEx
    Friend WithEvents OtherShikyuHinHiLabelEx1 As Ajc.Standard.Controls.LabelEx
    Friend WithEvents OtherKeihiGaiLabelEx1 As Ajc.Standard.Controls.LabelEx
    Friend WithEvents OtherGenbaKanriHiLabelEx1 As Ajc.Standard.Controls.LabelEx
    Friend WithEvents OtherShobunHiLabelEx1 As Ajc.Standard.Controls.LabelEx
    Friend WithEvents OtherSummaryLabelEx1 As Ajc.Standard.Controls.LabelEx
    Friend WithEvents OtherIkkatuKeijyoTextBoxEx As Ajc.Standard.Controls.TextBoxEx
    Friend WithEvents OtherShikyuHinHiTextBoxEx As Ajc.Standard.Controls.TextBoxEx
    Friend WithEvents OtherKeihiGaiTextBoxEx As Ajc.Standard.Controls.TextBoxEx
    Friend WithEvents OtherGenbaKanriHiTextBoxEx As Ajc.Standard.Controls.TextBoxEx
    Friend WithEvents OtherShobunHiTextBoxEx As Ajc.Standard.Controls.TextBoxEx
    Friend WithEvents OtherSummaryTextBoxEx As Ajc.Standard.Controls.TextBoxEx
    Friend WithEvents OtherIkkatuKeijyoLabelEx As Ajc.Standard.Controls.LabelEx
    Friend WithEvents OtherShikyuHinHiLabelEx As Ajc.Standard.Controls.LabelEx
    Friend WithEvents OtherKeihiGaiLabelEx As Ajc.Standard.Controls.LabelEx
    Friend WithEvents OtherGenbaKanriHiLabelEx As Ajc.Standard.Controls.LabelEx
    Friend WithEvents OtherShobunHiLabelEx As Ajc.Standard.Controls.LabelEx
    Friend WithEvents OtherSummaryLabelEx As Ajc.Standard.Controls.LabelEx
    Friend WithEvents JigyoGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents JigyoSikyuLabelEx1 As Ajc.Standard.Controls.LabelEx
    Friend WithEvents JigyoSikyuTextBoxEx As Ajc.Standard.Controls.TextBoxEx
    Friend WithEvents JigyoSikyuLabelEx As Ajc.Standard.Controls.LabelEx
    Friend WithEvents JigyoKeihiGaiLabelEx1 As Ajc.Standard.Controls.LabelEx
    Friend WithEvents JigyoKeihiGaiTextBoxEx As Ajc.Standard.Controls.TextBoxEx
    Friend WithEvents JigyoKeihiGaiLabelEx As Ajc.Standard.Controls.LabelEx
    Friend WithEvents JigyoGenIppanGaiLabelEx2 As Ajc.Standard.Controls.LabelEx
    Friend WithEvents JigyoGenIppanGaiTextBoxEx As Ajc.Standard.Controls.TextBoxEx
    Friend WithEvents JigyoGenIppanGaiLabelEx As Ajc.Standard.Controls.LabelEx
    Friend WithEvents JigyoSonshituBoushiShisetuHiLabelEx1 As Ajc.Standard.Controls.LabelEx
    Friend WithEvents JigyoSonshituBoushiShisetuHiTextBoxEx As Ajc.Standard.Controls.TextBoxEx
    Friend WithEvents JigyoSonshituBoushiShisetuHiLabelEx As Ajc.Standard.Controls.LabelEx
    Friend WithEvents ChokuKouHiGroupBox As System.Windows.Forms.GroupBox
End Class
End Namespace
