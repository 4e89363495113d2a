Namespace Forms
Partial Class C0270Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    Friend WithEvents HenSekChokuKeihiGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents HenSekChokuKyotuGenbaGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents HenSekChokuKyotuKasetuGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents HenSekChokuShobunTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents HenSekChokuKouHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents NewChokuGenIppanGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents NewChokuShikyuhinHiHikariLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents NewChokuShikyuhinHiKounyuLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents NewChokuShikyuhinHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents NewChokuMushoKashiKikaiHyoukaLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents NewChokuKanzaiHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents NewChokuKeihiGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents NewChokuGenIppanGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents NewChokuKyotuGenbaGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents NewChokuKyotuKasetuGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents NewChokuShobunLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents NewFirstChokuKouHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents NewChokuShikyuhinHiKanzaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents NewChokuShikyuhinHiKounyuTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents NewChokuShikyuhinHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents NewChokuMushoKashiKikaiHyoukaTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents NewChokuKanzaiHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents NewChokuKeihiGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents NewChokuKyotuGenbaGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents NewChokuKyotuKasetuGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents NewChokuShobunTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents NewChokuKouHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents FirstChokuGenIppanGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents FirstChokuShikyuhinHiHikariLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents FirstChokuShikyuhinHiKounyuLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents FirstChokuShikyuhinHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents FirstChokuMushoKashiKikaiHyoukaLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents FirstChokuKanzaiHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents FirstChokuKeihiGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents FirstChokuGenIppanGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents FirstChokuKyotuGenbaGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents FirstChokuKyotuKasetuGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents FirstChokuShobunLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents FirstChokuKouHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents FirstChokuShikyuhinHiKanzaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents FirstChokuShikyuhinHiKounyuTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents FirstChokuShikyuhinHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents FirstChokuMushoKashiKikaiHyoukaTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents FirstChokuKanzaiHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents FirstChokuKeihiGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents FirstChokuKyotuGenbaGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents FirstChokuKyotuKasetuGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents FirstChokuShobunTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents FirstChokuKouHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents SekChokuKouHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents SekChokuGenIppanGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents SekChokuShikyuhinHiHikariLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents SekChokuShikyuhinHiDenryokuLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents SekChokuShikyuhinHiKounyuLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents SekChokuShikyuhinHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents SekChokuMushoKashiKikaiHyoukaLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents SekChokuKanzaiHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents SekChokuKeihiGaiLabelEx11 As Tortalix.Standard.Controls.LabelEx
End Class
End Namespace
