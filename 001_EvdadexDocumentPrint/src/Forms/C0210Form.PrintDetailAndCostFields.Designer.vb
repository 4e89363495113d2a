Namespace Forms
Partial Class C0210Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    Friend WithEvents NyusatuYmdLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents KoujiKakakuHenTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents KojiKakakuTouTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents KojiKakakuLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents DairiNameLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents DaihyoNameLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents ZaiMarumeRadioButtonEx As Tortalix.Standard.Controls.RadioButtonEx
    Friend WithEvents KojiMarumeRadioButtonEx As Tortalix.Standard.Controls.RadioButtonEx
    Friend WithEvents HyoujiLevelComboBoxEx As Tortalix.Standard.Controls.ComboBoxEx
    Friend WithEvents HyoujiLevelLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents HirituTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents HirituLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents DairiNameTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents DaihyoNameTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents DaihyoKatagakiComboBoxEx As Tortalix.Standard.Controls.ComboBoxEx
    Friend WithEvents GyoAddressTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents RangaiCheckBoxEx As Tortalix.Standard.Controls.CheckBoxEx
    Friend WithEvents GyoNameTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents KeisyoComboBoxEx As Tortalix.Standard.Controls.ComboBoxEx
    Friend WithEvents Atena1ComboBoxEx As Tortalix.Standard.Controls.ComboBoxEx
    Friend WithEvents Atena0ComboBoxEx As Tortalix.Standard.Controls.ComboBoxEx
    Friend WithEvents KosyuDataGridViewEx As Tortalix.Standard.Controls.DataGridViewEx
    Friend WithEvents TyokuKojiGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Yen4LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents Yen3LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents Yen2LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents Yen1LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents TyokuKyotuGenGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents TyokuSyobunTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents TyokuKyotuKaGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents TyokuKyotuGenGaiLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents TyokuSyobunLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents TyokuKyotuKaGaiLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents KyotuTumiGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Yen10LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents Yen9LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents Yen7LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents Yen6LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents TyokunSikyuHikariTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents TyokuSikyuKetaTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents TyokuKanzaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents TyokunSikyuHikariLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents TyokuSikyuKetaLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents TyokuKanzaiLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents TyokuKeihiGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents TyokuKeihiGaiLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents SonbouSisetuGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Yen21LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents JigyoSonBouTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents JigyoSonBouLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents Yen22LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents JigyoGenGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents JigyoGenGaiLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents Yen23LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents JigyoKeihiGaiTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents JigyoKeihiGaiLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents Yen24LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents JigyoSikyuSonTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents JigyoSikyuSonLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents UtiwakeDataGridViewEx As Tortalix.Standard.Controls.DataGridViewEx
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
End Class
End Namespace
