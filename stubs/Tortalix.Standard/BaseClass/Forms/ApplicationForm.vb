' Stand-in for the maker's framework Tortalix.Standard (not the real library):
' BaseClass.Forms.ApplicationForm, the base of every screen. On Load it calls
' SettingInitializeData, SettingComponents and InitializeForm in that order, and it gives the
' screens the helpers that work on the Ex controls by their FieldName, ClearType, Required...
Imports System.ComponentModel
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Controls.Definition
Imports Tortalix.Standard.Utilities

Namespace Tortalix.Standard.BaseClass.Forms

    Public Class ApplicationForm
        Inherits Form

        Private components As IContainer

        ''' <summary>画面下のステータスバー.</summary>
        Protected Friend WithEvents ApplicationStatusStrip As StatusStrip

        ''' <summary>ステータスバーの案内メッセージ欄.</summary>
        Protected Friend WithEvents SupportMessageToolStripStatusLabel As ToolStripStatusLabel

        Public Sub New()
            MyBase.New()
            InitializeComponent()
        End Sub

        Private Sub InitializeComponent()
            Me.components = New Container()
            Me.ApplicationStatusStrip = New StatusStrip()
            Me.SupportMessageToolStripStatusLabel = New ToolStripStatusLabel()
            Me.ApplicationStatusStrip.SuspendLayout()
            Me.SuspendLayout()
            Me.SupportMessageToolStripStatusLabel.Name = "SupportMessageToolStripStatusLabel"
            Me.SupportMessageToolStripStatusLabel.Spring = True
            Me.SupportMessageToolStripStatusLabel.TextAlign = ContentAlignment.MiddleLeft
            Me.ApplicationStatusStrip.Items.Add(Me.SupportMessageToolStripStatusLabel)
            Me.ApplicationStatusStrip.Name = "ApplicationStatusStrip"
            Me.ApplicationStatusStrip.Dock = DockStyle.Bottom
            Me.Controls.Add(Me.ApplicationStatusStrip)
            Me.ApplicationStatusStrip.ResumeLayout(False)
            Me.ApplicationStatusStrip.PerformLayout()
            Me.ResumeLayout(False)
            Me.PerformLayout()
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

#Region " プロパティ "

        ''' <summary>画面を開くときに渡されたデータ (TransferForms が設定します).</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property InitializeData As Object

        ''' <summary>画面を閉じるときに呼び出し元へ返すデータ (TransferForms.OpenDialog が返します).</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property TransferData As Object

        ''' <summary>画面が使う接続文字列の名前 (App.config の connectionStrings).</summary>
        Public Property DatabaseConnectionName As String = String.Empty

#End Region

#Region " 初期処理 "

        Protected Overrides Sub OnLoad(e As EventArgs)
            If Not Me.DesignMode Then
                SettingInitializeData()
                SettingComponents()
                InitializeForm()
            End If
            MyBase.OnLoad(e)
        End Sub

        ''' <summary>受け取ったデータ (InitializeData) を画面のフィールドに設定します.</summary>
        Protected Overridable Sub SettingInitializeData()
        End Sub

        ''' <summary>コントロールの設定をします.</summary>
        Protected Overridable Sub SettingComponents()
        End Sub

        ''' <summary>画面全体の初期設定をします.</summary>
        Protected Overridable Sub InitializeForm()
            SupportMessageToolStripStatusLabel.Text = String.Empty
        End Sub

#End Region

#Region " 入力項目 "

        ''' <summary>
        ''' data の先頭行を、container の中の FieldName を持つコントロールに表示します.
        ''' excludes に含まれるコンテナの中は表示しません.
        ''' </summary>
        Protected Sub DisplayData(container As Control, data As DataTable, Optional excludes As Control() = Nothing)
            If container Is Nothing OrElse data Is Nothing OrElse data.Rows.Count = 0 Then Return
            Dim row As DataRow = data.Rows(0)
            For Each ctrl As Control In EachControl(container, excludes)
                Dim fieldName As String = GetFieldName(ctrl)
                If String.IsNullOrEmpty(fieldName) OrElse Not data.Columns.Contains(fieldName) Then Continue For
                Dim value As Object = row(fieldName)
                Dim isNull As Boolean = value Is Nothing OrElse TypeOf value Is DBNull
                If TypeOf ctrl Is ComboBoxEx Then
                    DirectCast(ctrl, ComboBoxEx).SelectedValue = If(isNull, Nothing, value)
                ElseIf TypeOf ctrl Is CheckBoxEx Then
                    DirectCast(ctrl, CheckBoxEx).Checked = Not isNull AndAlso ToChecked(value)
                ElseIf TypeOf ctrl Is DateTimePickerEx Then
                    Dim day As DateTime
                    If TypeOf value Is DateTime Then
                        DirectCast(ctrl, DateTimePickerEx).Value = DirectCast(value, DateTime)
                    ElseIf Not isNull AndAlso DateTime.TryParse(value.ToString(), day) Then
                        DirectCast(ctrl, DateTimePickerEx).Value = day
                    End If
                Else
                    ctrl.Text = If(isNull, String.Empty, value.ToString())
                End If
            Next
        End Sub

        ''' <summary>画面の入力項目をクリアします (各コントロールの ClearType / ClearTargetFlag に従う).</summary>
        Protected Sub ClearInputItems()
            For Each ctrl As Control In EachControl(Me, Nothing)
                If TypeOf ctrl Is TextBoxEx Then
                    DirectCast(ctrl, TextBoxEx).ClearValue()
                ElseIf TypeOf ctrl Is LabelEx Then
                    DirectCast(ctrl, LabelEx).ClearValue()
                ElseIf TypeOf ctrl Is CheckBoxEx Then
                    DirectCast(ctrl, CheckBoxEx).ClearValue()
                ElseIf TypeOf ctrl Is DateTimePickerEx Then
                    DirectCast(ctrl, DateTimePickerEx).ClearValue()
                ElseIf TypeOf ctrl Is ComboBoxEx Then
                    Dim combo As ComboBoxEx = DirectCast(ctrl, ComboBoxEx)
                    combo.SelectedIndex = If(combo.Items.Count > 0, 0, -1)
                End If
            Next
        End Sub

        ''' <summary>
        ''' 必須項目を検査します: Required の TextBoxEx が空, GroupRequired の CheckBoxEx の
        ''' グループ (GroupName) がどれもチェックされていない場合にエラーにします.
        ''' </summary>
        ''' <param name="container">検査する範囲 (省略時は画面全体)</param>
        Protected Function CheckRequired(Optional container As Control = Nothing) As InputErrors
            Dim errors As New InputErrors
            Dim groups As New List(Of String)
            Dim targets As List(Of Control) = EachControl(If(container, Me), Nothing)
            For Each ctrl As Control In targets
                If TypeOf ctrl Is TextBoxEx Then
                    Dim box As TextBoxEx = DirectCast(ctrl, TextBoxEx)
                    If box.Required AndAlso box.Text.Trim().Length = 0 Then
                        errors.Add(box.Name, box.CallName, String.Format("{0}を入力してください。", box.CallName))
                        box.InputErrorFlag = InputErrorFlags.Error
                    End If
                ElseIf TypeOf ctrl Is CheckBoxEx Then
                    Dim check As CheckBoxEx = DirectCast(ctrl, CheckBoxEx)
                    If check.GroupRequired AndAlso Not groups.Contains(check.GroupName) Then
                        groups.Add(check.GroupName)
                        Dim members = targets.OfType(Of CheckBoxEx)().Where(Function(c) c.GroupRequired AndAlso c.GroupName = check.GroupName)
                        If Not members.Any(Function(c) c.Checked) Then
                            Dim names As String = String.Join("、", members.Select(Function(c) If(String.IsNullOrEmpty(c.CallName), c.Text, c.CallName)))
                            errors.Add(check.Name, check.GroupName, String.Format("{0}のいずれかを選択してください。({1})", check.GroupName, names))
                        End If
                    End If
                End If
            Next
            Return errors
        End Function

        ''' <summary>入力エラーの表示 (InputErrorFlag) を解除します.</summary>
        ''' <param name="container">解除する範囲 (省略時は画面全体)</param>
        Protected Sub ClearInputError(Optional container As Control = Nothing)
            For Each ctrl As Control In EachControl(If(container, Me), Nothing)
                If TypeOf ctrl Is TextBoxEx Then
                    DirectCast(ctrl, TextBoxEx).InputErrorFlag = InputErrorFlags.None
                ElseIf TypeOf ctrl Is ComboBoxEx Then
                    DirectCast(ctrl, ComboBoxEx).InputErrorFlag = InputErrorFlags.None
                End If
            Next
        End Sub

        ''' <summary>container の中のコントロール (入れ子も含む, excludes の中は除く).</summary>
        Private Shared Function EachControl(container As Control, excludes As Control()) As List(Of Control)
            Dim result As New List(Of Control)
            AddControls(container, excludes, result)
            Return result
        End Function

        Private Shared Sub AddControls(container As Control, excludes As Control(), result As List(Of Control))
            For Each child As Control In container.Controls
                If excludes IsNot Nothing AndAlso excludes.Contains(child) Then Continue For
                result.Add(child)
                AddControls(child, excludes, result)
            Next
        End Sub

        Private Shared Function GetFieldName(ctrl As Control) As String
            If TypeOf ctrl Is TextBoxEx Then Return DirectCast(ctrl, TextBoxEx).FieldName
            If TypeOf ctrl Is LabelEx Then Return DirectCast(ctrl, LabelEx).FieldName
            If TypeOf ctrl Is ComboBoxEx Then Return DirectCast(ctrl, ComboBoxEx).FieldName
            If TypeOf ctrl Is CheckBoxEx Then Return DirectCast(ctrl, CheckBoxEx).FieldName
            If TypeOf ctrl Is DateTimePickerEx Then Return DirectCast(ctrl, DateTimePickerEx).FieldName
            Return Nothing
        End Function

        ''' <summary>列の値をチェック状態にします ("True"/"False", 数値は 0 以外が True).</summary>
        Private Shared Function ToChecked(value As Object) As Boolean
            Dim flag As Boolean
            If Boolean.TryParse(value.ToString(), flag) Then Return flag
            Dim number As Double
            If Double.TryParse(value.ToString(), number) Then Return number <> 0
            Return False
        End Function

#End Region

    End Class

End Namespace
