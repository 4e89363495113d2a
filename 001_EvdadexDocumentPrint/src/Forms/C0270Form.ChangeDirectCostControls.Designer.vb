Namespace Forms
    Partial Class C0270Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

        Friend WithEvents HenNewChokuMushoKashiKikaiHyoukaLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents HenNewChokuKanzaiHiTextBoxEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents HenNewChokuKeihiGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents HenNewChokuGenIppanGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents HenNewChokuKyotuGenbaGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents HenNewChokuKyotuKasetuGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents HenNewChokuShobunLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents HenNewChokuKouHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents HenNewChokuShikyuhinHiKanzaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
        Friend WithEvents HenNewChokuShikyuhinHiKounyuTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
        Friend WithEvents HenNewChokuShikyuhinHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
        Friend WithEvents HenNewChokuMushoKashiKikaiHyoukaTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
        Friend WithEvents HenNewChokuKanzaiHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
        Friend WithEvents HenNewChokuKeihiGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
        Friend WithEvents HenNewChokuKyotuGenbaGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
        Friend WithEvents HenNewChokuKyotuKasetuGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
        Friend WithEvents HenNewChokuShobunTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
        Friend WithEvents HenNewChokuKouHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
        Friend WithEvents HenFirstChokuGenIppanGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
        Friend WithEvents HenFirstChokuShikyuhinHiHikariLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents HenFirstChokuShikyuhinHiKounyuLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents HenFirstChokuShikyuhinHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents HenFirstChokuMushoKashiKikaiHyoukaLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents HenFirstChokuKanzaiHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents HenFirstChokuKeihiGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents HenFirstChokuGenIppanGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents HenFirstChokuKyotuGenbaGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents HenFirstChokuKyotuKasetuGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents HenFirstChokuShobunLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents HenFirstChokuKouHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents HenFirstChokuShikyuhinHiKanzaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
        Friend WithEvents HenFirstChokuShikyuhinHiKounyuTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
        Friend WithEvents HenFirstChokuShikyuhinHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
        Friend WithEvents HenFirstChokuMushoKashiKikaiHyoukaTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
        Friend WithEvents HenFirstChokuKanzaiHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
        Friend WithEvents HenFirstChokuKeihiGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
        Friend WithEvents HenFirstChokuKyotuGenbaGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
        Friend WithEvents HenFirstChokuKyotuKasetuGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
        Friend WithEvents HenFirstChokuShobunTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
        Friend WithEvents HenFirstChokuKouHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
        Friend WithEvents HenSekChokuGenIppanGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
        Friend WithEvents HenSekChokuShikyuhinHiHikariLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents HenSekChokuShikyuhinHiDenryokuLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents HenSekChokuShikyuhinHiKounyuLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents HenSekChokuShikyuhinHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents HenSekChokuMushoKashiKikaiHyoukaLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents HenSekChokuKanzaiHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents HenSekChokuKeihiGaiLabelEx11 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents HenSekChokuKyotuGenbaGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents HenSekChokuKyotuKasetuGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents HenSekChokuShobunLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents HenSekChokuKouHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents HenSekChokuShikyuhinHiKanzaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
        Friend WithEvents HenSekChokuShikyuhinHiKounyuTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
        Friend WithEvents HenSekChokuShikyuhinHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
        Friend WithEvents HenSekChokuMushoKashiKikaiHyoukaTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
        Friend WithEvents HenSekChokuKanzaiHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx

    End Class
End Namespace
