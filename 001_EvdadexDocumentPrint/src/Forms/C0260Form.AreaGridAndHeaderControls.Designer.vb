Namespace Forms
Partial Class C0260Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    Friend WithEvents KeihiHoseiKojiPriceHenTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents KeihiHoseiIppanHenTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents KeihiHoseiKojiPriceTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents KeihiHoseiIppanTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents KeihiHoseiKojiPriceLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents KeihiHoseiIppanLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents KoukuDataGridViewEx As Tortalix.Standard.Controls.DataGridViewEx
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
    Friend WithEvents KojiPanel2 As System.Windows.Forms.Panel
    Friend WithEvents LabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents PriceRoundUpCheckBoxEx1 As Tortalix.Standard.Controls.CheckBoxEx
    Friend WithEvents TeichoHeightTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents TeichoHeightLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents HosyoComboBoxEx As Tortalix.Standard.Controls.ComboBoxEx
    Friend WithEvents HosyoLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents BeforPayLateLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents BeforPayRateTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents BeforPayRateLabelEx2 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents JikiHoseiLabelEx2 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents JikiHoseiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents JikiHoseiLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents KojiPanel1 As System.Windows.Forms.Panel
    Friend WithEvents UnitPriceAppYmdLabelEx4 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents HatKikanComboBoxEx As Tortalix.Standard.Controls.ComboBoxEx
    Friend WithEvents UnitPriceAppYmdLabelEx2 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents KojiNameTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents KojiNbrLabelEx2 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents KojiNbrLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents KojiNameLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents OrderOrganLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents KojiPlaceLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents ConsumptionTaxLabelEx2 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents ConsumptionTaxTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents ConsumptionTaxLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents KojiPlaceTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents UnitPriceAppYmdLabelEx1 As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents FirstOrChangeComboBoxEx As Tortalix.Standard.Controls.ComboBoxEx
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents UchiwakePButton As System.Windows.Forms.Button
    Friend WithEvents UchiwakeCButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents StandardPriceButton As System.Windows.Forms.Button
    Friend WithEvents StandardPrintButton As System.Windows.Forms.Button
    Friend WithEvents KojiSelectButton As System.Windows.Forms.Button
    Friend WithEvents NewButton As System.Windows.Forms.Button
    Friend WithEvents ReferenceButton As System.Windows.Forms.Button
    Friend WithEvents OldIppanCheckBoxEx As Tortalix.Standard.Controls.CheckBoxEx
    Friend WithEvents HasuCheckBoxEx1 As Tortalix.Standard.Controls.CheckBoxEx
    Friend WithEvents ImageUpGroupBox As System.Windows.Forms.GroupBox
End Class
End Namespace
