Namespace Forms
Partial Class C0240Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    Friend WithEvents ChokuGenIppanGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents ChokuGenIppanGaiLabelEx As Tortalix.Standard.Controls.LabelEx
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
    Friend WithEvents LabelEx3 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents LabelEx2 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents KeihiHoseiKojiPriceHenTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents KeihiHoseiIppanHenTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents DayOffPanel As System.Windows.Forms.Panel
    Friend WithEvents DayOffHenComboBoxEx As Tortalix.Standard.Controls.ComboBoxEx
    Friend WithEvents DayOffTouComboBoxEx As Tortalix.Standard.Controls.ComboBoxEx
    Friend WithEvents DayOffLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents Hen1LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents Tou1LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents NyusatuYMDLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents NyusatuYMDDateTimePickerEx As Tortalix.Standard.Controls.DateTimePickerEx
    Friend WithEvents TypeOfWorkComboBoxEx As Tortalix.Standard.Controls.ComboBoxEx
    Friend WithEvents TypeOfWorkLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents UnitPriceAppYmdLabelEx4 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents Kouku1Column As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Kouku2Column As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Kouku3Column As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Kouku4Column As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Kouku5Column As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Kouku6Column As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Kouku7Column As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Kouku8Column As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Kouku9Column As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Kouku10Column As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CpcLumpLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents ImageUpGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents HalfRadioButtonEx As Tortalix.Standard.Controls.RadioButtonEx
    Friend WithEvents AllRadioButtonEx As Tortalix.Standard.Controls.RadioButtonEx
End Class
End Namespace
