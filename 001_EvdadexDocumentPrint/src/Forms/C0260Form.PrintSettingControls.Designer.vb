Namespace Forms
Partial Class C0260Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    Friend WithEvents ChokuShikyuhinHiKanzaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents ChokuShikyuhinHiDenryokuLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents ChokuShikyuhinHiKounyuLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents ChokuShikyuhinHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents ChokuMushoKashiKikaiHyoukaLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents ChokuKanzaiHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents ChokuKeihiGaiLabelEx11 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents ChokuKyotuGenbaGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents ChokuKyotuKasetuGaiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents ChokuShobunLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents ChokuKouHiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents ChokuShikyuhinHiKanzaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents ChokuShikyuhinHiKounyuTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents ChokuShikyuhinHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents ChokuMushoKashiKikaiHyoukaTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents ChokuKanzaiHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents ChokuKeihiGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents ChokuKyotuGenbaGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents ChokuKyotuKasetuGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents ChokuShobunTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents ChokuKouHiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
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
    Friend WithEvents ImageUpLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents AreaCorrectionLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents KosyuLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents PrintGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents TypeOfWorkComboBoxEx As Tortalix.Standard.Controls.ComboBoxEx
    Friend WithEvents TypeOfWorkLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents NyusatuYMDDateTimePickerEx As Tortalix.Standard.Controls.DateTimePickerEx
    Friend WithEvents NyusatuYMDLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents DaihyoKatagakiComboBoxEx As Tortalix.Standard.Controls.ComboBoxEx
    Friend WithEvents FormatPanel As System.Windows.Forms.Panel
    Friend WithEvents FormatRadioButtonEx1 As Tortalix.Standard.Controls.RadioButtonEx
    Friend WithEvents FormatRadioButtonEx2 As Tortalix.Standard.Controls.RadioButtonEx
    Friend WithEvents DispKuraiComboBoxEx As Tortalix.Standard.Controls.ComboBoxEx
    Friend WithEvents TankaRateTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents OwnerNameTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents TraderAdrsTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents TraderNameTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents DispKuraiLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents TankaRateLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents OwnerNameLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents TraderAdrsLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents TraderNameLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents KeisyoComboBoxEx As Tortalix.Standard.Controls.ComboBoxEx
    Friend WithEvents Atena1ComboBoxEx As Tortalix.Standard.Controls.ComboBoxEx
    Friend WithEvents Atena0ComboBoxEx As Tortalix.Standard.Controls.ComboBoxEx
    Friend WithEvents Atena1LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents Atena0LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents FormatLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents KeihiHoseiGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents LabelEx3 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents LabelEx2 As Tortalix.Standard.Controls.LabelEx
End Class
End Namespace
