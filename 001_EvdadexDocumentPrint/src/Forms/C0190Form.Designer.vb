Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class C0190Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.ExecuteButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.ReferenceButton = New System.Windows.Forms.Button()
        Me.PrintPanel = New System.Windows.Forms.Panel()
        Me.MituIppanGappei2RadioButtonEx = New Tortalix.Standard.Controls.RadioButtonEx()
        Me.AllReportRadioButtonEx1 = New Tortalix.Standard.Controls.RadioButtonEx()
        Me.ShizaiRadioButtonEx = New Tortalix.Standard.Controls.RadioButtonEx()
        Me.HenkouRadioButtonEx = New Tortalix.Standard.Controls.RadioButtonEx()
        Me.KijyunKakakuRadioButtonEx = New Tortalix.Standard.Controls.RadioButtonEx()
        Me.TeisyutuYouUchiRadioButtonEx = New Tortalix.Standard.Controls.RadioButtonEx()
        Me.MituIppanGappeiRadioButtonEx = New Tortalix.Standard.Controls.RadioButtonEx()
        Me.MituGappeiRadioButtonEx = New Tortalix.Standard.Controls.RadioButtonEx()
        Me.MituUchiRadioButtonEx = New Tortalix.Standard.Controls.RadioButtonEx()
        Me.HeaderPanel.SuspendLayout()
        Me.PrintPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'HeaderPanel
        '
        Me.HeaderPanel.Controls.Add(Me.ExecuteButton)
        Me.HeaderPanel.Controls.Add(Me.CloseButton)
        Me.HeaderPanel.Controls.Add(Me.ReferenceButton)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderPanel.Location = New System.Drawing.Point(0, 0)
        Me.HeaderPanel.Name = "HeaderPanel"
        Me.HeaderPanel.Size = New System.Drawing.Size(624, 45)
        Me.HeaderPanel.TabIndex = 5
        '
        'ExecuteButton
        '
        Me.ExecuteButton.Location = New System.Drawing.Point(348, 3)
        Me.ExecuteButton.Name = "ExecuteButton"
        Me.ExecuteButton.Size = New System.Drawing.Size(125, 39)
        Me.ExecuteButton.TabIndex = 7
        Me.ExecuteButton.Text = "実行"
        Me.ExecuteButton.UseVisualStyleBackColor = True
        '
        'CloseButton
        '
        Me.CloseButton.Image = My.Resources.Resources.close
        Me.CloseButton.Location = New System.Drawing.Point(496, 3)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(125, 39)
        Me.CloseButton.TabIndex = 9
        Me.CloseButton.Text = "閉じる"
        Me.CloseButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'ReferenceButton
        '
        Me.ReferenceButton.Image = My.Resources.Resources.help
        Me.ReferenceButton.Location = New System.Drawing.Point(3, 3)
        Me.ReferenceButton.Name = "ReferenceButton"
        Me.ReferenceButton.Size = New System.Drawing.Size(125, 39)
        Me.ReferenceButton.TabIndex = 0
        Me.ReferenceButton.Text = "ヘルプ"
        Me.ReferenceButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ReferenceButton.UseVisualStyleBackColor = True
        '
        'PrintPanel
        '
        Me.PrintPanel.Controls.Add(Me.MituIppanGappei2RadioButtonEx)
        Me.PrintPanel.Controls.Add(Me.AllReportRadioButtonEx1)
        Me.PrintPanel.Controls.Add(Me.ShizaiRadioButtonEx)
        Me.PrintPanel.Controls.Add(Me.HenkouRadioButtonEx)
        Me.PrintPanel.Controls.Add(Me.KijyunKakakuRadioButtonEx)
        Me.PrintPanel.Controls.Add(Me.TeisyutuYouUchiRadioButtonEx)
        Me.PrintPanel.Controls.Add(Me.MituIppanGappeiRadioButtonEx)
        Me.PrintPanel.Controls.Add(Me.MituGappeiRadioButtonEx)
        Me.PrintPanel.Controls.Add(Me.MituUchiRadioButtonEx)
        Me.PrintPanel.Location = New System.Drawing.Point(0, 48)
        Me.PrintPanel.Name = "PrintPanel"
        Me.PrintPanel.Size = New System.Drawing.Size(624, 489)
        Me.PrintPanel.TabIndex = 6
        '
        'MituIppanGappei2RadioButtonEx
        '
        Me.MituIppanGappei2RadioButtonEx.AutoSize = True
        Me.MituIppanGappei2RadioButtonEx.BackColor = System.Drawing.SystemColors.Control
        Me.MituIppanGappei2RadioButtonEx.ButtonSelectionColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.MituIppanGappei2RadioButtonEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MituIppanGappei2RadioButtonEx.Location = New System.Drawing.Point(177, 426)
        Me.MituIppanGappei2RadioButtonEx.Name = "MituIppanGappei2RadioButtonEx"
        Me.MituIppanGappei2RadioButtonEx.Size = New System.Drawing.Size(235, 17)
        Me.MituIppanGappei2RadioButtonEx.TabIndex = 8
        Me.MituIppanGappei2RadioButtonEx.TabStop = True
        Me.MituIppanGappei2RadioButtonEx.Text = "変更点在見積書（落札率を考慮）"
        '
        'AllReportRadioButtonEx1
        '
        Me.AllReportRadioButtonEx1.AutoSize = True
        Me.AllReportRadioButtonEx1.BackColor = System.Drawing.SystemColors.Control
        Me.AllReportRadioButtonEx1.ButtonSelectionColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.AllReportRadioButtonEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AllReportRadioButtonEx1.Location = New System.Drawing.Point(177, 378)
        Me.AllReportRadioButtonEx1.Name = "AllReportRadioButtonEx1"
        Me.AllReportRadioButtonEx1.Size = New System.Drawing.Size(81, 17)
        Me.AllReportRadioButtonEx1.TabIndex = 7
        Me.AllReportRadioButtonEx1.TabStop = True
        Me.AllReportRadioButtonEx1.Text = "総合帳票"
        '
        'ShizaiRadioButtonEx
        '
        Me.ShizaiRadioButtonEx.AutoSize = True
        Me.ShizaiRadioButtonEx.BackColor = System.Drawing.SystemColors.Control
        Me.ShizaiRadioButtonEx.ButtonSelectionColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.ShizaiRadioButtonEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ShizaiRadioButtonEx.Location = New System.Drawing.Point(177, 330)
        Me.ShizaiRadioButtonEx.Name = "ShizaiRadioButtonEx"
        Me.ShizaiRadioButtonEx.Size = New System.Drawing.Size(123, 17)
        Me.ShizaiRadioButtonEx.TabIndex = 6
        Me.ShizaiRadioButtonEx.TabStop = True
        Me.ShizaiRadioButtonEx.Text = "使用資材一覧表"
        '
        'HenkouRadioButtonEx
        '
        Me.HenkouRadioButtonEx.AutoSize = True
        Me.HenkouRadioButtonEx.BackColor = System.Drawing.SystemColors.Control
        Me.HenkouRadioButtonEx.ButtonSelectionColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.HenkouRadioButtonEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenkouRadioButtonEx.Location = New System.Drawing.Point(177, 285)
        Me.HenkouRadioButtonEx.Name = "HenkouRadioButtonEx"
        Me.HenkouRadioButtonEx.Size = New System.Drawing.Size(207, 17)
        Me.HenkouRadioButtonEx.TabIndex = 5
        Me.HenkouRadioButtonEx.TabStop = True
        Me.HenkouRadioButtonEx.Text = "変更見積書（落札率を考慮）"
        '
        'KijyunKakakuRadioButtonEx
        '
        Me.KijyunKakakuRadioButtonEx.AutoSize = True
        Me.KijyunKakakuRadioButtonEx.BackColor = System.Drawing.SystemColors.Control
        Me.KijyunKakakuRadioButtonEx.ButtonSelectionColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.KijyunKakakuRadioButtonEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.KijyunKakakuRadioButtonEx.Location = New System.Drawing.Point(177, 234)
        Me.KijyunKakakuRadioButtonEx.Name = "KijyunKakakuRadioButtonEx"
        Me.KijyunKakakuRadioButtonEx.Size = New System.Drawing.Size(137, 17)
        Me.KijyunKakakuRadioButtonEx.TabIndex = 4
        Me.KijyunKakakuRadioButtonEx.TabStop = True
        Me.KijyunKakakuRadioButtonEx.Text = "調査基準価格印刷"
        '
        'TeisyutuYouUchiRadioButtonEx
        '
        Me.TeisyutuYouUchiRadioButtonEx.AutoSize = True
        Me.TeisyutuYouUchiRadioButtonEx.BackColor = System.Drawing.SystemColors.Control
        Me.TeisyutuYouUchiRadioButtonEx.ButtonSelectionColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.TeisyutuYouUchiRadioButtonEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TeisyutuYouUchiRadioButtonEx.Location = New System.Drawing.Point(177, 186)
        Me.TeisyutuYouUchiRadioButtonEx.Name = "TeisyutuYouUchiRadioButtonEx"
        Me.TeisyutuYouUchiRadioButtonEx.Size = New System.Drawing.Size(207, 17)
        Me.TeisyutuYouUchiRadioButtonEx.TabIndex = 3
        Me.TeisyutuYouUchiRadioButtonEx.TabStop = True
        Me.TeisyutuYouUchiRadioButtonEx.Text = "入札時提出用工事内訳書印刷"
        '
        'MituIppanGappeiRadioButtonEx
        '
        Me.MituIppanGappeiRadioButtonEx.AutoSize = True
        Me.MituIppanGappeiRadioButtonEx.BackColor = System.Drawing.SystemColors.Control
        Me.MituIppanGappeiRadioButtonEx.ButtonSelectionColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.MituIppanGappeiRadioButtonEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MituIppanGappeiRadioButtonEx.Location = New System.Drawing.Point(177, 146)
        Me.MituIppanGappeiRadioButtonEx.Name = "MituIppanGappeiRadioButtonEx"
        Me.MituIppanGappeiRadioButtonEx.Size = New System.Drawing.Size(277, 17)
        Me.MituIppanGappeiRadioButtonEx.TabIndex = 2
        Me.MituIppanGappeiRadioButtonEx.TabStop = True
        Me.MituIppanGappeiRadioButtonEx.Text = "点在見積書（一般管理費のみ合併積算）"
        '
        'MituGappeiRadioButtonEx
        '
        Me.MituGappeiRadioButtonEx.AutoSize = True
        Me.MituGappeiRadioButtonEx.BackColor = System.Drawing.SystemColors.Control
        Me.MituGappeiRadioButtonEx.ButtonSelectionColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.MituGappeiRadioButtonEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MituGappeiRadioButtonEx.Location = New System.Drawing.Point(177, 101)
        Me.MituGappeiRadioButtonEx.Name = "MituGappeiRadioButtonEx"
        Me.MituGappeiRadioButtonEx.Size = New System.Drawing.Size(179, 17)
        Me.MituGappeiRadioButtonEx.TabIndex = 1
        Me.MituGappeiRadioButtonEx.TabStop = True
        Me.MituGappeiRadioButtonEx.Text = "工事見積書（合併積算）"
        '
        'MituUchiRadioButtonEx
        '
        Me.MituUchiRadioButtonEx.AutoSize = True
        Me.MituUchiRadioButtonEx.BackColor = System.Drawing.SystemColors.Control
        Me.MituUchiRadioButtonEx.ButtonSelectionColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.MituUchiRadioButtonEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MituUchiRadioButtonEx.Location = New System.Drawing.Point(177, 54)
        Me.MituUchiRadioButtonEx.Name = "MituUchiRadioButtonEx"
        Me.MituUchiRadioButtonEx.Size = New System.Drawing.Size(179, 17)
        Me.MituUchiRadioButtonEx.TabIndex = 0
        Me.MituUchiRadioButtonEx.TabStop = True
        Me.MituUchiRadioButtonEx.Text = "工事見積書・内訳書印刷"
        '
        'C0190Form
        '
        Me.ClientSize = New System.Drawing.Size(624, 562)
        Me.Controls.Add(Me.PrintPanel)
        Me.Controls.Add(Me.HeaderPanel)
        Me.DatabaseConnectionName = "local"
        Me.Name = "C0190Form"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Evdadex - [ {0} ] 内訳書式選択"
        Me.Controls.SetChildIndex(Me.HeaderPanel, 0)
        Me.Controls.SetChildIndex(Me.PrintPanel, 0)
        Me.HeaderPanel.ResumeLayout(False)
        Me.PrintPanel.ResumeLayout(False)
        Me.PrintPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents HeaderPanel As Panel
    Friend WithEvents ExecuteButton As Button
    Friend WithEvents CloseButton As Button
    Friend WithEvents ReferenceButton As Button
    Friend WithEvents PrintPanel As Panel
    Friend WithEvents ShizaiRadioButtonEx As Tortalix.Standard.Controls.RadioButtonEx
    Friend WithEvents HenkouRadioButtonEx As Tortalix.Standard.Controls.RadioButtonEx
    Friend WithEvents KijyunKakakuRadioButtonEx As Tortalix.Standard.Controls.RadioButtonEx
    Friend WithEvents TeisyutuYouUchiRadioButtonEx As Tortalix.Standard.Controls.RadioButtonEx
    Friend WithEvents MituIppanGappeiRadioButtonEx As Tortalix.Standard.Controls.RadioButtonEx
    Friend WithEvents MituGappeiRadioButtonEx As Tortalix.Standard.Controls.RadioButtonEx
    Friend WithEvents MituUchiRadioButtonEx As Tortalix.Standard.Controls.RadioButtonEx
    Friend WithEvents AllReportRadioButtonEx1 As Tortalix.Standard.Controls.RadioButtonEx
    Friend WithEvents MituIppanGappei2RadioButtonEx As Tortalix.Standard.Controls.RadioButtonEx
End Class
End Namespace
