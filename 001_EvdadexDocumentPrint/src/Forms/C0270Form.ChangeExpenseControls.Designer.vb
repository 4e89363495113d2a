Namespace Forms
Partial Class C0270Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    Friend WithEvents SekChokuKyotuGenbaGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents SekChokuKyotuKasetuGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents SekChokuShobunLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents SekChokuShikyuhinHiKanzaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents SekChokuShikyuhinHiKounyuTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents SekChokuShikyuhinHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents SekChokuMushoKashiKikaiHyoukaTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents SekChokuKanzaiHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents SekChokuKeihiGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents SekChokuKyotuGenbaGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents SekChokuKyotuKasetuGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents SekChokuShobunTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents SekChokuKouHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents ChokuGenIppanGaiLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents ChokuShikyuhinHiKanzaiLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents ChokuShikyuhinHiKounyuLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents ChokuShikyuhinHiLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents ChokuMushoKashiKikaiHyoukaLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents ChokuKanzaiHiLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents ChokuKeihiGaiLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents ChokuKyotuGenbaGaiLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents ChokuKyotuKasetuGaiLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents ChokuShobunLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents ChokuKouHiLabelEx As Tortalix.Standard.Controls.LabelEx

    Friend WithEvents HenNewOtherIkkatuKeijyoLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents HenNewOtherShikyuHinHiOtherLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents HenNewOtherKeihiGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents HenNewOtherGenbaKanriHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents HenNewOtherShobunHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents HenNewOtherSummaryLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents HenNewOtherIkkatuKeijyoTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents HenNewOtherShikyuHinHiOtherTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents HenNewOtherKeihiGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents HenNewOtherGenbaKanriHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents HenNewOtherShobunHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents HenNewOtherSummaryTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents HenNewJigyoSikyuLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents HenNewJigyoSikyuTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents HenNewJigyoKeihiGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents HenNewJigyoKeihiGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents HenNewJigyoGenIppanGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents HenNewJigyoGenIppanGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents HenNewJigyoSonshituBoushiShisetuHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents HenNewJigyoSonshituBoushiShisetuHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents HenFirstOtherIkkatuKeijyoLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents HenFirstOtherShikyuHinHiOtherLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents HenFirstOtherKeihiGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents HenFirstOtherGenbaKanriHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents HenFirstOtherShobunHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents HenFirstOtherSummaryLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents HenFirstOtherIkkatuKeijyoTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents HenFirstOtherShikyuHinHiOtherTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents HenFirstOtherKeihiGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents HenFirstOtherGenbaKanriHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents HenFirstOtherShobunHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents HenFirstOtherSummaryTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents HenFirstJigyoSikyuLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents HenFirstJigyoSikyuTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
End Class
End Namespace
