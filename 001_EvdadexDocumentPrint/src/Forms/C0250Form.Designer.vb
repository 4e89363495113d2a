Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class C0250Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Me.KojiSelSplitContainer = New SplitContainer()
        Me.KojiSelDataGridViewEx = New Tortalix.Standard.Controls.DataGridViewEx()
        Me.kouji_nbr = New DataGridViewTextBoxColumn()
        Me.kouji_name = New DataGridViewTextBoxColumn()
        Me.sakusei = New DataGridViewTextBoxColumn()
        Me.Sel10Button = New Button()
        Me.KojiName10TextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.KojiNbr10TextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.Sel9Button = New Button()
        Me.KojiName9TextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.KojiNbr9TextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.Sel8Button = New Button()
        Me.KojiName8TextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.KojiNbr8TextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.Sel7Button = New Button()
        Me.KojiName7TextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.KojiNbr7TextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.Sel6Button = New Button()
        Me.KojiName6TextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.KojiNbr6TextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.Sel5Button = New Button()
        Me.KojiName5TextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.KojiNbr5TextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.Sel4Button = New Button()
        Me.KojiName4TextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.KojiNbr4TextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.Sel3Button = New Button()
        Me.KojiName3TextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.KojiNbr3TextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.Sel2Button = New Button()
        Me.KojiName2TextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.KojiNbr2TextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.KojiNbrSelTextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.Sel1Button = New Button()
        Me.KojiName1TextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.KojiNbr1TextBoxEx = New Tortalix.Standard.Controls.TextBoxEx()
        Me.Koku10LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.Koku9LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.Koku8LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.Koku7LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.Koku6LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.Koku5LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.Koku4LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.Koku3LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.Koku2LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.Koku1LabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.KojiNbrSelLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.KojiNameLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.KojiNbrLabelEx = New Tortalix.Standard.Controls.LabelEx()
        Me.HeaderPanel = New Panel()
        Me.CloseButton = New Button()
        Me.ConfirmButton = New Button()
        Me.ReferenceButton = New Button()
        CType(Me.KojiSelSplitContainer, ComponentModel.ISupportInitialize).BeginInit()
        Me.KojiSelSplitContainer.Panel1.SuspendLayout()
        Me.KojiSelSplitContainer.Panel2.SuspendLayout()
        Me.KojiSelSplitContainer.SuspendLayout()
        CType(Me.KojiSelDataGridViewEx, ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'KojiSelSplitContainer
        '
        Me.KojiSelSplitContainer.Anchor = CType(((AnchorStyles.Top Or AnchorStyles.Bottom) Or AnchorStyles.Left) _
            Or AnchorStyles.Right, AnchorStyles)
        Me.KojiSelSplitContainer.Location = New Point(-1, 46)
        Me.KojiSelSplitContainer.Name = "KojiSelSplitContainer"
        Me.KojiSelSplitContainer.Orientation = Orientation.Horizontal
        '
        'KojiSelSplitContainer.Panel1
        '
        Me.KojiSelSplitContainer.Panel1.Controls.Add(Me.KojiSelDataGridViewEx)
        '
        'KojiSelSplitContainer.Panel2
        '
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.Sel10Button)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.KojiName10TextBoxEx)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.KojiNbr10TextBoxEx)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.Sel9Button)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.KojiName9TextBoxEx)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.KojiNbr9TextBoxEx)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.Sel8Button)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.KojiName8TextBoxEx)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.KojiNbr8TextBoxEx)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.Sel7Button)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.KojiName7TextBoxEx)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.KojiNbr7TextBoxEx)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.Sel6Button)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.KojiName6TextBoxEx)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.KojiNbr6TextBoxEx)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.Sel5Button)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.KojiName5TextBoxEx)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.KojiNbr5TextBoxEx)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.Sel4Button)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.KojiName4TextBoxEx)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.KojiNbr4TextBoxEx)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.Sel3Button)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.KojiName3TextBoxEx)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.KojiNbr3TextBoxEx)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.Sel2Button)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.KojiName2TextBoxEx)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.KojiNbr2TextBoxEx)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.KojiNbrSelTextBoxEx)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.Sel1Button)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.KojiName1TextBoxEx)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.KojiNbr1TextBoxEx)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.Koku10LabelEx)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.Koku9LabelEx)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.Koku8LabelEx)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.Koku7LabelEx)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.Koku6LabelEx)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.Koku5LabelEx)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.Koku4LabelEx)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.Koku3LabelEx)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.Koku2LabelEx)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.Koku1LabelEx)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.KojiNbrSelLabelEx)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.KojiNameLabelEx)
        Me.KojiSelSplitContainer.Panel2.Controls.Add(Me.KojiNbrLabelEx)
        Me.KojiSelSplitContainer.Size = New Size(944, 491)
        Me.KojiSelSplitContainer.SplitterDistance = 205
        Me.KojiSelSplitContainer.TabIndex = 1
        '
        'KojiSelDataGridViewEx
        '
        Me.KojiSelDataGridViewEx.AllowUserToAddRows = False
        Me.KojiSelDataGridViewEx.AllowUserToDeleteRows = False
        Me.KojiSelDataGridViewEx.BackgroundColor = SystemColors.AppWorkspace
        DataGridViewCellStyle1.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = SystemColors.Control
        DataGridViewCellStyle1.Font = New Font("ＭＳ ゴシック", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = DataGridViewTriState.[True]
        Me.KojiSelDataGridViewEx.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.KojiSelDataGridViewEx.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.KojiSelDataGridViewEx.Columns.AddRange(New DataGridViewColumn() {Me.kouji_nbr, Me.kouji_name, Me.sakusei})
        Me.KojiSelDataGridViewEx.Location = New Point(3, 3)
        Me.KojiSelDataGridViewEx.MultiSelect = False
        Me.KojiSelDataGridViewEx.Name = "KojiSelDataGridViewEx"
        Me.KojiSelDataGridViewEx.ReadOnly = True
        Me.KojiSelDataGridViewEx.RowHeadersVisible = False
        Me.KojiSelDataGridViewEx.RowTemplate.Height = 21
        Me.KojiSelDataGridViewEx.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Me.KojiSelDataGridViewEx.Size = New Size(938, 198)
        Me.KojiSelDataGridViewEx.TabIndex = 0
        '
        'kouji_nbr
        '
        DataGridViewCellStyle2.Alignment = DataGridViewContentAlignment.MiddleCenter
        Me.kouji_nbr.DefaultCellStyle = DataGridViewCellStyle2
        Me.kouji_nbr.HeaderText = "工事番号"
        Me.kouji_nbr.Name = "kouji_nbr"
        Me.kouji_nbr.ReadOnly = True
        '
        'kouji_name
        '
        Me.kouji_name.HeaderText = "工事名"
        Me.kouji_name.Name = "kouji_name"
        Me.kouji_name.ReadOnly = True
        Me.kouji_name.Width = 500
        '
        'sakusei
        '
        DataGridViewCellStyle3.Alignment = DataGridViewContentAlignment.MiddleCenter
        Me.sakusei.DefaultCellStyle = DataGridViewCellStyle3
        Me.sakusei.HeaderText = "作成日"
        Me.sakusei.Name = "sakusei"
        Me.sakusei.ReadOnly = True
        Me.sakusei.Width = 150
        '
        'Sel10Button
        '
        Me.Sel10Button.Location = New Point(811, 231)
        Me.Sel10Button.Name = "Sel10Button"
        Me.Sel10Button.Size = New Size(121, 23)
        Me.Sel10Button.TabIndex = 31
        Me.Sel10Button.Text = "選択（10工区）"
        Me.Sel10Button.UseVisualStyleBackColor = True
        '
        'KojiName10TextBoxEx
        '
        Me.KojiName10TextBoxEx.BackColor = SystemColors.Window
        Me.KojiName10TextBoxEx.Enabled = False
        Me.KojiName10TextBoxEx.ForeColor = SystemColors.WindowText
        Me.KojiName10TextBoxEx.Location = New Point(215, 233)
        Me.KojiName10TextBoxEx.Name = "KojiName10TextBoxEx"
        Me.KojiName10TextBoxEx.ReadOnly = True
        Me.KojiName10TextBoxEx.Size = New Size(590, 20)
        Me.KojiName10TextBoxEx.TabIndex = 30
        '
        'KojiNbr10TextBoxEx
        '
        Me.KojiNbr10TextBoxEx.BackColor = SystemColors.Window
        Me.KojiNbr10TextBoxEx.Enabled = False
        Me.KojiNbr10TextBoxEx.ForeColor = SystemColors.WindowText
        Me.KojiNbr10TextBoxEx.Location = New Point(109, 233)
        Me.KojiNbr10TextBoxEx.Name = "KojiNbr10TextBoxEx"
        Me.KojiNbr10TextBoxEx.ReadOnly = True
        Me.KojiNbr10TextBoxEx.Size = New Size(100, 20)
        Me.KojiNbr10TextBoxEx.TabIndex = 29
        '
        'Sel9Button
        '
        Me.Sel9Button.Location = New Point(811, 208)
        Me.Sel9Button.Name = "Sel9Button"
        Me.Sel9Button.Size = New Size(121, 23)
        Me.Sel9Button.TabIndex = 28
        Me.Sel9Button.Text = "選択（９工区）"
        Me.Sel9Button.UseVisualStyleBackColor = True
        '
        'KojiName9TextBoxEx
        '
        Me.KojiName9TextBoxEx.BackColor = SystemColors.Window
        Me.KojiName9TextBoxEx.Enabled = False
        Me.KojiName9TextBoxEx.ForeColor = SystemColors.WindowText
        Me.KojiName9TextBoxEx.Location = New Point(215, 210)
        Me.KojiName9TextBoxEx.Name = "KojiName9TextBoxEx"
        Me.KojiName9TextBoxEx.ReadOnly = True
        Me.KojiName9TextBoxEx.Size = New Size(590, 20)
        Me.KojiName9TextBoxEx.TabIndex = 27
        '
        'KojiNbr9TextBoxEx
        '
        Me.KojiNbr9TextBoxEx.BackColor = SystemColors.Window
        Me.KojiNbr9TextBoxEx.Enabled = False
        Me.KojiNbr9TextBoxEx.ForeColor = SystemColors.WindowText
        Me.KojiNbr9TextBoxEx.Location = New Point(109, 210)
        Me.KojiNbr9TextBoxEx.Name = "KojiNbr9TextBoxEx"
        Me.KojiNbr9TextBoxEx.ReadOnly = True
        Me.KojiNbr9TextBoxEx.Size = New Size(100, 20)
        Me.KojiNbr9TextBoxEx.TabIndex = 26
        '
        'Sel8Button
        '
        Me.Sel8Button.Location = New Point(811, 185)
        Me.Sel8Button.Name = "Sel8Button"
        Me.Sel8Button.Size = New Size(121, 23)
        Me.Sel8Button.TabIndex = 25
        Me.Sel8Button.Text = "選択（８工区）"
        Me.Sel8Button.UseVisualStyleBackColor = True
        '
        'KojiName8TextBoxEx
        '
        Me.KojiName8TextBoxEx.BackColor = SystemColors.Window
        Me.KojiName8TextBoxEx.Enabled = False
        Me.KojiName8TextBoxEx.ForeColor = SystemColors.WindowText
        Me.KojiName8TextBoxEx.Location = New Point(215, 187)
        Me.KojiName8TextBoxEx.Name = "KojiName8TextBoxEx"
        Me.KojiName8TextBoxEx.ReadOnly = True
        Me.KojiName8TextBoxEx.Size = New Size(590, 20)
        Me.KojiName8TextBoxEx.TabIndex = 24
        '
        'KojiNbr8TextBoxEx
        '
        Me.KojiNbr8TextBoxEx.BackColor = SystemColors.Window
        Me.KojiNbr8TextBoxEx.Enabled = False
        Me.KojiNbr8TextBoxEx.ForeColor = SystemColors.WindowText
        Me.KojiNbr8TextBoxEx.Location = New Point(109, 187)
        Me.KojiNbr8TextBoxEx.Name = "KojiNbr8TextBoxEx"
        Me.KojiNbr8TextBoxEx.ReadOnly = True
        Me.KojiNbr8TextBoxEx.Size = New Size(100, 20)
        Me.KojiNbr8TextBoxEx.TabIndex = 23
        '
        'Sel7Button
        '
        Me.Sel7Button.Location = New Point(811, 162)
        Me.Sel7Button.Name = "Sel7Button"
        Me.Sel7Button.Size = New Size(121, 23)
        Me.Sel7Button.TabIndex = 22
        Me.Sel7Button.Text = "選択（７工区）"
        Me.Sel7Button.UseVisualStyleBackColor = True
        '
        'KojiName7TextBoxEx
        '
        Me.KojiName7TextBoxEx.BackColor = SystemColors.Window
        Me.KojiName7TextBoxEx.Enabled = False
        Me.KojiName7TextBoxEx.ForeColor = SystemColors.WindowText
        Me.KojiName7TextBoxEx.Location = New Point(215, 164)
        Me.KojiName7TextBoxEx.Name = "KojiName7TextBoxEx"
        Me.KojiName7TextBoxEx.ReadOnly = True
        Me.KojiName7TextBoxEx.Size = New Size(590, 20)
        Me.KojiName7TextBoxEx.TabIndex = 21
        '
        'KojiNbr7TextBoxEx
        '
        Me.KojiNbr7TextBoxEx.BackColor = SystemColors.Window
        Me.KojiNbr7TextBoxEx.Enabled = False
        Me.KojiNbr7TextBoxEx.ForeColor = SystemColors.WindowText
        Me.KojiNbr7TextBoxEx.Location = New Point(109, 164)
        Me.KojiNbr7TextBoxEx.Name = "KojiNbr7TextBoxEx"
        Me.KojiNbr7TextBoxEx.ReadOnly = True
        Me.KojiNbr7TextBoxEx.Size = New Size(100, 20)
        Me.KojiNbr7TextBoxEx.TabIndex = 20
        '
        'Sel6Button
        '
        Me.Sel6Button.Location = New Point(811, 139)
        Me.Sel6Button.Name = "Sel6Button"
        Me.Sel6Button.Size = New Size(121, 23)
        Me.Sel6Button.TabIndex = 19
        Me.Sel6Button.Text = "選択（６工区）"
        Me.Sel6Button.UseVisualStyleBackColor = True
        '
        'KojiName6TextBoxEx
        '
        Me.KojiName6TextBoxEx.BackColor = SystemColors.Window
        Me.KojiName6TextBoxEx.Enabled = False
        Me.KojiName6TextBoxEx.ForeColor = SystemColors.WindowText
        Me.KojiName6TextBoxEx.Location = New Point(215, 141)
        Me.KojiName6TextBoxEx.Name = "KojiName6TextBoxEx"
        Me.KojiName6TextBoxEx.ReadOnly = True
        Me.KojiName6TextBoxEx.Size = New Size(590, 20)
        Me.KojiName6TextBoxEx.TabIndex = 18
        '
        'KojiNbr6TextBoxEx
        '
        Me.KojiNbr6TextBoxEx.BackColor = SystemColors.Window
        Me.KojiNbr6TextBoxEx.Enabled = False
        Me.KojiNbr6TextBoxEx.ForeColor = SystemColors.WindowText
        Me.KojiNbr6TextBoxEx.Location = New Point(109, 141)
        Me.KojiNbr6TextBoxEx.Name = "KojiNbr6TextBoxEx"
        Me.KojiNbr6TextBoxEx.ReadOnly = True
        Me.KojiNbr6TextBoxEx.Size = New Size(100, 20)
        Me.KojiNbr6TextBoxEx.TabIndex = 17
        '
        'Sel5Button
        '
        Me.Sel5Button.Location = New Point(811, 116)
        Me.Sel5Button.Name = "Sel5Button"
        Me.Sel5Button.Size = New Size(121, 23)
        Me.Sel5Button.TabIndex = 16
        Me.Sel5Button.Text = "選択（５工区）"
        Me.Sel5Button.UseVisualStyleBackColor = True
        '
        'KojiName5TextBoxEx
        '
        Me.KojiName5TextBoxEx.BackColor = SystemColors.Window
        Me.KojiName5TextBoxEx.Enabled = False
        Me.KojiName5TextBoxEx.ForeColor = SystemColors.WindowText
        Me.KojiName5TextBoxEx.Location = New Point(215, 118)
        Me.KojiName5TextBoxEx.Name = "KojiName5TextBoxEx"
        Me.KojiName5TextBoxEx.ReadOnly = True
        Me.KojiName5TextBoxEx.Size = New Size(590, 20)
        Me.KojiName5TextBoxEx.TabIndex = 15
        '
        'KojiNbr5TextBoxEx
        '
        Me.KojiNbr5TextBoxEx.BackColor = SystemColors.Window
        Me.KojiNbr5TextBoxEx.Enabled = False
        Me.KojiNbr5TextBoxEx.ForeColor = SystemColors.WindowText
        Me.KojiNbr5TextBoxEx.Location = New Point(109, 118)
        Me.KojiNbr5TextBoxEx.Name = "KojiNbr5TextBoxEx"
        Me.KojiNbr5TextBoxEx.ReadOnly = True
        Me.KojiNbr5TextBoxEx.Size = New Size(100, 20)
        Me.KojiNbr5TextBoxEx.TabIndex = 14
        '
        'Sel4Button
        '
        Me.Sel4Button.Location = New Point(811, 93)
        Me.Sel4Button.Name = "Sel4Button"
        Me.Sel4Button.Size = New Size(121, 23)
        Me.Sel4Button.TabIndex = 13
        Me.Sel4Button.Text = "選択（４工区）"
        Me.Sel4Button.UseVisualStyleBackColor = True
        '
        'KojiName4TextBoxEx
        '
        Me.KojiName4TextBoxEx.BackColor = SystemColors.Window
        Me.KojiName4TextBoxEx.Enabled = False
        Me.KojiName4TextBoxEx.ForeColor = SystemColors.WindowText
        Me.KojiName4TextBoxEx.Location = New Point(215, 95)
        Me.KojiName4TextBoxEx.Name = "KojiName4TextBoxEx"
        Me.KojiName4TextBoxEx.ReadOnly = True
        Me.KojiName4TextBoxEx.Size = New Size(590, 20)
        Me.KojiName4TextBoxEx.TabIndex = 12
        '
        'KojiNbr4TextBoxEx
        '
        Me.KojiNbr4TextBoxEx.BackColor = SystemColors.Window
        Me.KojiNbr4TextBoxEx.Enabled = False
        Me.KojiNbr4TextBoxEx.ForeColor = SystemColors.WindowText
        Me.KojiNbr4TextBoxEx.Location = New Point(109, 95)
        Me.KojiNbr4TextBoxEx.Name = "KojiNbr4TextBoxEx"
        Me.KojiNbr4TextBoxEx.ReadOnly = True
        Me.KojiNbr4TextBoxEx.Size = New Size(100, 20)
        Me.KojiNbr4TextBoxEx.TabIndex = 11
        '
        'Sel3Button
        '
        Me.Sel3Button.Location = New Point(811, 70)
        Me.Sel3Button.Name = "Sel3Button"
        Me.Sel3Button.Size = New Size(121, 23)
        Me.Sel3Button.TabIndex = 10
        Me.Sel3Button.Text = "選択（３工区）"
        Me.Sel3Button.UseVisualStyleBackColor = True
        '
        'KojiName3TextBoxEx
        '
        Me.KojiName3TextBoxEx.BackColor = SystemColors.Window
        Me.KojiName3TextBoxEx.Enabled = False
        Me.KojiName3TextBoxEx.ForeColor = SystemColors.WindowText
        Me.KojiName3TextBoxEx.Location = New Point(215, 72)
        Me.KojiName3TextBoxEx.Name = "KojiName3TextBoxEx"
        Me.KojiName3TextBoxEx.ReadOnly = True
        Me.KojiName3TextBoxEx.Size = New Size(590, 20)
        Me.KojiName3TextBoxEx.TabIndex = 9
        '
        'KojiNbr3TextBoxEx
        '
        Me.KojiNbr3TextBoxEx.BackColor = SystemColors.Window
        Me.KojiNbr3TextBoxEx.Enabled = False
        Me.KojiNbr3TextBoxEx.ForeColor = SystemColors.WindowText
        Me.KojiNbr3TextBoxEx.Location = New Point(109, 72)
        Me.KojiNbr3TextBoxEx.Name = "KojiNbr3TextBoxEx"
        Me.KojiNbr3TextBoxEx.ReadOnly = True
        Me.KojiNbr3TextBoxEx.Size = New Size(100, 20)
        Me.KojiNbr3TextBoxEx.TabIndex = 8
        '
        'Sel2Button
        '
        Me.Sel2Button.Location = New Point(811, 47)
        Me.Sel2Button.Name = "Sel2Button"
        Me.Sel2Button.Size = New Size(121, 23)
        Me.Sel2Button.TabIndex = 7
        Me.Sel2Button.Text = "選択（２工区）"
        Me.Sel2Button.UseVisualStyleBackColor = True
        '
        'KojiName2TextBoxEx
        '
        Me.KojiName2TextBoxEx.BackColor = SystemColors.Window
        Me.KojiName2TextBoxEx.Enabled = False
        Me.KojiName2TextBoxEx.ForeColor = SystemColors.WindowText
        Me.KojiName2TextBoxEx.Location = New Point(215, 49)
        Me.KojiName2TextBoxEx.Name = "KojiName2TextBoxEx"
        Me.KojiName2TextBoxEx.ReadOnly = True
        Me.KojiName2TextBoxEx.Size = New Size(590, 20)
        Me.KojiName2TextBoxEx.TabIndex = 6
        '
        'KojiNbr2TextBoxEx
        '
        Me.KojiNbr2TextBoxEx.BackColor = SystemColors.Window
        Me.KojiNbr2TextBoxEx.Enabled = False
        Me.KojiNbr2TextBoxEx.ForeColor = SystemColors.WindowText
        Me.KojiNbr2TextBoxEx.Location = New Point(109, 49)
        Me.KojiNbr2TextBoxEx.Name = "KojiNbr2TextBoxEx"
        Me.KojiNbr2TextBoxEx.ReadOnly = True
        Me.KojiNbr2TextBoxEx.Size = New Size(100, 20)
        Me.KojiNbr2TextBoxEx.TabIndex = 5
        '
        'KojiNbrSelTextBoxEx
        '
        Me.KojiNbrSelTextBoxEx.BackColor = SystemColors.Window
        Me.KojiNbrSelTextBoxEx.Enabled = False
        Me.KojiNbrSelTextBoxEx.ForeColor = SystemColors.WindowText
        Me.KojiNbrSelTextBoxEx.Location = New Point(109, 257)
        Me.KojiNbrSelTextBoxEx.Name = "KojiNbrSelTextBoxEx"
        Me.KojiNbrSelTextBoxEx.ReadOnly = True
        Me.KojiNbrSelTextBoxEx.Size = New Size(696, 20)
        Me.KojiNbrSelTextBoxEx.TabIndex = 32
        '
        'Sel1Button
        '
        Me.Sel1Button.Location = New Point(811, 24)
        Me.Sel1Button.Name = "Sel1Button"
        Me.Sel1Button.Size = New Size(121, 23)
        Me.Sel1Button.TabIndex = 4
        Me.Sel1Button.Text = "選択（１工区）"
        Me.Sel1Button.UseVisualStyleBackColor = True
        '
        'KojiName1TextBoxEx
        '
        Me.KojiName1TextBoxEx.BackColor = SystemColors.Window
        Me.KojiName1TextBoxEx.Enabled = False
        Me.KojiName1TextBoxEx.ForeColor = SystemColors.WindowText
        Me.KojiName1TextBoxEx.Location = New Point(215, 26)
        Me.KojiName1TextBoxEx.Name = "KojiName1TextBoxEx"
        Me.KojiName1TextBoxEx.ReadOnly = True
        Me.KojiName1TextBoxEx.Size = New Size(590, 20)
        Me.KojiName1TextBoxEx.TabIndex = 3
        '
        'KojiNbr1TextBoxEx
        '
        Me.KojiNbr1TextBoxEx.BackColor = SystemColors.Window
        Me.KojiNbr1TextBoxEx.Enabled = False
        Me.KojiNbr1TextBoxEx.ForeColor = SystemColors.WindowText
        Me.KojiNbr1TextBoxEx.Location = New Point(109, 26)
        Me.KojiNbr1TextBoxEx.Name = "KojiNbr1TextBoxEx"
        Me.KojiNbr1TextBoxEx.ReadOnly = True
        Me.KojiNbr1TextBoxEx.Size = New Size(100, 20)
        Me.KojiNbr1TextBoxEx.TabIndex = 2
        '
        'Koku10LabelEx
        '
        Me.Koku10LabelEx.AutoSize = True
        Me.Koku10LabelEx.BackColor = SystemColors.Control
        Me.Koku10LabelEx.ForeColor = SystemColors.ControlText
        Me.Koku10LabelEx.Location = New Point(12, 236)
        Me.Koku10LabelEx.Name = "Koku10LabelEx"
        Me.Koku10LabelEx.Size = New Size(49, 13)
        Me.Koku10LabelEx.TabIndex = 22
        Me.Koku10LabelEx.Text = "10工区"
        '
        'Koku9LabelEx
        '
        Me.Koku9LabelEx.AutoSize = True
        Me.Koku9LabelEx.BackColor = SystemColors.Control
        Me.Koku9LabelEx.ForeColor = SystemColors.ControlText
        Me.Koku9LabelEx.Location = New Point(12, 213)
        Me.Koku9LabelEx.Name = "Koku9LabelEx"
        Me.Koku9LabelEx.Size = New Size(49, 13)
        Me.Koku9LabelEx.TabIndex = 21
        Me.Koku9LabelEx.Text = "９工区"
        '
        'Koku8LabelEx
        '
        Me.Koku8LabelEx.AutoSize = True
        Me.Koku8LabelEx.BackColor = SystemColors.Control
        Me.Koku8LabelEx.ForeColor = SystemColors.ControlText
        Me.Koku8LabelEx.Location = New Point(12, 190)
        Me.Koku8LabelEx.Name = "Koku8LabelEx"
        Me.Koku8LabelEx.Size = New Size(49, 13)
        Me.Koku8LabelEx.TabIndex = 20
        Me.Koku8LabelEx.Text = "８工区"
        '
        'Koku7LabelEx
        '
        Me.Koku7LabelEx.AutoSize = True
        Me.Koku7LabelEx.BackColor = SystemColors.Control
        Me.Koku7LabelEx.ForeColor = SystemColors.ControlText
        Me.Koku7LabelEx.Location = New Point(12, 167)
        Me.Koku7LabelEx.Name = "Koku7LabelEx"
        Me.Koku7LabelEx.Size = New Size(49, 13)
        Me.Koku7LabelEx.TabIndex = 19
        Me.Koku7LabelEx.Text = "７工区"
        '
        'Koku6LabelEx
        '
        Me.Koku6LabelEx.AutoSize = True
        Me.Koku6LabelEx.BackColor = SystemColors.Control
        Me.Koku6LabelEx.ForeColor = SystemColors.ControlText
        Me.Koku6LabelEx.Location = New Point(12, 144)
        Me.Koku6LabelEx.Name = "Koku6LabelEx"
        Me.Koku6LabelEx.Size = New Size(49, 13)
        Me.Koku6LabelEx.TabIndex = 18
        Me.Koku6LabelEx.Text = "６工区"
        '
        'Koku5LabelEx
        '
        Me.Koku5LabelEx.AutoSize = True
        Me.Koku5LabelEx.BackColor = SystemColors.Control
        Me.Koku5LabelEx.ForeColor = SystemColors.ControlText
        Me.Koku5LabelEx.Location = New Point(12, 121)
        Me.Koku5LabelEx.Name = "Koku5LabelEx"
        Me.Koku5LabelEx.Size = New Size(49, 13)
        Me.Koku5LabelEx.TabIndex = 17
        Me.Koku5LabelEx.Text = "５工区"
        '
        'Koku4LabelEx
        '
        Me.Koku4LabelEx.AutoSize = True
        Me.Koku4LabelEx.BackColor = SystemColors.Control
        Me.Koku4LabelEx.ForeColor = SystemColors.ControlText
        Me.Koku4LabelEx.Location = New Point(12, 98)
        Me.Koku4LabelEx.Name = "Koku4LabelEx"
        Me.Koku4LabelEx.Size = New Size(49, 13)
        Me.Koku4LabelEx.TabIndex = 16
        Me.Koku4LabelEx.Text = "４工区"
        '
        'Koku3LabelEx
        '
        Me.Koku3LabelEx.AutoSize = True
        Me.Koku3LabelEx.BackColor = SystemColors.Control
        Me.Koku3LabelEx.ForeColor = SystemColors.ControlText
        Me.Koku3LabelEx.Location = New Point(12, 75)
        Me.Koku3LabelEx.Name = "Koku3LabelEx"
        Me.Koku3LabelEx.Size = New Size(49, 13)
        Me.Koku3LabelEx.TabIndex = 15
        Me.Koku3LabelEx.Text = "３工区"
        '
        'Koku2LabelEx
        '
        Me.Koku2LabelEx.AutoSize = True
        Me.Koku2LabelEx.BackColor = SystemColors.Control
        Me.Koku2LabelEx.ForeColor = SystemColors.ControlText
        Me.Koku2LabelEx.Location = New Point(12, 52)
        Me.Koku2LabelEx.Name = "Koku2LabelEx"
        Me.Koku2LabelEx.Size = New Size(49, 13)
        Me.Koku2LabelEx.TabIndex = 14
        Me.Koku2LabelEx.Text = "２工区"
        '
        'Koku1LabelEx
        '
        Me.Koku1LabelEx.AutoSize = True
        Me.Koku1LabelEx.BackColor = SystemColors.Control
        Me.Koku1LabelEx.ForeColor = SystemColors.ControlText
        Me.Koku1LabelEx.Location = New Point(12, 29)
        Me.Koku1LabelEx.Name = "Koku1LabelEx"
        Me.Koku1LabelEx.Size = New Size(49, 13)
        Me.Koku1LabelEx.TabIndex = 13
        Me.Koku1LabelEx.Text = "１工区"
        '
        'KojiNbrSelLabelEx
        '
        Me.KojiNbrSelLabelEx.AutoSize = True
        Me.KojiNbrSelLabelEx.BackColor = SystemColors.Control
        Me.KojiNbrSelLabelEx.ForeColor = SystemColors.ControlText
        Me.KojiNbrSelLabelEx.Location = New Point(12, 260)
        Me.KojiNbrSelLabelEx.Name = "KojiNbrSelLabelEx"
        Me.KojiNbrSelLabelEx.Size = New Size(91, 13)
        Me.KojiNbrSelLabelEx.TabIndex = 12
        Me.KojiNbrSelLabelEx.Text = "選択工事番号"
        '
        'KojiNameLabelEx
        '
        Me.KojiNameLabelEx.AutoSize = True
        Me.KojiNameLabelEx.BackColor = SystemColors.Control
        Me.KojiNameLabelEx.ForeColor = SystemColors.ControlText
        Me.KojiNameLabelEx.Location = New Point(486, 10)
        Me.KojiNameLabelEx.Name = "KojiNameLabelEx"
        Me.KojiNameLabelEx.Size = New Size(49, 13)
        Me.KojiNameLabelEx.TabIndex = 11
        Me.KojiNameLabelEx.Text = "工事名"
        '
        'KojiNbrLabelEx
        '
        Me.KojiNbrLabelEx.AutoSize = True
        Me.KojiNbrLabelEx.BackColor = SystemColors.Control
        Me.KojiNbrLabelEx.ForeColor = SystemColors.ControlText
        Me.KojiNbrLabelEx.Location = New Point(128, 10)
        Me.KojiNbrLabelEx.Name = "KojiNbrLabelEx"
        Me.KojiNbrLabelEx.Size = New Size(63, 13)
        Me.KojiNbrLabelEx.TabIndex = 10
        Me.KojiNbrLabelEx.Text = "工事番号"
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Controls.Add(Me.CloseButton)
        Me.HeaderPanel.Controls.Add(Me.ConfirmButton)
        Me.HeaderPanel.Controls.Add(Me.ReferenceButton)
        Me.HeaderPanel.Dock = DockStyle.Top
        Me.HeaderPanel.Location = New Point(0, 0)
        Me.HeaderPanel.Name = "HeaderPanel"
        Me.HeaderPanel.Size = New Size(944, 45)
        Me.HeaderPanel.TabIndex = 0
        '
        'CloseButton
        '
        Me.CloseButton.Image = My.Resources.close
        Me.CloseButton.Location = New Point(807, 3)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New Size(125, 39)
        Me.CloseButton.TabIndex = 2
        Me.CloseButton.Text = "閉じる"
        Me.CloseButton.TextAlign = ContentAlignment.MiddleRight
        Me.CloseButton.TextImageRelation = TextImageRelation.ImageBeforeText
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'ConfirmButton
        '
        Me.ConfirmButton.Location = New Point(676, 3)
        Me.ConfirmButton.Name = "ConfirmButton"
        Me.ConfirmButton.Size = New Size(125, 39)
        Me.ConfirmButton.TabIndex = 1
        Me.ConfirmButton.Text = "確定"
        Me.ConfirmButton.UseVisualStyleBackColor = True
        '
        'ReferenceButton
        '
        Me.ReferenceButton.Image = My.Resources.help
        Me.ReferenceButton.Location = New Point(12, 3)
        Me.ReferenceButton.Name = "ReferenceButton"
        Me.ReferenceButton.Size = New Size(125, 39)
        Me.ReferenceButton.TabIndex = 0
        Me.ReferenceButton.Text = "ヘルプ"
        Me.ReferenceButton.TextAlign = ContentAlignment.MiddleRight
        Me.ReferenceButton.TextImageRelation = TextImageRelation.ImageBeforeText
        Me.ReferenceButton.UseVisualStyleBackColor = True
        '
        'C0250Form
        '
        Me.ClientSize = New Size(944, 561)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.KojiSelSplitContainer)
        Me.DatabaseConnectionName = "local"
        Me.Name = "C0250Form"
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Evdadex - [ 工事選択 ]"
        Me.Controls.SetChildIndex(Me.KojiSelSplitContainer, 0)
        Me.Controls.SetChildIndex(Me.HeaderPanel, 0)
        Me.KojiSelSplitContainer.Panel1.ResumeLayout(False)
        Me.KojiSelSplitContainer.Panel2.ResumeLayout(False)
        Me.KojiSelSplitContainer.Panel2.PerformLayout()
        CType(Me.KojiSelSplitContainer, ComponentModel.ISupportInitialize).EndInit()
        Me.KojiSelSplitContainer.ResumeLayout(False)
        CType(Me.KojiSelDataGridViewEx, ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents KojiSelSplitContainer As SplitContainer
    Friend WithEvents KojiSelDataGridViewEx As Tortalix.Standard.Controls.DataGridViewEx
    Friend WithEvents KojiNbrLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents KojiNameLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents Koku10LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents Koku9LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents Koku8LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents Koku7LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents Koku6LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents Koku5LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents Koku4LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents Koku3LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents Koku2LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents Koku1LabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents KojiNbrSelLabelEx As Tortalix.Standard.Controls.LabelEx
    Friend WithEvents KojiNbrSelTextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents Sel1Button As Button
    Friend WithEvents KojiName1TextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents KojiNbr1TextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents Sel10Button As Button
    Friend WithEvents KojiName10TextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents KojiNbr10TextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents Sel9Button As Button
    Friend WithEvents KojiName9TextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents KojiNbr9TextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents Sel8Button As Button
    Friend WithEvents KojiName8TextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents KojiNbr8TextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents Sel7Button As Button
    Friend WithEvents KojiName7TextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents KojiNbr7TextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents Sel6Button As Button
    Friend WithEvents KojiName6TextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents KojiNbr6TextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents Sel5Button As Button
    Friend WithEvents KojiName5TextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents KojiNbr5TextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents Sel4Button As Button
    Friend WithEvents KojiName4TextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents KojiNbr4TextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents Sel3Button As Button
    Friend WithEvents KojiName3TextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents KojiNbr3TextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents Sel2Button As Button
    Friend WithEvents KojiName2TextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents KojiNbr2TextBoxEx As Tortalix.Standard.Controls.TextBoxEx
    Friend WithEvents HeaderPanel As Panel
    Friend WithEvents CloseButton As Button
    Friend WithEvents ConfirmButton As Button
    Friend WithEvents ReferenceButton As Button
    Friend WithEvents kouji_nbr As DataGridViewTextBoxColumn
    Friend WithEvents kouji_name As DataGridViewTextBoxColumn
    Friend WithEvents sakusei As DataGridViewTextBoxColumn

End Class
End Namespace
