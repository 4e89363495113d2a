Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Data

Imports Evdadex.Common.DocumentPrint.ModelEx
Imports Evdadex.Common.DocumentPrint

Namespace Forms
    Partial Public Class C0270Form
        Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region " Windows フォーム デザイナによって生成されたコード "

        ' メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
        ' Windows フォーム デザイナを使用して変更できます。
        ' コード エディタを使って変更しないでください。
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeDayOffAndFormLayout()
            '
            'sekChokuKeihiGaiTextBoxEx
            '
            SekChokuKeihiGaiTextBoxEx.DefaultValue = "0"
            ' Every box in this column takes numeric input only, is right-aligned, is marked
            ' Required, defaults to "0" and accepts at most 12 characters; they differ only in
            ' position, TabIndex and, for most, the label they link to.
            SekChokuKeihiGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
            SekChokuKeihiGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Numeric
            ' The boxes in this column all sit at x = 18 and are spaced 22 pixels apart: 51, 73,
            ' 95, 117, then 161, which is two steps below 117 rather than one.
            SekChokuKeihiGaiTextBoxEx.Location = New System.Drawing.Point(18, 161)
            ' MaxLength counts characters, so with numeric input the largest value that fits is
            ' twelve digits, for example 999999999999.
            SekChokuKeihiGaiTextBoxEx.MaxLength = 12
            SekChokuKeihiGaiTextBoxEx.Name = "SekChokuKeihiGaiTextBoxEx"
            SekChokuKeihiGaiTextBoxEx.Required = True
            SekChokuKeihiGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
            ' The other boxes in this column run 182, 183, 184 and 185 from the top down, and this
            ' lowest box takes 187, so within the column the tab order follows the on-screen order
            ' from top to bottom.
            SekChokuKeihiGaiTextBoxEx.TabIndex = 187
            SekChokuKeihiGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            '
            'sekChokuKyotuGenbaGaiTextBoxEx
            '
            SekChokuKyotuGenbaGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
            ' The linked label is named by a string, not a control reference, so the compiler does
            ' not check it; if that label's Name changes, this text has to change with it.
            SekChokuKyotuGenbaGaiTextBoxEx.CallNameLinkingLabel = "ChokuKyotuGenbaGaiLabelEx"
            SekChokuKyotuGenbaGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.UnClear
            SekChokuKyotuGenbaGaiTextBoxEx.DefaultValue = "0"
            SekChokuKyotuGenbaGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
            SekChokuKyotuGenbaGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Numeric
            SekChokuKyotuGenbaGaiTextBoxEx.Location = New System.Drawing.Point(18, 117)
            SekChokuKyotuGenbaGaiTextBoxEx.MaxLength = 12
            SekChokuKyotuGenbaGaiTextBoxEx.Name = "SekChokuKyotuGenbaGaiTextBoxEx"
            SekChokuKyotuGenbaGaiTextBoxEx.Required = True
            SekChokuKyotuGenbaGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
            SekChokuKyotuGenbaGaiTextBoxEx.TabIndex = 185
            SekChokuKyotuGenbaGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            '
            'sekChokuKyotuKasetuGaiTextBoxEx
            '
            SekChokuKyotuKasetuGaiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
            SekChokuKyotuKasetuGaiTextBoxEx.CallNameLinkingLabel = "ChokuKyotuKasetuGaiLabelEx"
            SekChokuKyotuKasetuGaiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.UnClear
            SekChokuKyotuKasetuGaiTextBoxEx.DefaultValue = "0"
            SekChokuKyotuKasetuGaiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
            SekChokuKyotuKasetuGaiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Numeric
            ' At y = 95 this box sits one 22-pixel step below the Shobun box at 73 and one above
            ' the GenbaGai box at 117, and its TabIndex 184 matches that position.
            SekChokuKyotuKasetuGaiTextBoxEx.Location = New System.Drawing.Point(18, 95)
            SekChokuKyotuKasetuGaiTextBoxEx.MaxLength = 12
            SekChokuKyotuKasetuGaiTextBoxEx.Name = "SekChokuKyotuKasetuGaiTextBoxEx"
            SekChokuKyotuKasetuGaiTextBoxEx.Required = True
            SekChokuKyotuKasetuGaiTextBoxEx.Size = New System.Drawing.Size(109, 20)
            SekChokuKyotuKasetuGaiTextBoxEx.TabIndex = 184
            SekChokuKyotuKasetuGaiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            '
            'sekChokuShobunTextBoxEx
            '
            SekChokuShobunTextBoxEx.BackColor = System.Drawing.SystemColors.Window
            SekChokuShobunTextBoxEx.CallNameLinkingLabel = "ChokuShobunLabelEx"
            SekChokuShobunTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.UnClear
            SekChokuShobunTextBoxEx.DefaultValue = "0"
            SekChokuShobunTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
            SekChokuShobunTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Numeric
            SekChokuShobunTextBoxEx.Location = New System.Drawing.Point(18, 73)
            SekChokuShobunTextBoxEx.MaxLength = 12
            SekChokuShobunTextBoxEx.Name = "SekChokuShobunTextBoxEx"
            SekChokuShobunTextBoxEx.Required = True
            SekChokuShobunTextBoxEx.Size = New System.Drawing.Size(109, 20)
            SekChokuShobunTextBoxEx.TabIndex = 183
            SekChokuShobunTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            '
            'sekChokuKouHiTextBoxEx
            '
            SekChokuKouHiTextBoxEx.BackColor = System.Drawing.SystemColors.Window
            SekChokuKouHiTextBoxEx.CallNameLinkingLabel = "ChokuKouHiLabelEx"
            SekChokuKouHiTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.UnClear
            SekChokuKouHiTextBoxEx.DefaultValue = "0"
            SekChokuKouHiTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
            SekChokuKouHiTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Numeric
            ' At y = 51 this is the top box of the column, and its TabIndex of 182 is the lowest
            ' of the group, so it is reached first by Tab.
            SekChokuKouHiTextBoxEx.Location = New System.Drawing.Point(18, 51)
            SekChokuKouHiTextBoxEx.MaxLength = 12
            SekChokuKouHiTextBoxEx.Name = "SekChokuKouHiTextBoxEx"
            SekChokuKouHiTextBoxEx.Required = True
            SekChokuKouHiTextBoxEx.Size = New System.Drawing.Size(109, 20)
            SekChokuKouHiTextBoxEx.TabIndex = 182
            ' This design-time Text is twelve characters long, exactly the MaxLength of 12, and it
            ' is the only box in this column whose Text is set here.
            SekChokuKouHiTextBoxEx.Text = "123456789012"
            SekChokuKouHiTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            '
            'NewLabelEx
            '
            NewLabelEx.AutoSize = True
            NewLabelEx.BackColor = System.Drawing.SystemColors.Control
            ' The face is a Japanese Gothic font at 9 points, and the last argument is the GDI
            ' character-set byte, where 128 is the Shift JIS set.
            NewLabelEx.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            NewLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
            ' The three column headings share y = 26 and sit at x = 53, 200 and 358 with a 53 by
            ' 12 size, but AutoSize is on, so the actual size follows the text at run time.
            NewLabelEx.Location = New System.Drawing.Point(358, 26)
            NewLabelEx.Name = "NewLabelEx"
            NewLabelEx.Size = New System.Drawing.Size(53, 12)
            NewLabelEx.TabIndex = 2
            NewLabelEx.Text = "新規工種"
            '
            'FirstLabelEx
            '
            FirstLabelEx.AutoSize = True
            FirstLabelEx.BackColor = System.Drawing.SystemColors.Control
            FirstLabelEx.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            FirstLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
            FirstLabelEx.Location = New System.Drawing.Point(200, 26)
            FirstLabelEx.Name = "FirstLabelEx"
            FirstLabelEx.Size = New System.Drawing.Size(53, 12)
            FirstLabelEx.TabIndex = 1
            FirstLabelEx.Text = "当初工種"
            '
            'SekLabelEx
            '
            SekLabelEx.AutoSize = True
            SekLabelEx.BackColor = System.Drawing.SystemColors.Control
            SekLabelEx.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
            SekLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
            SekLabelEx.Location = New System.Drawing.Point(53, 26)
            SekLabelEx.Name = "SekLabelEx"
            SekLabelEx.Size = New System.Drawing.Size(53, 12)
            SekLabelEx.TabIndex = 0
            SekLabelEx.Text = "設計金額"
            '
            'dayOffGroupBox
            '
            DayOffGroupBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            ' Adding the two combo boxes and two labels to the group makes their Locations
            ' relative to the group box, and so these four do not appear in the form's own Add
            ' list below.
            DayOffGroupBox.Controls.Add(Me.DayOffHenComboBoxEx)
            DayOffGroupBox.Controls.Add(Me.DayOffTouComboBoxEx)
            DayOffGroupBox.Controls.Add(Me.ChangeDayOffLabelEx)
            DayOffGroupBox.Controls.Add(Me.FirstDayOffLabelEx)
            DayOffGroupBox.Location = New System.Drawing.Point(874, 60)
            DayOffGroupBox.Name = "DayOffGroupBox"
            DayOffGroupBox.Size = New System.Drawing.Size(134, 113)
            DayOffGroupBox.TabIndex = 32
            ' With TabStop False the group box itself is skipped by Tab, while its children keep
            ' their own order: first label 0, first combo 1, change label 2, change combo 3.
            DayOffGroupBox.TabStop = False
            ' The group is 113 pixels tall, which holds the lower combo at y = 79 with its
            ' 21-pixel height, so its bottom sits at 100.
            DayOffGroupBox.Text = "週休２日制の補正"
            '
            'DayOffHenComboBoxEx
            '
            DayOffHenComboBoxEx.BackColor = System.Drawing.SystemColors.Window
            ' DropDownList allows only a pick from the item list, so no free text can be typed;
            ' both day-off combos use this style.
            DayOffHenComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            ' The two day-off combos differ only in FieldName (shukyu_flag2 here, shukyu_flag on
            ' the other), TabIndex and position, and each sits 16 pixels below its label: 63 to 79
            ' here and 23 to 39 for the other.
            DayOffHenComboBoxEx.FieldName = "shukyu_flag2"
            DayOffHenComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
            DayOffHenComboBoxEx.FormattingEnabled = True
            DayOffHenComboBoxEx.ItemHeight = 13
            DayOffHenComboBoxEx.Location = New System.Drawing.Point(9, 79)
            DayOffHenComboBoxEx.Name = "DayOffHenComboBoxEx"
            DayOffHenComboBoxEx.Size = New System.Drawing.Size(119, 21)
            DayOffHenComboBoxEx.TabIndex = 3
            '
            'DayOffTouComboBoxEx
            '
            DayOffTouComboBoxEx.BackColor = System.Drawing.SystemColors.Window
            DayOffTouComboBoxEx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            DayOffTouComboBoxEx.FieldName = "shukyu_flag"
            DayOffTouComboBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
            DayOffTouComboBoxEx.FormattingEnabled = True
            DayOffTouComboBoxEx.ItemHeight = 13
            DayOffTouComboBoxEx.Location = New System.Drawing.Point(9, 39)
            DayOffTouComboBoxEx.Name = "DayOffTouComboBoxEx"
            DayOffTouComboBoxEx.Size = New System.Drawing.Size(119, 21)
            DayOffTouComboBoxEx.TabIndex = 1
            '
            'changeDayOffLabelEx
            '
            ChangeDayOffLabelEx.AutoSize = True
            ChangeDayOffLabelEx.BackColor = System.Drawing.SystemColors.Control
            ChangeDayOffLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
            ChangeDayOffLabelEx.Location = New System.Drawing.Point(6, 63)
            ChangeDayOffLabelEx.Name = "ChangeDayOffLabelEx"
            ChangeDayOffLabelEx.Size = New System.Drawing.Size(35, 13)
            ChangeDayOffLabelEx.TabIndex = 2
            ChangeDayOffLabelEx.Text = "変更"
            '
            'firstDayOffLabelEx
            '
            FirstDayOffLabelEx.AutoSize = True
            FirstDayOffLabelEx.BackColor = System.Drawing.SystemColors.Control
            FirstDayOffLabelEx.ForeColor = System.Drawing.SystemColors.ControlText
            FirstDayOffLabelEx.Location = New System.Drawing.Point(6, 23)
            FirstDayOffLabelEx.Name = "FirstDayOffLabelEx"
            FirstDayOffLabelEx.Size = New System.Drawing.Size(35, 13)
            FirstDayOffLabelEx.TabIndex = 0
            FirstDayOffLabelEx.Text = "当初"
            '
            'kaijyoCheckBoxEx
            '
            KaijyoCheckBoxEx.AutoSize = True
            KaijyoCheckBoxEx.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
            KaijyoCheckBoxEx.BackColor = System.Drawing.SystemColors.Control
            KaijyoCheckBoxEx.ForeColor = System.Drawing.SystemColors.ControlText
            KaijyoCheckBoxEx.Location = New System.Drawing.Point(537, 132)
            ' MinimumSize keeps AutoSize from shrinking the check box below 13 by 13 pixels,
            ' whatever its text.
            KaijyoCheckBoxEx.MinimumSize = New System.Drawing.Size(13, 13)
            KaijyoCheckBoxEx.Name = "KaijyoCheckBoxEx"
            KaijyoCheckBoxEx.Size = New System.Drawing.Size(144, 15)
            KaijyoCheckBoxEx.TabIndex = 20
            KaijyoCheckBoxEx.Text = "海上輸送補正有"
            '
            'kaisuTextBoxEx
            '
            KaisuTextBoxEx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            KaisuTextBoxEx.BackColor = System.Drawing.SystemColors.Window
            KaisuTextBoxEx.CallName = "変更回数"
            KaisuTextBoxEx.ClearType = Tortalix.Standard.Controls.Definition.ClearTypes.UnClear
            ' DefaultValue "1" and MaxLength 1 hold the change count to one character, so 10 or
            ' more cannot be entered; the breakdown title table reads this Text and widens it, so
            ' "1" prints as "（第１回変更）".
            KaisuTextBoxEx.DefaultValue = "1"
            KaisuTextBoxEx.ForeColor = System.Drawing.SystemColors.WindowText
            KaisuTextBoxEx.InputCharacterType = Tortalix.Standard.Controls.TextBoxEx.InputCharacterTypes.Numeric
            KaisuTextBoxEx.Location = New System.Drawing.Point(723, 60)
            KaisuTextBoxEx.MaxLength = 1
            KaisuTextBoxEx.Name = "KaisuTextBoxEx"
            KaisuTextBoxEx.Required = True
            KaisuTextBoxEx.Size = New System.Drawing.Size(90, 20)
            KaisuTextBoxEx.TabIndex = 26
            KaisuTextBoxEx.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
            '
            'C0270Form
            '
            Me.ClientSize = New System.Drawing.Size(1264, 681)
            ' Controls.Add appends each control to the end of the collection, and the
            ' SetChildIndex calls further down then move every one of them to the front.
            Me.Controls.Add(KaisuTextBoxEx)
            Me.Controls.Add(KaijyoCheckBoxEx)
            Me.Controls.Add(DayOffGroupBox)
            Me.Controls.Add(Panel1)
            Me.Controls.Add(EffectDateLabelEx1)
            Me.Controls.Add(KaisuLabelEx)
            Me.Controls.Add(AreaLabelEx)
            Me.Controls.Add(AreaLabelEx1)
            Me.Controls.Add(KousyuComboBoxEx)
            Me.Controls.Add(DaiLabelEx2)
            Me.Controls.Add(KousyuLabelEx)
            Me.Controls.Add(TousyoRakusatuRitsuTextBoxEx)
            Me.Controls.Add(KojiNbrLabelEx1)
            Me.Controls.Add(LabelEx1)
            Me.Controls.Add(TousyoRakusatuRituLabelEx)
            Me.Controls.Add(HeaderPanel)
            Me.Controls.Add(TikuHoseiComboBoxEx)
            Me.Controls.Add(TikuHoseiLabelEx)
            Me.Controls.Add(ImageUpComboBoxEx)
            Me.Controls.Add(ImageUpLabelEx)
            Me.Controls.Add(MeterLabelEx)
            Me.Controls.Add(TeityoTextBoxEx)
            Me.Controls.Add(TeityoLabelEx)
            Me.Controls.Add(TyokkinRakusatuRitTextBoxEx)
            Me.Controls.Add(JikiHoseiTextBoxEx)
            Me.Controls.Add(Per2LabelEx)
            Me.Controls.Add(TyokkinRakusatuRituLabelEx)
            Me.Controls.Add(JikiHoseiLabelEx)
            Me.Controls.Add(Per1LabelEx)
            Me.Controls.Add(MaeKinRituTextBoxEx)
            Me.Controls.Add(MaeKinRituLabelEx)
            Me.Controls.Add(HosyoHohoComboBoxEx)
            Me.Controls.Add(HosyoHohoLabelEx)
            Me.Controls.Add(HatKikanComboBoxEx)
            Me.Controls.Add(HatKikanLabelEx)
            Me.Controls.Add(Per0LabelEx)
            Me.Controls.Add(SyohiZeiTextBoxEx)
            Me.Controls.Add(SyohiZeiLabelEx)
            Me.Controls.Add(EffectDateLabelEx)
            Me.Controls.Add(TosyoHenkoComboBoxEx)
            Me.Controls.Add(KojiGenbaTextBoxEx)
            Me.Controls.Add(KojiNameTextBoxEx)
            Me.Controls.Add(KojiGenbaLabelEx)
            Me.Controls.Add(KojiNameLabelEx)
            Me.Controls.Add(KojiNbrLabelEx)
            Me.DatabaseConnectionName = "local"
            Me.Name = "C0270Form"
            ' CenterScreen centres the form on the current screen when it is first shown, so no
            ' Location is set for it here.
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            ' The caption keeps a literal {0}, which changes only where code passes this text
            ' through String.Format or replaces that placeholder.
            Me.Text = "Evdadex - [ {0} ] 変更経費積算"
            ' Each SetChildIndex(..., 0) brings its control to the top of the z-order, so the last
            ' call ends on top; because the calls run in the reverse of the Add order,
            ' KaisuTextBoxEx ends at index 0, and these controls sit in front of any that were in
            ' the collection before the Add calls, keeping the same relative order in which they
            ' were added.
            Me.Controls.SetChildIndex(KojiNbrLabelEx, 0)
            Me.Controls.SetChildIndex(KojiNameLabelEx, 0)
            Me.Controls.SetChildIndex(KojiGenbaLabelEx, 0)
            Me.Controls.SetChildIndex(KojiNameTextBoxEx, 0)
            Me.Controls.SetChildIndex(KojiGenbaTextBoxEx, 0)
            Me.Controls.SetChildIndex(TosyoHenkoComboBoxEx, 0)
            Me.Controls.SetChildIndex(EffectDateLabelEx, 0)
            Me.Controls.SetChildIndex(SyohiZeiLabelEx, 0)
            Me.Controls.SetChildIndex(SyohiZeiTextBoxEx, 0)
            Me.Controls.SetChildIndex(Per0LabelEx, 0)
            Me.Controls.SetChildIndex(HatKikanLabelEx, 0)
            Me.Controls.SetChildIndex(HatKikanComboBoxEx, 0)
            Me.Controls.SetChildIndex(HosyoHohoLabelEx, 0)
            Me.Controls.SetChildIndex(HosyoHohoComboBoxEx, 0)
            Me.Controls.SetChildIndex(MaeKinRituLabelEx, 0)
            Me.Controls.SetChildIndex(MaeKinRituTextBoxEx, 0)
            Me.Controls.SetChildIndex(Per1LabelEx, 0)
            Me.Controls.SetChildIndex(JikiHoseiLabelEx, 0)
            Me.Controls.SetChildIndex(TyokkinRakusatuRituLabelEx, 0)
            Me.Controls.SetChildIndex(Per2LabelEx, 0)
            Me.Controls.SetChildIndex(JikiHoseiTextBoxEx, 0)
            Me.Controls.SetChildIndex(TyokkinRakusatuRitTextBoxEx, 0)
            Me.Controls.SetChildIndex(TeityoLabelEx, 0)
            Me.Controls.SetChildIndex(TeityoTextBoxEx, 0)
            Me.Controls.SetChildIndex(MeterLabelEx, 0)
            Me.Controls.SetChildIndex(ImageUpLabelEx, 0)
            Me.Controls.SetChildIndex(ImageUpComboBoxEx, 0)
            Me.Controls.SetChildIndex(TikuHoseiLabelEx, 0)
            Me.Controls.SetChildIndex(TikuHoseiComboBoxEx, 0)
            Me.Controls.SetChildIndex(HeaderPanel, 0)
            Me.Controls.SetChildIndex(TousyoRakusatuRituLabelEx, 0)
            Me.Controls.SetChildIndex(LabelEx1, 0)
            Me.Controls.SetChildIndex(KojiNbrLabelEx1, 0)
            Me.Controls.SetChildIndex(TousyoRakusatuRitsuTextBoxEx, 0)
            Me.Controls.SetChildIndex(KousyuLabelEx, 0)
            Me.Controls.SetChildIndex(DaiLabelEx2, 0)
            Me.Controls.SetChildIndex(KousyuComboBoxEx, 0)
            Me.Controls.SetChildIndex(AreaLabelEx1, 0)
            Me.Controls.SetChildIndex(AreaLabelEx, 0)
            Me.Controls.SetChildIndex(KaisuLabelEx, 0)
            Me.Controls.SetChildIndex(EffectDateLabelEx1, 0)
            Me.Controls.SetChildIndex(Panel1, 0)
            Me.Controls.SetChildIndex(DayOffGroupBox, 0)
            Me.Controls.SetChildIndex(KaijyoCheckBoxEx, 0)
            Me.Controls.SetChildIndex(KaisuTextBoxEx, 0)
            ' ResumeLayout(False) turns layout back on without laying out at once; HeaderPanel and
            ' Panel1 are only resumed here, while each group box that follows is resumed and then
            ' laid out straight away with PerformLayout.
            Me.HeaderPanel.ResumeLayout(False)
            Me.Panel1.ResumeLayout(False)
            Me.HenkoGroupBox.ResumeLayout(False)
            Me.HenkoGroupBox.PerformLayout()
            Me.TitleGroupBox.ResumeLayout(False)
            Me.TitleGroupBox.PerformLayout()
            Me.FirstGroupBox.ResumeLayout(False)
            Me.FirstGroupBox.PerformLayout()
            ' The day-off group is resumed after the other group boxes, and its PerformLayout
            ' arranges the two combos and two labels that were added to it above.
            Me.DayOffGroupBox.ResumeLayout(False)
            Me.DayOffGroupBox.PerformLayout()
            ' The form itself is resumed and laid out last, once each child container listed above
            ' has been resumed.
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub

#End Region

    End Class
End Namespace
