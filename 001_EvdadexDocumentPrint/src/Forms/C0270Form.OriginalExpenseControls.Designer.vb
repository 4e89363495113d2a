Namespace Forms
Partial Class C0270Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    Friend WithEvents HenFirstJigyoKeihiGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents HenFirstJigyoKeihiGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents HenFirstJigyoGenIppanGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents HenFirstJigyoGenIppanGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents HenFirstJigyoSonshituBoushiShisetuHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents HenFirstJigyoSonshituBoushiShisetuHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents HenSekOtherIkkatuKeijyoLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents HenSekOtherShikyuHinHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents HenSekOtherKeihiGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents HenSekOtherGenbaKanriHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents HenSekOtherShobunHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents HenSekOtherSummaryLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents HenSekOtherIkkatuKeijyoTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents HenSekOtherShikyuHinHiOtherTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents HenSekOtherKeihiGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents HenSekOtherGenbaKanriHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents HenSekOtherShobunHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents HenSekOtherSummaryTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents HenSekJigyoSikyuLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents HenSekJigyoSikyuTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents HenSekJigyoKeihiGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents HenSekJigyoKeihiGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents HenSekJigyoGenIppanGaiLabelEx2 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents HenSekJigyoGenIppanGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents HenSekJigyoSonshituBoushiShisetuHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents HenSekJigyoSonshituBoushiShisetuHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents OtherIkkatuKeijyoLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents OtherShikyuHinHiLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents OtherKeihiGaiLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents OtherGenbaKanriHiLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents OtherShobunHiLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents OtherSummaryLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents JigyoSikyuLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents JigyoKeihiGaiLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents JigyoGenIppanGaiLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents JigyoSonshituBoushiShisetuHiLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents NewOtherIkkatuKeijyoLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents NewOtherShikyuHinHiOtherLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents NewOtherKeihiGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents NewOtherGenbaKanriHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents NewOtherShobunHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents NewOtherSummaryLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents NewOtherIkkatuKeijyoTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents NewOtherShikyuHinHiOtherTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents NewOtherKeihiGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents NewOtherGenbaKanriHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents NewOtherShobunHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents NewOtherSummaryTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents NewJigyoSikyuLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents NewJigyoSikyuTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents NewJigyoKeihiGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents NewJigyoKeihiGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents NewJigyoGenIppanGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents NewJigyoGenIppanGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents NewJigyoSonshituBoushiShisetuHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents NewJigyoSonshituBoushiShisetuHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents FirstOtherIkkatuKeijyoLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents FirstOtherShikyuHinHiOtherLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents FirstOtherKeihiGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx

End Class
End Namespace
