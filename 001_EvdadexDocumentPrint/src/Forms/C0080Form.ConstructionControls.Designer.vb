Namespace Forms
Partial Class C0080Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    Friend WithEvents KojiKbnLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents KojiNbrLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents KojiNameLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents KojiGenbaLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents KojiSyuLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents MaeKinRituLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents ImageUpLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents JikiHoseiLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents TeityoTakasaLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents TikuHoseiLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents HosyoHohoLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents HatKikanLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents YoteiKakakuLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents SyouhiZeiLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents KojiKbnTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents KojiNbrTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents KojiNameTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents KojiGenbaTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents MaeKinRituTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents JikiHoseiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents TeityoTakasaTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents YoteiKakakuTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents SyouhiZeiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents KojiSyuComboBoxEx As Tortalix.Standard.Controls.ComboBoxEx
    Friend WithEvents ImageUpComboBoxEx As Tortalix.Standard.Controls.ComboBoxEx
    Friend WithEvents TikuHoseiComboBoxEx As Tortalix.Standard.Controls.ComboBoxEx
    Friend WithEvents HosyoHohoComboBoxEx As Tortalix.Standard.Controls.ComboBoxEx
    Friend WithEvents HatKikanComboBoxEx As Tortalix.Standard.Controls.ComboBoxEx
    Friend WithEvents Per0LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents Per1LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents MeterLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents Per2LabelEx As Tortalix.Standard.Controls.LabelEx

    Friend WithEvents TyosaKijyunGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents CpcKasetuLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents CpcChokuLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents Per8LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents Per7LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents Per6LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents Per5LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents Per4LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents Per3LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents CpcEconomyTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents CpcLumpSumTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents CpcIppanTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents CpcGenbaTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents CpcKasetuTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents CpcChokuTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents CpcEconomyLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents CpcLumpSumLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents IppanKanriLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents CpcGenbaLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents TyokuKojiGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents KeihiGaiTyokuTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents KyotuGenGaiTyokuTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents SyobunTyokuTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents KyotuKaGaiTyokuTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents ZentaiTyokuTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents KeihiGaiTyokuLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents TaiyoTyokuLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents KyotuGenGaiTyokuLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents SyobunTyokuLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents KyotuKaGaiTyokuLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents ZentaiTyokuLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents KanzaiTyokuLabelEx As Tortalix.Standard.Controls.LabelEx

End Class
End Namespace
