Namespace Forms
Partial Class C0240Form
    Inherits ApplicationBaseForm

    Friend WithEvents ChokuGenIppanGaiTextBoxEx As Ajc.Standard.Controls.TextBoxEx
    Friend WithEvents ChokuGenIppanGaiLabelEx As Ajc.Standard.Controls.LabelEx
    Friend WithEvents ChokuShikyuhinHiKanzaiLabelEx1 As Ajc.Standard.Controls.LabelEx
    Friend WithEvents ChokuShikyuhinHiDenryokuLabelEx1 As Ajc.Standard.Controls.LabelEx
    Friend WithEvents ChokuShikyuhinHiKounyuLabelEx1 As Ajc.Standard.Controls.LabelEx
    Friend WithEvents ChokuShikyuhinHiLabelEx1 As Ajc.Standard.Controls.LabelEx
    Friend WithEvents ChokuMushoKashiKikaiHyoukaLabelEx1 As Ajc.Standard.Controls.LabelEx
    Friend WithEvents ChokuKanzaiHiLabelEx1 As Ajc.Standard.Controls.LabelEx
    Friend WithEvents ChokuKeihiGaiLabelEx11 As Ajc.Standard.Controls.LabelEx
    Friend WithEvents ChokuKyotuGenbaGaiLabelEx1 As Ajc.Standard.Controls.LabelEx
    Friend WithEvents ChokuKyotuKasetuGaiLabelEx1 As Ajc.Standard.Controls.LabelEx
    Friend WithEvents ChokuShobunLabelEx1 As Ajc.Standard.Controls.LabelEx
    Friend WithEvents ChokuKouHiLabelEx1 As Ajc.Standard.Controls.LabelEx
    Friend WithEvents ChokuShikyuhinHiKanzaiTextBoxEx As Ajc.Standard.Controls.TextBoxEx
    Friend WithEvents ChokuShikyuhinHiKounyuTextBoxEx As Ajc.Standard.Controls.TextBoxEx
    Friend WithEvents ChokuShikyuhinHiTextBoxEx As Ajc.Standard.Controls.TextBoxEx
    Friend WithEvents ChokuMushoKashiKikaiHyoukaTextBoxEx As Ajc.Standard.Controls.TextBoxEx
    Friend WithEvents ChokuKanzaiHiTextBoxEx As Ajc.Standard.Controls.TextBoxEx
    Friend WithEvents ChokuKeihiGaiTextBoxEx As Ajc.Standard.Controls.TextBoxEx
    Friend WithEvents ChokuKyotuGenbaGaiTextBoxEx As Ajc.Standard.Controls.TextBoxEx
    Friend WithEvents ChokuKyotuKasetuGaiTextBoxEx As Ajc.Standard.Controls.TextBoxEx
    Friend WithEvents ChokuShobunTextBoxEx As Ajc.Standard.Controls.TextBoxEx
    Friend WithEvents ChokuKouHiTextBoxEx As Ajc.Standard.Controls.TextBoxEx
    Friend WithEvents ChokuShikyuhinHiKanzaiLabelEx As Ajc.Standard.Controls.LabelEx
    Friend WithEvents ChokuShikyuhinHiKounyuLabelEx As Ajc.Standard.Controls.LabelEx
    Friend WithEvents ChokuShikyuhinHiLabelEx As Ajc.Standard.Controls.LabelEx
    Friend WithEvents ChokuMushoKashiKikaiHyoukaLabelEx As Ajc.Standard.Controls.LabelEx
    Friend WithEvents ChokuKanzaiHiLabelEx As Ajc.Standard.Controls.LabelEx
    Friend WithEvents ChokuKeihiGaiLabelEx As Ajc.Standard.Controls.LabelEx
    Friend WithEvents ChokuKyotuGenbaGaiLabelEx As Ajc.Standard.Controls.LabelEx
    Friend WithEvents ChokuKyotuKasetuGaiLabelEx As Ajc.Standard.Controls.LabelEx
    Friend WithEvents ChokuShobunLabelEx As Ajc.Standard.Controls.LabelEx
    Friend WithEvents ChokuKouHiLabelEx As Ajc.Standard.Controls.LabelEx
    Friend WithEvents LabelEx3 As Ajc.Standard.Controls.LabelEx
    Friend WithEvents LabelEx2 As Ajc.Standard.Controls.LabelEx
    Friend WithEvents KeihiHoseiKojiPriceHenTextBoxEx As Ajc.Standard.Controls.TextBoxEx
    Friend WithEvents KeihiHoseiIppanHenTextBoxEx As Ajc.Standard.Controls.TextBoxEx
    Friend WithEvents DayOffPanel As System.Windows.Forms.Panel
    Friend WithEvents DayOffHenComboBoxEx As Ajc.Standard.Controls.ComboBoxEx
    Friend WithEvents DayOffTouComboBoxEx As Ajc.Standard.Controls.ComboBoxEx
    Friend WithEvents DayOffLabelEx As Ajc.Standard.Controls.LabelEx
    Friend WithEvents Hen1LabelEx As Ajc.Standard.Controls.LabelEx
    Friend WithEvents Tou1LabelEx As Ajc.Standard.Controls.LabelEx
    Friend WithEvents NyusatuYMDLabelEx As Ajc.Standard.Controls.LabelEx
    Friend WithEvents NyusatuYMDDateTimePickerEx As Ajc.Standard.Controls.DateTimePickerEx
    Friend WithEvents TypeOfWorkComboBoxEx As Ajc.Standard.Controls.ComboBoxEx
    Friend WithEvents TypeOfWorkLabelEx As Ajc.Standard.Controls.LabelEx
    Friend WithEvents UnitPriceAppYmdLabelEx4 As Ajc.Standard.Controls.LabelEx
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
    Friend WithEvents CpcLumpLabelEx As Ajc.Standard.Controls.LabelEx
    Friend WithEvents ImageUpGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents HalfRadioButtonEx As Ajc.Standard.Controls.RadioButtonEx
    Friend WithEvents AllRadioButtonEx As Ajc.Standard.Controls.RadioButtonEx
End Class
End Namespace
