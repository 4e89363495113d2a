Imports Tortalix.Standard.Controls

Namespace Forms
Partial Class C0290Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    Friend WithEvents ChokuShikyuhinHiKanzaiLabelEx1 As LabelEx
    Friend WithEvents ChokuShikyuhinHiDenryokuLabelEx1 As LabelEx
    Friend WithEvents ChokuShikyuhinHiKounyuLabelEx1 As LabelEx
    Friend WithEvents ChokuShikyuhinHiLabelEx1 As LabelEx
    Friend WithEvents ChokuMushoKashiKikaiHyoukaLabelEx1 As LabelEx
    Friend WithEvents ChokuKanzaiHiLabelEx1 As LabelEx
    Friend WithEvents ChokuKeihiGaiLabelEx11 As LabelEx
    Friend WithEvents ChokuKyotuGenbaGaiLabelEx1 As LabelEx
    Friend WithEvents ChokuKyotuKasetuGaiLabelEx1 As LabelEx
    Friend WithEvents ChokuShobunLabelEx1 As LabelEx
    Friend WithEvents ChokuKouHiLabelEx1 As LabelEx
    Friend WithEvents ChokuShikyuhinHiKanzaiTextBoxEx As TextBoxEx
    Friend WithEvents ChokuShikyuhinHiKounyuTextBoxEx As TextBoxEx
    Friend WithEvents ChokuShikyuhinHiTextBoxEx As TextBoxEx
    Friend WithEvents ChokuMushoKashiKikaiHyoukaTextBoxEx As TextBoxEx
    Friend WithEvents ChokuKanzaiHiTextBoxEx As TextBoxEx
    Friend WithEvents ChokuKeihiGaiTextBoxEx As TextBoxEx
    Friend WithEvents ChokuKyotuGenbaGaiTextBoxEx As TextBoxEx
    Friend WithEvents ChokuKyotuKasetuGaiTextBoxEx As TextBoxEx
    Friend WithEvents ChokuShobunTextBoxEx As TextBoxEx
    Friend WithEvents ChokuKouHiTextBoxEx As TextBoxEx
    Friend WithEvents ChokuShikyuhinHiKanzaiLabelEx As LabelEx
    Friend WithEvents ChokuShikyuhinHiKounyuLabelEx As LabelEx
    Friend WithEvents ChokuShikyuhinHiLabelEx As LabelEx
    Friend WithEvents ChokuMushoKashiKikaiHyoukaLabelEx As LabelEx
    Friend WithEvents ChokuKanzaiHiLabelEx As LabelEx
    Friend WithEvents ChokuKeihiGaiLabelEx As LabelEx
    Friend WithEvents ChokuKyotuGenbaGaiLabelEx As LabelEx
    Friend WithEvents ChokuKyotuKasetuGaiLabelEx As LabelEx
    Friend WithEvents ChokuShobunLabelEx As LabelEx
    Friend WithEvents ChokuKouHiLabelEx As LabelEx
    Friend WithEvents ImageUpLabelEx As LabelEx
    Friend WithEvents AreaCorrectionLabelEx As LabelEx
    Friend WithEvents KosyuLabelEx As LabelEx
    Friend WithEvents PrintGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents TypeOfWorkComboBoxEx As ComboBoxEx
    Friend WithEvents TypeOfWorkLabelEx As LabelEx
    Friend WithEvents NyusatuYMDDateTimePickerEx As DateTimePickerEx
    Friend WithEvents NyusatuYMDLabelEx As LabelEx
    Friend WithEvents DaihyoKatagakiComboBoxEx As ComboBoxEx
    Friend WithEvents FormatPanel As System.Windows.Forms.Panel
    Friend WithEvents FormatRadioButtonEx1 As RadioButtonEx
    Friend WithEvents FormatRadioButtonEx2 As RadioButtonEx
    Friend WithEvents DispKuraiComboBoxEx As ComboBoxEx
    Friend WithEvents TankaRateTextBoxEx As TextBoxEx
    Friend WithEvents OwnerNameTextBoxEx As TextBoxEx
    Friend WithEvents TraderAdrsTextBoxEx As TextBoxEx
    Friend WithEvents TraderNameTextBoxEx As TextBoxEx
    Friend WithEvents DispKuraiLabelEx As LabelEx
    Friend WithEvents TankaRateLabelEx As LabelEx
    Friend WithEvents OwnerNameLabelEx As LabelEx
    Friend WithEvents TraderAdrsLabelEx As LabelEx
    Friend WithEvents TraderNameLabelEx As LabelEx
    Friend WithEvents KeisyoComboBoxEx As ComboBoxEx
    Friend WithEvents Atena1ComboBoxEx As ComboBoxEx
    Friend WithEvents Atena0ComboBoxEx As ComboBoxEx
    Friend WithEvents Atena1LabelEx As LabelEx
    Friend WithEvents Atena0LabelEx As LabelEx
    Friend WithEvents FormatLabelEx As LabelEx
    Friend WithEvents KeihiHoseiGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents LabelEx3 As LabelEx
    Friend WithEvents LabelEx2 As LabelEx

End Class
End Namespace
