' Declares the designer half of a Windows Forms screen built on ApplicationBaseForm. It holds its
' panels, labels, text boxes, combo boxes, check boxes and radio buttons as WithEvents fields, so
' Handles clauses in other parts of the class can bind to them. It also keeps private state for
' printing: a report DataSet, calculation lists and flags, all created with the instance. The
' constructor must run InitializeComponent before any handler or member touches a control. Dispose
' releases the component container and then always hands off to the base form.
Imports Tortalix.Standard.Components
Imports Tortalix.Standard.Components.Logging
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Data.Components
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common.Components
Imports Evdadex.Common.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Components
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.Operation.Components.Menu

Namespace Forms
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Public Class C0230Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

        'Windows フォーム デザイナーで必要です。
        Private components As System.ComponentModel.IContainer

        ''' <summary>
        ''' Each WithEvents field is Nothing until InitializeComponent assigns it. Assigning a
        ''' different control to one of them moves its Handles wiring from the old control to the
        ''' new one.
        ''' </summary>
        Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
        Friend WithEvents CloseButton As System.Windows.Forms.Button
        Friend WithEvents CheckPriceButton As System.Windows.Forms.Button
        Friend WithEvents ReferenceButton As System.Windows.Forms.Button
        Friend WithEvents KojiPanel1 As System.Windows.Forms.Panel
        Friend WithEvents AreaLabelEx As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents AreaLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents KojiNbrLabelEx2 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents KojiNbrLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents KojiNameLabelEx As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents KojiPlaceLabelEx As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents KousyuComboBoxEx As Tortalix.Standard.Controls.ComboBoxEx
        Friend WithEvents KousyuLabelEx As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents KojiPlaceLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents KojiNameLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents UnitPriceAppYmdLabelEx2 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents OrderOrganLabelEx2 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents OrderOrganLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents ConsumptionTaxLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents UnitPriceAppYmdLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents KojiPanel4 As System.Windows.Forms.Panel
        Friend WithEvents YoteiPriceLabelEx As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents YoteiPriceLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents YoteiPriceTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
        Friend WithEvents MakeMdLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents MakeMdLabelEx As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents PriceRoundUpCheckBoxEx1 As Tortalix.Standard.Controls.CheckBoxEx
        Friend WithEvents KojiPanel3 As System.Windows.Forms.Panel
        Friend WithEvents SignDigitLabelEx2 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents SingDigitLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents CheckPriceCorrectionPanel As System.Windows.Forms.Panel
        Friend WithEvents CpcEconomyLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents CpcEconomyTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
        Friend WithEvents CpcIkkatuLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents CpcLumpSumTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
        Friend WithEvents CpcIppanLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents CpcIppanTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
        Friend WithEvents CpcGenbaLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents CpcGenbaTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
        Friend WithEvents CpcKasetuLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents CpcKasetuTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
        Friend WithEvents CpcChokuLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents CpcChokuTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
        Friend WithEvents CpcEconomyLabelEx As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents CpcLumpSumLabelEx As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents CpcIppanLabelEx As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents CpcGenbaLabelEx As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents CpcKasetuLabelEx As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents CpcChokuLabelEx As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents CheckPriceCorrectionLabelEx As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents MarumePanel As System.Windows.Forms.Panel
        Friend WithEvents MarumePanel1 As System.Windows.Forms.Panel
        Friend WithEvents MarumeRadioButtonEx2 As Tortalix.Standard.Controls.RadioButtonEx
        Friend WithEvents MarumeRadioButtonEx1 As Tortalix.Standard.Controls.RadioButtonEx
        Friend WithEvents MarumeLabelEx As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents WaterGroupBox1 As System.Windows.Forms.GroupBox
        Friend WithEvents ImageUpRadioButtonEx As Tortalix.Standard.Controls.RadioButtonEx
        Friend WithEvents ImageUpRadioButtonEx1 As Tortalix.Standard.Controls.RadioButtonEx
        Friend WithEvents HasuComboBoxEx1 As Tortalix.Standard.Controls.ComboBoxEx
        Friend WithEvents HasuLabelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents HasuCheckBoxEx1 As Tortalix.Standard.Controls.CheckBoxEx
        Friend WithEvents ConsumptionTaxLavelEx1 As Tortalix.Standard.Controls.LabelEx
        Friend WithEvents CpcLumpLabelEx As Tortalix.Standard.Controls.LabelEx

        ''' <summary>
        ''' Starts as Nothing, so any code that reads it before it is assigned must test for
        ''' Nothing.
        ''' </summary>
        Private _initData As DocumentPrintEntity = Nothing
        ''' <summary>
        ''' Defaults to False until other code sets it.
        ''' </summary>
        Private _commonTemporaryConstructionEx As Boolean = False       '共通仮設費

        ''' <summary>
        ''' Created with the form and empty at first. Tables and rows are added later, and the set
        ''' lives as long as the form.
        ''' </summary>
        Private reportData As New DataSet
        ''' <summary>
        ''' As a Const, the value is fixed when compiled and cannot be changed at run time.
        ''' </summary>
        Private Const ReportDataSetName As String = "REPORTDATASET"

        '計算項目情報-----
        Private _calckeihiList As New DocumentPrintDefinition.CalcKeihiList
        ''' <summary>
        ''' These list and entity objects are built eagerly with New, so they are never Nothing
        ''' right after construction. Callers can add to them without a Nothing check.
        ''' </summary>
        Private _keihiList As New DocumentPrintDefinition.KeihiList
        Private _himokuList As New DocumentPrintDefinition.Himoku
        ''' <summary>
        ''' A non-generic Hashtable stores keys and values as Object, so readers must cast what they
        ''' take out. Looking up a key that is missing returns Nothing instead of throwing.
        ''' </summary>
        Private _directConstructionCosts As New Hashtable
        Private _commonTemporaryConstruction As New Dic3(Of String, String, Decimal)
        Private _workExpensesBasic As New DocumentPrintEntity
        '---------------
        Private MultiOutput As Boolean = False

        ''' <summary>
        ''' Font settings kept as plain fields rather than constants, so other members of the class
        ''' can change them per instance.
        ''' </summary>
        Private fontname As String = "ＭＳ 明朝"
        ''' <summary>
        ''' Held as an Integer, so fractional point sizes cannot be stored here.
        ''' </summary>
        Private fontsize As Integer = 10

        Private Const FreeLandingMachine As String = "50000101"

        ''' <summary>
        ''' InitializeComponent must run first in the constructor. Any code placed before it would
        ''' find every control field still Nothing.
        ''' </summary>
        Public Sub New()
            InitializeComponent()
        End Sub

        'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ' disposing is True only on an explicit Dispose call, not on finalization, so managed
            ' components are released only then. The container may be Nothing if the designer
            ' never created one, which is why it is checked.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            ' Runs whether disposing is True or False, so the base form's cleanup happens on both
            ' paths.
            MyBase.Dispose(disposing)
        End Sub

    End Class
End Namespace
