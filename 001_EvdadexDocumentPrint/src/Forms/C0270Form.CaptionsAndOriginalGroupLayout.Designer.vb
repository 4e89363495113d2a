Namespace Forms
Partial Class C0270Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

    '注意: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeCaptionsAndOriginalGroupLayout()
        '
        'HenNewLabelEx
        '
        Me.HenNewLabelEx.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.HenNewLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenNewLabelEx.Location = New System.Drawing.Point(358, 26)
        Me.HenNewLabelEx.Name = "HenNewLabelEx"
        Me.HenNewLabelEx.Size = New System.Drawing.Size(53, 12)
        Me.HenNewLabelEx.TabIndex = 2
        Me.HenNewLabelEx.Text = "新規工種"
        '
        'HenFirstLabelEx
        '
        Me.HenFirstLabelEx.AutoSize = True
        Me.HenFirstLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.HenFirstLabelEx.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.HenFirstLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenFirstLabelEx.Location = New System.Drawing.Point(200, 26)
        Me.HenFirstLabelEx.Name = "HenFirstLabelEx"
        Me.HenFirstLabelEx.Size = New System.Drawing.Size(53, 12)
        Me.HenFirstLabelEx.TabIndex = 1
        Me.HenFirstLabelEx.Text = "当初工種"
        '
        'HenSekLabelEx
        '
        Me.HenSekLabelEx.AutoSize = True
        Me.HenSekLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.HenSekLabelEx.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.HenSekLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HenSekLabelEx.Location = New System.Drawing.Point(53, 26)
        Me.HenSekLabelEx.Name = "HenSekLabelEx"
        Me.HenSekLabelEx.Size = New System.Drawing.Size(53, 12)
        Me.HenSekLabelEx.TabIndex = 0
        Me.HenSekLabelEx.Text = "設計金額"
        '
        'TitleGroupBox
        '
        Me.TitleGroupBox.Controls.Add(Me.OtherIkkatuKeijyoLabelEx)
        Me.TitleGroupBox.Controls.Add(Me.OtherShikyuHinHiLabelEx)
        Me.TitleGroupBox.Controls.Add(Me.OtherKeihiGaiLabelEx)
        Me.TitleGroupBox.Controls.Add(Me.OtherGenbaKanriHiLabelEx)
        Me.TitleGroupBox.Controls.Add(Me.OtherShobunHiLabelEx)
        Me.TitleGroupBox.Controls.Add(Me.OtherSummaryLabelEx)
        Me.TitleGroupBox.Controls.Add(Me.JigyoSikyuLabelEx)
        Me.TitleGroupBox.Controls.Add(Me.JigyoKeihiGaiLabelEx)
        Me.TitleGroupBox.Controls.Add(Me.JigyoGenIppanGaiLabelEx)
        Me.TitleGroupBox.Controls.Add(Me.JigyoSonshituBoushiShisetuHiLabelEx)
        Me.TitleGroupBox.Controls.Add(Me.ChokuGenIppanGaiLabelEx)
        Me.TitleGroupBox.Controls.Add(Me.ChokuShikyuhinHiKanzaiLabelEx)
        Me.TitleGroupBox.Controls.Add(Me.ChokuShikyuhinHiKounyuLabelEx)
        Me.TitleGroupBox.Controls.Add(Me.ChokuShikyuhinHiLabelEx)
        Me.TitleGroupBox.Controls.Add(Me.ChokuMushoKashiKikaiHyoukaLabelEx)
        Me.TitleGroupBox.Controls.Add(Me.ChokuKanzaiHiLabelEx)
        Me.TitleGroupBox.Controls.Add(Me.ChokuKeihiGaiLabelEx)
        Me.TitleGroupBox.Controls.Add(Me.ChokuKyotuGenbaGaiLabelEx)
        Me.TitleGroupBox.Controls.Add(Me.ChokuKyotuKasetuGaiLabelEx)
        Me.TitleGroupBox.Controls.Add(Me.ChokuShobunLabelEx)
        Me.TitleGroupBox.Controls.Add(Me.ChokuKouHiLabelEx)
        Me.TitleGroupBox.Location = New System.Drawing.Point(14, 9)
        Me.TitleGroupBox.Name = "TitleGroupBox"
        Me.TitleGroupBox.Size = New System.Drawing.Size(244, 525)
        Me.TitleGroupBox.TabIndex = 0
        Me.TitleGroupBox.TabStop = False
        Me.TitleGroupBox.Text = "当初設計金額"
        '
        'OtherIkkatuKeijyoLabelEx
        '
        Me.OtherIkkatuKeijyoLabelEx.AutoSize = True
        Me.OtherIkkatuKeijyoLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.OtherIkkatuKeijyoLabelEx.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!)
        Me.OtherIkkatuKeijyoLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OtherIkkatuKeijyoLabelEx.Location = New System.Drawing.Point(28, 495)
        Me.OtherIkkatuKeijyoLabelEx.Name = "OtherIkkatuKeijyoLabelEx"
        Me.OtherIkkatuKeijyoLabelEx.Size = New System.Drawing.Size(77, 12)
        Me.OtherIkkatuKeijyoLabelEx.TabIndex = 31
        Me.OtherIkkatuKeijyoLabelEx.Text = "一括計上価格"
        '
        'OtherShikyuHinHiLabelEx
        '
        Me.OtherShikyuHinHiLabelEx.AutoSize = True
        Me.OtherShikyuHinHiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.OtherShikyuHinHiLabelEx.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!)
        Me.OtherShikyuHinHiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OtherShikyuHinHiLabelEx.Location = New System.Drawing.Point(28, 473)
        Me.OtherShikyuHinHiLabelEx.Name = "OtherShikyuHinHiLabelEx"
        Me.OtherShikyuHinHiLabelEx.Size = New System.Drawing.Size(53, 12)
        Me.OtherShikyuHinHiLabelEx.TabIndex = 30
        Me.OtherShikyuHinHiLabelEx.Text = "支給品費"
        '
        'OtherKeihiGaiLabelEx
        '
        Me.OtherKeihiGaiLabelEx.AutoSize = True
        Me.OtherKeihiGaiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.OtherKeihiGaiLabelEx.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!)
        Me.OtherKeihiGaiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OtherKeihiGaiLabelEx.Location = New System.Drawing.Point(28, 451)
        Me.OtherKeihiGaiLabelEx.Name = "OtherKeihiGaiLabelEx"
        Me.OtherKeihiGaiLabelEx.Size = New System.Drawing.Size(65, 12)
        Me.OtherKeihiGaiLabelEx.TabIndex = 29
        Me.OtherKeihiGaiLabelEx.Text = "経費対象外"
        '
        'OtherGenbaKanriHiLabelEx
        '
        Me.OtherGenbaKanriHiLabelEx.AutoSize = True
        Me.OtherGenbaKanriHiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.OtherGenbaKanriHiLabelEx.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!)
        Me.OtherGenbaKanriHiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OtherGenbaKanriHiLabelEx.Location = New System.Drawing.Point(28, 429)
        Me.OtherGenbaKanriHiLabelEx.Name = "OtherGenbaKanriHiLabelEx"
        Me.OtherGenbaKanriHiLabelEx.Size = New System.Drawing.Size(101, 12)
        Me.OtherGenbaKanriHiLabelEx.TabIndex = 28
        Me.OtherGenbaKanriHiLabelEx.Text = "現場管理費対象外"
        '
        'OtherShobunHiLabelEx
        '
        Me.OtherShobunHiLabelEx.AutoSize = True
        Me.OtherShobunHiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.OtherShobunHiLabelEx.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!)
        Me.OtherShobunHiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OtherShobunHiLabelEx.Location = New System.Drawing.Point(28, 407)
        Me.OtherShobunHiLabelEx.Name = "OtherShobunHiLabelEx"
        Me.OtherShobunHiLabelEx.Size = New System.Drawing.Size(41, 12)
        Me.OtherShobunHiLabelEx.TabIndex = 27
        Me.OtherShobunHiLabelEx.Text = "処分費"
        '
        'OtherSummaryLabelEx
        '
        Me.OtherSummaryLabelEx.AutoSize = True
        Me.OtherSummaryLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.OtherSummaryLabelEx.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!)
        Me.OtherSummaryLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OtherSummaryLabelEx.Location = New System.Drawing.Point(28, 385)
        Me.OtherSummaryLabelEx.Name = "OtherSummaryLabelEx"
        Me.OtherSummaryLabelEx.Size = New System.Drawing.Size(125, 12)
        Me.OtherSummaryLabelEx.TabIndex = 26
        Me.OtherSummaryLabelEx.Text = "運搬～現場環境改善費"
        '
        'JigyoSikyuLabelEx
        '
        Me.JigyoSikyuLabelEx.AutoSize = True
        Me.JigyoSikyuLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.JigyoSikyuLabelEx.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!)
        Me.JigyoSikyuLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.JigyoSikyuLabelEx.Location = New System.Drawing.Point(28, 363)
        Me.JigyoSikyuLabelEx.Name = "JigyoSikyuLabelEx"
        Me.JigyoSikyuLabelEx.Size = New System.Drawing.Size(53, 12)
        Me.JigyoSikyuLabelEx.TabIndex = 25
        Me.JigyoSikyuLabelEx.Text = "支給品費"
        '
        'JigyoKeihiGaiLabelEx
        '
        Me.JigyoKeihiGaiLabelEx.AutoSize = True
        Me.JigyoKeihiGaiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.JigyoKeihiGaiLabelEx.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!)
        Me.JigyoKeihiGaiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.JigyoKeihiGaiLabelEx.Location = New System.Drawing.Point(28, 341)
        Me.JigyoKeihiGaiLabelEx.Name = "JigyoKeihiGaiLabelEx"
        Me.JigyoKeihiGaiLabelEx.Size = New System.Drawing.Size(65, 12)
        Me.JigyoKeihiGaiLabelEx.TabIndex = 24
        Me.JigyoKeihiGaiLabelEx.Text = "経費対象外"
        '
        'JigyoGenIppanGaiLabelEx
        '
        Me.JigyoGenIppanGaiLabelEx.AutoSize = True
        Me.JigyoGenIppanGaiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.JigyoGenIppanGaiLabelEx.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!)
        Me.JigyoGenIppanGaiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.JigyoGenIppanGaiLabelEx.Location = New System.Drawing.Point(28, 319)
        Me.JigyoGenIppanGaiLabelEx.Name = "JigyoGenIppanGaiLabelEx"
        Me.JigyoGenIppanGaiLabelEx.Size = New System.Drawing.Size(101, 12)
        Me.JigyoGenIppanGaiLabelEx.TabIndex = 23
        Me.JigyoGenIppanGaiLabelEx.Text = "現場・一般対象外"
        '
        'JigyoSonshituBoushiShisetuHiLabelEx
        '
        Me.JigyoSonshituBoushiShisetuHiLabelEx.AutoSize = True
        Me.JigyoSonshituBoushiShisetuHiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.JigyoSonshituBoushiShisetuHiLabelEx.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!)
        Me.JigyoSonshituBoushiShisetuHiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.JigyoSonshituBoushiShisetuHiLabelEx.Location = New System.Drawing.Point(28, 297)
        Me.JigyoSonshituBoushiShisetuHiLabelEx.Name = "JigyoSonshituBoushiShisetuHiLabelEx"
        Me.JigyoSonshituBoushiShisetuHiLabelEx.Size = New System.Drawing.Size(113, 12)
        Me.JigyoSonshituBoushiShisetuHiLabelEx.TabIndex = 22
        Me.JigyoSonshituBoushiShisetuHiLabelEx.Text = "事業損失防止施設費"
        '
        'ChokuGenIppanGaiLabelEx
        '
        Me.ChokuGenIppanGaiLabelEx.AutoSize = True
        Me.ChokuGenIppanGaiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.ChokuGenIppanGaiLabelEx.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!)
        Me.ChokuGenIppanGaiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChokuGenIppanGaiLabelEx.Location = New System.Drawing.Point(28, 143)
        Me.ChokuGenIppanGaiLabelEx.Name = "ChokuGenIppanGaiLabelEx"
        Me.ChokuGenIppanGaiLabelEx.Size = New System.Drawing.Size(173, 12)
        Me.ChokuGenIppanGaiLabelEx.TabIndex = 15
        Me.ChokuGenIppanGaiLabelEx.Text = "現場管理費・一般管理費対象外"
        '
        'ChokuShikyuhinHiKanzaiLabelEx
        '
        Me.ChokuShikyuhinHiKanzaiLabelEx.AutoSize = True
        Me.ChokuShikyuhinHiKanzaiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.ChokuShikyuhinHiKanzaiLabelEx.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!)
        Me.ChokuShikyuhinHiKanzaiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChokuShikyuhinHiKanzaiLabelEx.Location = New System.Drawing.Point(28, 275)
        Me.ChokuShikyuhinHiKanzaiLabelEx.Name = "ChokuShikyuhinHiKanzaiLabelEx"
        Me.ChokuShikyuhinHiKanzaiLabelEx.Size = New System.Drawing.Size(101, 12)
        Me.ChokuShikyuhinHiKanzaiLabelEx.TabIndex = 21
        Me.ChokuShikyuhinHiKanzaiLabelEx.Text = "支給品費(管材費)"
        '
        'ChokuShikyuhinHiKounyuLabelEx
        '
        Me.ChokuShikyuhinHiKounyuLabelEx.AutoSize = True
        Me.ChokuShikyuhinHiKounyuLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.ChokuShikyuhinHiKounyuLabelEx.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!)
        Me.ChokuShikyuhinHiKounyuLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChokuShikyuhinHiKounyuLabelEx.Location = New System.Drawing.Point(28, 253)
        Me.ChokuShikyuhinHiKounyuLabelEx.Name = "ChokuShikyuhinHiKounyuLabelEx"
        Me.ChokuShikyuhinHiKounyuLabelEx.Size = New System.Drawing.Size(197, 12)
        Me.ChokuShikyuhinHiKounyuLabelEx.TabIndex = 20
        Me.ChokuShikyuhinHiKounyuLabelEx.Text = "支給品費(桁等購入費・光ケーブル)"
        '
        'ChokuShikyuhinHiLabelEx
        '
        Me.ChokuShikyuhinHiLabelEx.AutoSize = True
        Me.ChokuShikyuhinHiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.ChokuShikyuhinHiLabelEx.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!)
        Me.ChokuShikyuhinHiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChokuShikyuhinHiLabelEx.Location = New System.Drawing.Point(28, 231)
        Me.ChokuShikyuhinHiLabelEx.Name = "ChokuShikyuhinHiLabelEx"
        Me.ChokuShikyuhinHiLabelEx.Size = New System.Drawing.Size(53, 12)
        Me.ChokuShikyuhinHiLabelEx.TabIndex = 19
        Me.ChokuShikyuhinHiLabelEx.Text = "支給品費"
        '
        'ChokuMushoKashiKikaiHyoukaLabelEx
        '
        Me.ChokuMushoKashiKikaiHyoukaLabelEx.AutoSize = True
        Me.ChokuMushoKashiKikaiHyoukaLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.ChokuMushoKashiKikaiHyoukaLabelEx.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!)
        Me.ChokuMushoKashiKikaiHyoukaLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChokuMushoKashiKikaiHyoukaLabelEx.Location = New System.Drawing.Point(28, 209)
        Me.ChokuMushoKashiKikaiHyoukaLabelEx.Name = "ChokuMushoKashiKikaiHyoukaLabelEx"
        Me.ChokuMushoKashiKikaiHyoukaLabelEx.Size = New System.Drawing.Size(113, 12)
        Me.ChokuMushoKashiKikaiHyoukaLabelEx.TabIndex = 18
        Me.ChokuMushoKashiKikaiHyoukaLabelEx.Text = "無償貸付機械評価額"
        '
        'ChokuKanzaiHiLabelEx
        '
        Me.ChokuKanzaiHiLabelEx.AutoSize = True
        Me.ChokuKanzaiHiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.ChokuKanzaiHiLabelEx.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!)
        Me.ChokuKanzaiHiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChokuKanzaiHiLabelEx.Location = New System.Drawing.Point(28, 187)
        Me.ChokuKanzaiHiLabelEx.Name = "ChokuKanzaiHiLabelEx"
        Me.ChokuKanzaiHiLabelEx.Size = New System.Drawing.Size(41, 12)
        Me.ChokuKanzaiHiLabelEx.TabIndex = 17
        Me.ChokuKanzaiHiLabelEx.Text = "管材費"
        '
        'ChokuKeihiGaiLabelEx
        '
        Me.ChokuKeihiGaiLabelEx.AutoSize = True
        Me.ChokuKeihiGaiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.ChokuKeihiGaiLabelEx.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!)
        Me.ChokuKeihiGaiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChokuKeihiGaiLabelEx.Location = New System.Drawing.Point(28, 165)
        Me.ChokuKeihiGaiLabelEx.Name = "ChokuKeihiGaiLabelEx"
        Me.ChokuKeihiGaiLabelEx.Size = New System.Drawing.Size(65, 12)
        Me.ChokuKeihiGaiLabelEx.TabIndex = 16
        Me.ChokuKeihiGaiLabelEx.Text = "経費対象外"
        '
        'ChokuKyotuGenbaGaiLabelEx
        '
        Me.ChokuKyotuGenbaGaiLabelEx.AutoSize = True
        Me.ChokuKyotuGenbaGaiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.ChokuKyotuGenbaGaiLabelEx.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!)
        Me.ChokuKyotuGenbaGaiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChokuKyotuGenbaGaiLabelEx.Location = New System.Drawing.Point(28, 121)
        Me.ChokuKyotuGenbaGaiLabelEx.Name = "ChokuKyotuGenbaGaiLabelEx"
        Me.ChokuKyotuGenbaGaiLabelEx.Size = New System.Drawing.Size(161, 12)
        Me.ChokuKyotuGenbaGaiLabelEx.TabIndex = 14
        Me.ChokuKyotuGenbaGaiLabelEx.Text = "共通仮設・現場管理費対象外"
        '
        'ChokuKyotuKasetuGaiLabelEx
        '
        Me.ChokuKyotuKasetuGaiLabelEx.AutoSize = True
        Me.ChokuKyotuKasetuGaiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.ChokuKyotuKasetuGaiLabelEx.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!)
        Me.ChokuKyotuKasetuGaiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChokuKyotuKasetuGaiLabelEx.Location = New System.Drawing.Point(28, 99)
        Me.ChokuKyotuKasetuGaiLabelEx.Name = "ChokuKyotuKasetuGaiLabelEx"
        Me.ChokuKyotuKasetuGaiLabelEx.Size = New System.Drawing.Size(101, 12)
        Me.ChokuKyotuKasetuGaiLabelEx.TabIndex = 13
        Me.ChokuKyotuKasetuGaiLabelEx.Text = "共通仮設費対象外"
        '
        'ChokuShobunLabelEx
        '
        Me.ChokuShobunLabelEx.AutoSize = True
        Me.ChokuShobunLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.ChokuShobunLabelEx.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!)
        Me.ChokuShobunLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChokuShobunLabelEx.Location = New System.Drawing.Point(28, 77)
        Me.ChokuShobunLabelEx.Name = "ChokuShobunLabelEx"
        Me.ChokuShobunLabelEx.Size = New System.Drawing.Size(41, 12)
        Me.ChokuShobunLabelEx.TabIndex = 12
        Me.ChokuShobunLabelEx.Text = "処分費"
        '
        'ChokuKouHiLabelEx
        '
        Me.ChokuKouHiLabelEx.AutoSize = True
        Me.ChokuKouHiLabelEx.BackColor = System.Drawing.SystemColors.Control
        Me.ChokuKouHiLabelEx.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!)
        Me.ChokuKouHiLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChokuKouHiLabelEx.Location = New System.Drawing.Point(28, 55)
        Me.ChokuKouHiLabelEx.Name = "ChokuKouHiLabelEx"
        Me.ChokuKouHiLabelEx.Size = New System.Drawing.Size(65, 12)
        Me.ChokuKouHiLabelEx.TabIndex = 11
        Me.ChokuKouHiLabelEx.Text = "全体直工費"
        '
        'FirstGroupBox
        '
        Me.FirstGroupBox.Controls.Add(Me.NewOtherIkkatuKeijyoLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.NewOtherShikyuHinHiOtherLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.NewOtherKeihiGaiLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.NewOtherGenbaKanriHiLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.NewOtherShobunHiLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.NewOtherSummaryLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.NewOtherIkkatuKeijyoTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.NewOtherShikyuHinHiOtherTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.NewOtherKeihiGaiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.NewOtherGenbaKanriHiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.NewOtherShobunHiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.NewOtherSummaryTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.NewJigyoSikyuLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.NewJigyoSikyuTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.NewJigyoKeihiGaiLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.NewJigyoKeihiGaiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.NewJigyoGenIppanGaiLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.NewJigyoGenIppanGaiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.NewJigyoSonshituBoushiShisetuHiLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.NewJigyoSonshituBoushiShisetuHiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.FirstOtherIkkatuKeijyoLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.FirstOtherShikyuHinHiOtherLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.FirstOtherKeihiGaiLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.FirstOtherGenbaKanriHiLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.FirstOtherShobunHiLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.FirstOtherSummaryLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.FirstOtherIkkatuKeijyoTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.FirstOtherShikyuHinHiOtherTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.FirstOtherKeihiGaiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.FirstOtherGenbaKanriHiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.FirstOtherShobunHiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.FirstOtherSummaryTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.FirstJigyoSikyuLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.FirstJigyoSikyuTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.FirstJigyoKeihiGaiLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.FirstJigyoKeihiGaiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.FirstJigyoGenIppanGaiLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.FirstJigyoGenIppanGaiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.FirstJigyoSonshituBoushiShisetuHiLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.FirstJigyoSonshituBoushiShisetuHiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.SekOtherIkkatuKeijyoLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.SekOtherShikyuHinHiLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.SekOtherKeihiGaiLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.SekOtherGenbaKanriHiLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.SekOtherShobunHiLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.SekOtherSummaryLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.SekOtherIkkatuKeijyoTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.SekOtherShikyuHinHiOtherTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.SekOtherKeihiGaiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.SekOtherGenbaKanriHiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.SekOtherShobunHiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.SekOtherSummaryTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.SekJigyoSikyuLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.SekJigyoSikyuTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.SekJigyoKeihiGaiLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.SekJigyoKeihiGaiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.SekJigyoGenIppanGaiLabelEx2)
        Me.FirstGroupBox.Controls.Add(Me.SekJigyoGenIppanGaiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.SekJigyoSonshituBoushiShisetuHiLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.SekJigyoSonshituBoushiShisetuHiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.NewChokuGenIppanGaiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.NewChokuShikyuhinHiHikariLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.NewChokuShikyuhinHiKounyuLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.NewChokuShikyuhinHiLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.NewChokuMushoKashiKikaiHyoukaLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.NewChokuKanzaiHiLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.NewChokuKeihiGaiLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.NewChokuGenIppanGaiLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.NewChokuKyotuGenbaGaiLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.NewChokuKyotuKasetuGaiLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.NewChokuShobunLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.NewFirstChokuKouHiLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.NewChokuShikyuhinHiKanzaiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.NewChokuShikyuhinHiKounyuTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.NewChokuShikyuhinHiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.NewChokuMushoKashiKikaiHyoukaTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.NewChokuKanzaiHiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.NewChokuKeihiGaiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.NewChokuKyotuGenbaGaiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.NewChokuKyotuKasetuGaiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.NewChokuShobunTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.NewChokuKouHiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.FirstChokuGenIppanGaiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.FirstChokuShikyuhinHiHikariLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.FirstChokuShikyuhinHiKounyuLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.FirstChokuShikyuhinHiLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.FirstChokuMushoKashiKikaiHyoukaLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.FirstChokuKanzaiHiLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.FirstChokuKeihiGaiLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.FirstChokuGenIppanGaiLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.FirstChokuKyotuGenbaGaiLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.FirstChokuKyotuKasetuGaiLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.FirstChokuShobunLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.FirstChokuKouHiLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.FirstChokuShikyuhinHiKanzaiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.FirstChokuShikyuhinHiKounyuTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.FirstChokuShikyuhinHiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.FirstChokuMushoKashiKikaiHyoukaTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.FirstChokuKanzaiHiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.FirstChokuKeihiGaiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.FirstChokuKyotuGenbaGaiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.FirstChokuKyotuKasetuGaiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.FirstChokuShobunTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.FirstChokuKouHiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.SekChokuKouHiLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.SekChokuGenIppanGaiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.SekChokuShikyuhinHiHikariLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.SekChokuShikyuhinHiDenryokuLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.SekChokuShikyuhinHiKounyuLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.SekChokuShikyuhinHiLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.SekChokuMushoKashiKikaiHyoukaLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.SekChokuKanzaiHiLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.SekChokuKeihiGaiLabelEx11)
        Me.FirstGroupBox.Controls.Add(Me.SekChokuKyotuGenbaGaiLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.SekChokuKyotuKasetuGaiLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.SekChokuShobunLabelEx1)
        Me.FirstGroupBox.Controls.Add(Me.SekChokuShikyuhinHiKanzaiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.SekChokuShikyuhinHiKounyuTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.SekChokuShikyuhinHiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.SekChokuMushoKashiKikaiHyoukaTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.SekChokuKanzaiHiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.SekChokuKeihiGaiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.SekChokuKyotuGenbaGaiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.SekChokuKyotuKasetuGaiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.SekChokuShobunTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.SekChokuKouHiTextBoxEx)
        Me.FirstGroupBox.Controls.Add(Me.NewLabelEx)
        Me.FirstGroupBox.Controls.Add(Me.FirstLabelEx)
        Me.FirstGroupBox.Controls.Add(Me.SekLabelEx)
        Me.FirstGroupBox.Location = New System.Drawing.Point(270, 9)
        Me.FirstGroupBox.Name = "FirstGroupBox"
        Me.FirstGroupBox.Size = New System.Drawing.Size(470, 525)
        Me.FirstGroupBox.TabIndex = 1
        Me.FirstGroupBox.TabStop = False
        Me.FirstGroupBox.Text = "当初契約金額（補正済）"
        '
        'NewOtherIkkatuKeijyoLabelEx1
        '
        Me.NewOtherIkkatuKeijyoLabelEx1.AutoSize = True
        Me.NewOtherIkkatuKeijyoLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.NewOtherIkkatuKeijyoLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NewOtherIkkatuKeijyoLabelEx1.Location = New System.Drawing.Point(438, 495)
        Me.NewOtherIkkatuKeijyoLabelEx1.Name = "NewOtherIkkatuKeijyoLabelEx1"
        Me.NewOtherIkkatuKeijyoLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.NewOtherIkkatuKeijyoLabelEx1.TabIndex = 307
        Me.NewOtherIkkatuKeijyoLabelEx1.Text = "円"
        '
        'NewOtherShikyuHinHiOtherLabelEx1
        '
        Me.NewOtherShikyuHinHiOtherLabelEx1.AutoSize = True
        Me.NewOtherShikyuHinHiOtherLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.NewOtherShikyuHinHiOtherLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NewOtherShikyuHinHiOtherLabelEx1.Location = New System.Drawing.Point(438, 473)
        Me.NewOtherShikyuHinHiOtherLabelEx1.Name = "NewOtherShikyuHinHiOtherLabelEx1"
        Me.NewOtherShikyuHinHiOtherLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.NewOtherShikyuHinHiOtherLabelEx1.TabIndex = 306
        Me.NewOtherShikyuHinHiOtherLabelEx1.Text = "円"
        '
        'NewOtherKeihiGaiLabelEx1
        '
        Me.NewOtherKeihiGaiLabelEx1.AutoSize = True
        Me.NewOtherKeihiGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.NewOtherKeihiGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NewOtherKeihiGaiLabelEx1.Location = New System.Drawing.Point(438, 451)
        Me.NewOtherKeihiGaiLabelEx1.Name = "NewOtherKeihiGaiLabelEx1"
        Me.NewOtherKeihiGaiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.NewOtherKeihiGaiLabelEx1.TabIndex = 305
        Me.NewOtherKeihiGaiLabelEx1.Text = "円"
        '
        'NewOtherGenbaKanriHiLabelEx1
        '
        Me.NewOtherGenbaKanriHiLabelEx1.AutoSize = True
        Me.NewOtherGenbaKanriHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.NewOtherGenbaKanriHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NewOtherGenbaKanriHiLabelEx1.Location = New System.Drawing.Point(438, 429)
        Me.NewOtherGenbaKanriHiLabelEx1.Name = "NewOtherGenbaKanriHiLabelEx1"
        Me.NewOtherGenbaKanriHiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.NewOtherGenbaKanriHiLabelEx1.TabIndex = 304
        Me.NewOtherGenbaKanriHiLabelEx1.Text = "円"
        '
        'NewOtherShobunHiLabelEx1
        '
        Me.NewOtherShobunHiLabelEx1.AutoSize = True
        Me.NewOtherShobunHiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.NewOtherShobunHiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NewOtherShobunHiLabelEx1.Location = New System.Drawing.Point(438, 407)
        Me.NewOtherShobunHiLabelEx1.Name = "NewOtherShobunHiLabelEx1"
        Me.NewOtherShobunHiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.NewOtherShobunHiLabelEx1.TabIndex = 303
        Me.NewOtherShobunHiLabelEx1.Text = "円"
        '
        'NewOtherSummaryLabelEx1
        '
        Me.NewOtherSummaryLabelEx1.AutoSize = True
        Me.NewOtherSummaryLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.NewOtherSummaryLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NewOtherSummaryLabelEx1.Location = New System.Drawing.Point(438, 385)
        Me.NewOtherSummaryLabelEx1.Name = "NewOtherSummaryLabelEx1"
        Me.NewOtherSummaryLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.NewOtherSummaryLabelEx1.TabIndex = 302
        Me.NewOtherSummaryLabelEx1.Text = "円"
        '
        'NewOtherIkkatuKeijyoTextBoxEx
        '
        Me.NewOtherIkkatuKeijyoTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.NewOtherIkkatuKeijyoTextBoxEx.CallNameLinkingLabel = "OtherIkkatuKeijyoLabelEx"
        Me.NewOtherIkkatuKeijyoTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.DefaultValue
        Me.NewOtherIkkatuKeijyoTextBoxEx.DefaultValue = "0"
        Me.NewOtherIkkatuKeijyoTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NewOtherIkkatuKeijyoTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Number
        Me.NewOtherIkkatuKeijyoTextBoxEx.Location = New System.Drawing.Point(326, 492)
        Me.NewOtherIkkatuKeijyoTextBoxEx.MaxLength = 12
        Me.NewOtherIkkatuKeijyoTextBoxEx.Name = "NewOtherIkkatuKeijyoTextBoxEx"
        Me.NewOtherIkkatuKeijyoTextBoxEx.Required = True
        Me.NewOtherIkkatuKeijyoTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.NewOtherIkkatuKeijyoTextBoxEx.TabIndex = 246
        Me.NewOtherIkkatuKeijyoTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NewOtherShikyuHinHiOtherTextBoxEx
        '
        Me.NewOtherShikyuHinHiOtherTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.NewOtherShikyuHinHiOtherTextBoxEx.CallNameLinkingLabel = "OtherShikyuHinHiLabelEx"
        Me.NewOtherShikyuHinHiOtherTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.DefaultValue
        Me.NewOtherShikyuHinHiOtherTextBoxEx.DefaultValue = "0"
        Me.NewOtherShikyuHinHiOtherTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NewOtherShikyuHinHiOtherTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Number
        Me.NewOtherShikyuHinHiOtherTextBoxEx.Location = New System.Drawing.Point(326, 470)
        Me.NewOtherShikyuHinHiOtherTextBoxEx.MaxLength = 12
        Me.NewOtherShikyuHinHiOtherTextBoxEx.Name = "NewOtherShikyuHinHiOtherTextBoxEx"
        Me.NewOtherShikyuHinHiOtherTextBoxEx.Required = True
        Me.NewOtherShikyuHinHiOtherTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.NewOtherShikyuHinHiOtherTextBoxEx.TabIndex = 245
        Me.NewOtherShikyuHinHiOtherTextBoxEx.Text = "123456789012"
        Me.NewOtherShikyuHinHiOtherTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NewOtherKeihiGaiTextBoxEx
        '
        Me.NewOtherKeihiGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.NewOtherKeihiGaiTextBoxEx.CallNameLinkingLabel = "OtherKeihiGaiLabelEx"
        Me.NewOtherKeihiGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.DefaultValue
        Me.NewOtherKeihiGaiTextBoxEx.DefaultValue = "0"
        Me.NewOtherKeihiGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NewOtherKeihiGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Number
        Me.NewOtherKeihiGaiTextBoxEx.Location = New System.Drawing.Point(326, 448)
        Me.NewOtherKeihiGaiTextBoxEx.MaxLength = 12
        Me.NewOtherKeihiGaiTextBoxEx.Name = "NewOtherKeihiGaiTextBoxEx"
        Me.NewOtherKeihiGaiTextBoxEx.Required = True
        Me.NewOtherKeihiGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.NewOtherKeihiGaiTextBoxEx.TabIndex = 244
        Me.NewOtherKeihiGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NewOtherGenbaKanriHiTextBoxEx
        '
        Me.NewOtherGenbaKanriHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.NewOtherGenbaKanriHiTextBoxEx.CallNameLinkingLabel = "OtherGenbaKanriHiLabelEx"
        Me.NewOtherGenbaKanriHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.DefaultValue
        Me.NewOtherGenbaKanriHiTextBoxEx.DefaultValue = "0"
        Me.NewOtherGenbaKanriHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NewOtherGenbaKanriHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Number
        Me.NewOtherGenbaKanriHiTextBoxEx.Location = New System.Drawing.Point(326, 426)
        Me.NewOtherGenbaKanriHiTextBoxEx.MaxLength = 12
        Me.NewOtherGenbaKanriHiTextBoxEx.Name = "NewOtherGenbaKanriHiTextBoxEx"
        Me.NewOtherGenbaKanriHiTextBoxEx.Required = True
        Me.NewOtherGenbaKanriHiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.NewOtherGenbaKanriHiTextBoxEx.TabIndex = 243
        Me.NewOtherGenbaKanriHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NewOtherShobunHiTextBoxEx
        '
        Me.NewOtherShobunHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.NewOtherShobunHiTextBoxEx.CallNameLinkingLabel = "OtherShobunHiLabelEx"
        Me.NewOtherShobunHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.DefaultValue
        Me.NewOtherShobunHiTextBoxEx.DefaultValue = "0"
        Me.NewOtherShobunHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NewOtherShobunHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Number
        Me.NewOtherShobunHiTextBoxEx.Location = New System.Drawing.Point(326, 404)
        Me.NewOtherShobunHiTextBoxEx.MaxLength = 12
        Me.NewOtherShobunHiTextBoxEx.Name = "NewOtherShobunHiTextBoxEx"
        Me.NewOtherShobunHiTextBoxEx.Required = True
        Me.NewOtherShobunHiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.NewOtherShobunHiTextBoxEx.TabIndex = 242
        Me.NewOtherShobunHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NewOtherSummaryTextBoxEx
        '
        Me.NewOtherSummaryTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.NewOtherSummaryTextBoxEx.CallNameLinkingLabel = "OtherSummaryLabelEx"
        Me.NewOtherSummaryTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.DefaultValue
        Me.NewOtherSummaryTextBoxEx.DefaultValue = "0"
        Me.NewOtherSummaryTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NewOtherSummaryTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Number
        Me.NewOtherSummaryTextBoxEx.Location = New System.Drawing.Point(326, 382)
        Me.NewOtherSummaryTextBoxEx.MaxLength = 12
        Me.NewOtherSummaryTextBoxEx.Name = "NewOtherSummaryTextBoxEx"
        Me.NewOtherSummaryTextBoxEx.Required = True
        Me.NewOtherSummaryTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.NewOtherSummaryTextBoxEx.TabIndex = 241
        Me.NewOtherSummaryTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NewJigyoSikyuLabelEx1
        '
        Me.NewJigyoSikyuLabelEx1.AutoSize = True
        Me.NewJigyoSikyuLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.NewJigyoSikyuLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NewJigyoSikyuLabelEx1.Location = New System.Drawing.Point(437, 363)
        Me.NewJigyoSikyuLabelEx1.Name = "NewJigyoSikyuLabelEx1"
        Me.NewJigyoSikyuLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.NewJigyoSikyuLabelEx1.TabIndex = 295
        Me.NewJigyoSikyuLabelEx1.Text = "円"
        '
        'NewJigyoSikyuTextBoxEx
        '
        Me.NewJigyoSikyuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.NewJigyoSikyuTextBoxEx.CallNameLinkingLabel = "JigyoSikyuLabelEx"
        Me.NewJigyoSikyuTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.DefaultValue
        Me.NewJigyoSikyuTextBoxEx.DefaultValue = "0"
        Me.NewJigyoSikyuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NewJigyoSikyuTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Number
        Me.NewJigyoSikyuTextBoxEx.Location = New System.Drawing.Point(326, 360)
        Me.NewJigyoSikyuTextBoxEx.MaxLength = 12
        Me.NewJigyoSikyuTextBoxEx.Name = "NewJigyoSikyuTextBoxEx"
        Me.NewJigyoSikyuTextBoxEx.Required = True
        Me.NewJigyoSikyuTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.NewJigyoSikyuTextBoxEx.TabIndex = 240
        Me.NewJigyoSikyuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NewJigyoKeihiGaiLabelEx1
        '
        Me.NewJigyoKeihiGaiLabelEx1.AutoSize = True
        Me.NewJigyoKeihiGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.NewJigyoKeihiGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NewJigyoKeihiGaiLabelEx1.Location = New System.Drawing.Point(437, 341)
        Me.NewJigyoKeihiGaiLabelEx1.Name = "NewJigyoKeihiGaiLabelEx1"
        Me.NewJigyoKeihiGaiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.NewJigyoKeihiGaiLabelEx1.TabIndex = 294
        Me.NewJigyoKeihiGaiLabelEx1.Text = "円"
        '
        'NewJigyoKeihiGaiTextBoxEx
        '
        Me.NewJigyoKeihiGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.NewJigyoKeihiGaiTextBoxEx.CallNameLinkingLabel = "JigyoKeihiGaiLabelEx"
        Me.NewJigyoKeihiGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.DefaultValue
        Me.NewJigyoKeihiGaiTextBoxEx.DefaultValue = "0"
        Me.NewJigyoKeihiGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NewJigyoKeihiGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Number
        Me.NewJigyoKeihiGaiTextBoxEx.Location = New System.Drawing.Point(326, 338)
        Me.NewJigyoKeihiGaiTextBoxEx.MaxLength = 12
        Me.NewJigyoKeihiGaiTextBoxEx.Name = "NewJigyoKeihiGaiTextBoxEx"
        Me.NewJigyoKeihiGaiTextBoxEx.Required = True
        Me.NewJigyoKeihiGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
        Me.NewJigyoKeihiGaiTextBoxEx.TabIndex = 239
        Me.NewJigyoKeihiGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NewJigyoGenIppanGaiLabelEx1
        '
        Me.NewJigyoGenIppanGaiLabelEx1.AutoSize = True
        Me.NewJigyoGenIppanGaiLabelEx1.BackColor = System.Drawing.SystemColors.Control
        Me.NewJigyoGenIppanGaiLabelEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NewJigyoGenIppanGaiLabelEx1.Location = New System.Drawing.Point(437, 319)
        Me.NewJigyoGenIppanGaiLabelEx1.Name = "NewJigyoGenIppanGaiLabelEx1"
        Me.NewJigyoGenIppanGaiLabelEx1.Size = New System.Drawing.Size(21, 13)
        Me.NewJigyoGenIppanGaiLabelEx1.TabIndex = 293
        Me.NewJigyoGenIppanGaiLabelEx1.Text = "円"
        '
        'NewJigyoGenIppanGaiTextBoxEx
        '
        Me.NewJigyoGenIppanGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
        Me.NewJigyoGenIppanGaiTextBoxEx.CallNameLinkingLabel = "JigyoGenIppanGaiLabelEx"
        Me.NewJigyoGenIppanGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.DefaultValue
        Me.NewJigyoGenIppanGaiTextBoxEx.DefaultValue = "0"
        Me.NewJigyoGenIppanGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NewJigyoGenIppanGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Number
    End Sub
End Class
End Namespace
