' Lets the user assign construction numbers from a grid to up to ten work areas, and hands the
' chosen numbers back to the calling form as one comma-joined string. On initialization the area
' store is reset to ten empty entries. The constructions for the caller's work division are then
' loaded into the grid, and the form closes if none come back. Each area button runs
' SelectButtonClick, which maps the button to an area key, checks the ordering and duplicate rules
' against the store, fills that area's text boxes and rebuilds the combined list in
' KojiNbrSelTextBoxEx. Confirm returns that list through TransferData, and Close returns an empty
' string. SearchConstructionList reads _startParam, so SettingComponents must have stored
' InitializeData before the list can load.
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.DataOperators

Namespace Forms
''' <summary>
''' Error wording depends on the owning form. When the owner is named c0240form, messages use the
''' labels for main, incidental and compensation works instead of numbered area labels.
''' </summary>
Public Class C0250Form

#Region "定数"

    ''' <summary>
    ''' Positions of the grid's three columns. SettingComponents binds each position to a DataTable
    ''' column name, so the column order in the designer must match these values.
    ''' </summary>
    Private Enum ConstructionListColumnIndex
        ''' <summary>工事番号</summary>
        KoujiNbr = 0

        ''' <summary>工事名称</summary>
        KoujiName = 1

        ''' <summary>作成年月日</summary>
        SakuseiYmd = 2

    End Enum

    ''' <summary>
    ''' Area keys "1" to "10". They serve as _selKoujiNbr keys and are the values SetSelKouku
    ''' returns. They must parse as integers, because SelectButtonClick compares them with CInt.
    ''' </summary>
    Private Structure WorkArea

        ''' <summary>１工区</summary>
        Public Const Area1 As String = "1"
        ''' <summary>２工区</summary>
        Public Const Area2 As String = "2"
        ''' <summary>３工区</summary>
        Public Const Area3 As String = "3"
        ''' <summary>４工区</summary>
        Public Const Area4 As String = "4"
        ''' <summary>５工区</summary>
        Public Const Area5 As String = "5"
        ''' <summary>６工区</summary>
        Public Const Area6 As String = "6"
        ''' <summary>７工区</summary>
        Public Const Area7 As String = "7"
        ''' <summary>８工区</summary>
        Public Const Area8 As String = "8"
        ''' <summary>９工区</summary>
        Public Const Area9 As String = "9"
        ''' <summary>１０工区</summary>
        Public Const Area10 As String = "10"

    End Structure 'WorkArea

    ''' <summary>
    ''' Display labels for error messages. The AreaN names must stay in step with WorkArea, because
    ''' EditErrorMessage finds them by reflection using "Area" plus the key.
    ''' </summary>
    Private Structure ConstantText

        ''' <summary>本工事</summary>
        Public Const Honkouji As String = "本工事"
        ''' <summary>附帯工事</summary>
        Public Const Futaikouji As String = "附帯工事"
        ''' <summary>本工事又は附帯工事</summary>
        Public Const HonAndFutai As String = "本工事又は附帯工事"
        ''' <summary>補償工事</summary>
        Public Const Hosyokouji As String = "補償工事"
        ''' <summary>附帯工事又は補償工事</summary>
        Public Const FutaiAndHosyo As String = "附帯工事又は補償工事"
        ''' <summary>１工区</summary>
        Public Const Area1 As String = "１工区"
        ''' <summary>２工区</summary>
        Public Const Area2 As String = "２工区"
        ''' <summary>３工区</summary>
        Public Const Area3 As String = "３工区"
        ''' <summary>４工区</summary>
        Public Const Area4 As String = "４工区"
        ''' <summary>５工区</summary>
        Public Const Area5 As String = "５工区"
        ''' <summary>６工区</summary>
        Public Const Area6 As String = "６工区"
        ''' <summary>７工区</summary>
        Public Const Area7 As String = "７工区"
        ''' <summary>８工区</summary>
        Public Const Area8 As String = "８工区"
        ''' <summary>９工区</summary>
        Public Const Area9 As String = "９工区"
        ''' <summary>１０工区</summary>
        Public Const Area10 As String = "１０工区"
    End Structure 'ConstantText

#End Region

#Region "メンバー変数"
    ''' <summary>
    ''' Caller's parameters, taken from InitializeData in SettingComponents; only WorkKubun is read,
    ''' as the search condition.
    ''' </summary>
    Private _startParam As DocumentPrintEntity = Nothing
    ''' <summary>
    ''' Construction number chosen for each area, keyed "1" to "10", where an empty string means not
    ''' yet chosen. Keys enumerate in insertion order, which keeps area 1 first when the combined
    ''' list is built.
    ''' </summary>
    Private _selKoujiNbr As New System.Collections.Specialized.NameValueCollection
#End Region

#Region "初期処理"

    ''' <summary>
    ''' フォームを初期化する
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeForm()

        ' Base initialization runs before the local reset and the data load.
        MyBase.InitializeForm()

        '各種初期化
        InitializeLocalForm()

    End Sub 'Protected Overrides Sub InitializeForm()

    ''' <summary>
    ''' 初期化処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeLocalForm()
        Try
            Dim strSql As String = String.Empty
            ' Seeds all ten keys in order, each with an empty string. The validation loops call
            ' Equals on each value and compare each key with CInt, so every key must be present
            ' with a non-null value.
            For index = 1 To 10
                _selKoujiNbr(index.ToString) = ""
            Next
            '一覧クリア
            Me.KojiSelDataGridViewEx.ClearContent()

            '選択した工事が対象となる工区の一覧を取得
            SearchConstructionList()

        Catch ex As Exception
            ' Errors are logged and then shown to the user, and the form stays open.
            Logger.WriteError(ex)
            ExceptionScreen.Display(ex)
        End Try

    End Sub 'Private Sub InitializeLocalForm()

#End Region

#Region "プロパティバインド"

    ''' <summary>
    ''' プロパティ設定処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SettingComponents()

        '引き渡されたデータにデータが格納されているか確認
        If Me.InitializeData IsNot Nothing Then
            'データ取得
            _startParam = CType(Me.InitializeData, DocumentPrintEntity)
        End If

        '工事名一覧
        With Me.KojiSelDataGridViewEx
            '自動列生成
            .AutoGenerateColumns = False

            '工事番号
            .Columns(ConstructionListColumnIndex.KoujiNbr).DataPropertyName = "kouji_nbr"
            '工事名称
            .Columns(ConstructionListColumnIndex.KoujiName).DataPropertyName = "kouji_name"
            '工事作成日
            .Columns(ConstructionListColumnIndex.SakuseiYmd).DataPropertyName = "sakusei"

            '選択行解除
            .CurrentCell = Nothing
        End With

    End Sub 'Protected Overrides Sub SettingComponents()

#End Region

#Region "コントロールイベント"

    ''' <summary>
    ''' 確定ボタンクリック
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ConfirmButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConfirmButton.Click
        Try

            '一覧に存在するか確認
            If Me.KojiNbrSelTextBoxEx.Text = String.Empty Then
                '選択されたレコードがない場合はエラーメッセージを提示
                If MessageBox.Show("工事番号が選択されていません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error) = vbOK Then
                End If
            Else
                ' Hands the combined list to the caller; an empty list never gets this far,
                ' because the user is shown an error instead.
                DecisionChoice()
            End If

        Catch ex As Exception
            Logger.WriteError(ex)
            ExceptionScreen.Display(ex)
        End Try
    End Sub 'Private Sub ConfirmButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConfirmButton.Click

    ''' <summary>
    ''' 閉じるボタンクリック
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CloseButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Try

            ' An empty C0250TransData is returned, so the caller receives an empty result when the
            ' form is closed without confirming.
            Dim entity As New DocumentPrintEntity
            entity.C0250TransData = String.Empty
            'データ設定
            MyBase.TransferData = entity
            '画面を閉じる
            Me.Close()
        Catch ex As Exception
            Logger.WriteError(ex)
            ExceptionScreen.Display(ex)
        End Try
    End Sub 'Private Sub CloseButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseButton.Click

    ''' <summary>
    ''' 工区選択のクリック
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SelButton_Click(sender As Object, e As EventArgs) Handles Sel3Button.Click, Sel2Button.Click, Sel10Button.Click, Sel1Button.Click, Sel9Button.Click, Sel8Button.Click, Sel7Button.Click, Sel6Button.Click, Sel5Button.Click, Sel4Button.Click
        Try
            ' All ten area buttons share this handler, and the sender tells which area was
            ' clicked. SelectButtonClick rethrows its errors, so they are logged and displayed
            ' here.
            SelectButtonClick(sender)
        Catch ex As Exception
            Logger.WriteError(ex)
            ExceptionScreen.Display(ex)
        End Try
    End Sub

#End Region

#Region "工事確定処理"
    ''' <summary>
    ''' 工事確定処理
    ''' </summary>
    Private Sub DecisionChoice()
        Dim entity As New DocumentPrintEntity
        Try
            ' The value is the comma-joined list, for example "A100,B200" when areas 1 and 2 are
            ' set.
            entity.C0250TransData = KojiNbrSelTextBoxEx.Text

            '戻り値設定
            MyBase.TransferData = entity

            '画面を閉じる
            Me.Close()
        Catch ex As Exception
            Logger.WriteError(ex)
            ExceptionScreen.Display(ex)
        End Try
    End Sub


#End Region

#Region "工事名選択処理"

    ''' <summary>
    ''' 工事名一覧捜索
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SearchConstructionList()
        ' Only the caller's work division is passed as a search condition. If _startParam was
        ' never set, the dereference below throws, and the error is displayed without the grid
        ' being loaded.
        Try
            '検索パラメータ設定
            Dim param As New DocumentPrintEntity
            'パラメータ設定
            param.WorkKubun = _startParam.WorkKubun.ToString

            '工事名一覧を取得
            Dim dt As DataTable = Nothing
            '検索実施
            Using dataOperator As New DocumentPrintDataOperator("local")
                Try
                    ' Rows are bound in the order the data operator returns them. The operator is
                    ' disposed by the Using block once the table is read.
                    dt = dataOperator.GetConstructionDataForList(param)
                Catch ex As Exception
                    Throw ex
                End Try
            End Using

            ' With no rows the user is told there is no construction data and the form closes,
            ' since nothing could be assigned.
            If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                '取れたものを取れた順に設定
                Me.KojiSelDataGridViewEx.DataSource = dt
            Else
                MessageBox.Show("工事データがありません。")
                Me.Close()
            End If

            dt.Dispose()
            dt = Nothing

        Catch ex As Exception
            ExceptionScreen.Display(ex)
        End Try
    End Sub 'Private Sub SearchConstructionList()

    ''' <summary>
    ''' 選択した工区の入力
    ''' </summary>
    ''' <param name="sender">押下されたボタン</param>
    ''' <remarks></remarks>
    Private Sub SelectButtonClick(ByVal sender As Object)
        ' The current row must be selected, so that the row read below is the one the user sees
        ' highlighted; otherwise the user is told no construction is chosen.
        Try

            '工事番号が選択されていれば、選択行があるかチェック(実体と表示に乖離があってはまずい)
            If Not Me.KojiSelDataGridViewEx.CurrentRow.Selected Then
                MessageBox.Show("工事番号が選択されていません。")
                Exit Sub
            End If

            ' Maps the clicked button to its area key, "1" to "10".
            Dim selektedArea As String = SetSelKouku(sender) '選択した工区
            Dim selektedNbr As String = String.Empty    '選択した工事番号
            Dim selektedName As String = String.Empty   '選択した工事名
            Dim selListKojiNbr As String = String.Empty   '一覧に表示する工事番号
            ' With several selected rows, the values of the last one read are used.
            For Each row As DataGridViewRow In Me.KojiSelDataGridViewEx.SelectedRows
                '選択した行の項目を保持
                selektedNbr = CType(Me.KojiSelDataGridViewEx.Rows(row.Index).Cells("kouji_nbr").Value, String)
                selektedName = CType(Me.KojiSelDataGridViewEx.Rows(row.Index).Cells("kouji_name").Value, String)
            Next

            'エラーメッセージ変数
            Dim errMsgTitle As String = String.Empty
            Dim errMsgArea As String = String.Empty

            ' Rules checked here: area 1 must not repeat a number already held by areas 2 to 10.
            ' Areas 2 to 10 require area 1 and every lower area to be filled first, and must not
            ' repeat a number held by any other area. Any failure shows an error and exits,
            ' leaving the store and the text boxes unchanged.
            Select Case selektedArea
                Case WorkArea.Area1

                    For Each Kouku As String In _selKoujiNbr.Keys
                        ' Area 1's own stored value is skipped, so choosing area 1 again, even
                        ' with its current number, only checks the other areas.
                        If CInt(Kouku) > 1 Then
                            'すでに同じ工区で同じ工事番号が選択されていればエラーメッセージを出す
                            If _selKoujiNbr(Kouku) = selektedNbr Then

                                ' The owner's name is compared case-insensitively. For c0240form,
                                ' area 2 is named incidental works and any higher area is named
                                ' compensation works.
                                If Me.Owner.Name.ToLower = "c0240form".ToLower Then

                                    If Kouku = "2" Then
                                        errMsgTitle = ConstantText.Honkouji
                                        errMsgArea = ConstantText.Futaikouji
                                    Else
                                        errMsgTitle = ConstantText.Honkouji
                                        errMsgArea = ConstantText.Hosyokouji
                                    End If
                                Else
                                    ' EditErrorMessage turns the key into its label, for example
                                    ' "3" into "３工区".
                                    errMsgTitle = ConstantText.Area1
                                    errMsgArea = EditErrorMessage(Kouku)
                                End If

                                ' Both branches exit, so the button pressed does not matter; the
                                ' first duplicate found stops the selection.
                                If MessageBox.Show(String.Format("{0}が{1}と同じ番号です。", errMsgTitle, errMsgArea), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error) = vbOK Then
                                    Exit Sub
                                Else
                                    Exit Sub
                                End If
                            End If
                        End If
                    Next

                Case WorkArea.Area2, WorkArea.Area3, WorkArea.Area4, WorkArea.Area5, WorkArea.Area6, WorkArea.Area7,
                     WorkArea.Area8, WorkArea.Area9, WorkArea.Area10

                    ' First pass enforces the fill order. Example: clicking area 4 with areas 1
                    ' and 2 set but area 3 empty stops at key "3", with a message to select area 3
                    ' first.
                    For Each Kouku As String In _selKoujiNbr.Keys

                        ' kouku1Chk is always True, so each comparison against it reduces to the
                        ' condition on its right.
                        Dim kouku1Chk As Boolean = True

                        If kouku1Chk = (CInt(Kouku) = 1) Then

                            ' Area 1 is filled, so the check moves on to the remaining keys.
                            If _selKoujiNbr("1").Equals(String.Empty) = False Then
                                Continue For
                            End If

                            errMsgTitle = ConstantText.Honkouji
                            errMsgArea = ConstantText.Honkouji

                            If MessageBox.Show(String.Format("{0}が選択されていません。先に{1}を選択してください。", errMsgTitle, errMsgArea), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error) = vbOK Then
                                Exit Sub
                            Else
                                Exit Sub
                            End If
                        ElseIf kouku1Chk = (CInt(Kouku) <> 1) Then

                            ' Only keys below the selected area are checked, so later areas may
                            ' still be empty. The selected area itself may already hold a value,
                            ' which allows it to be replaced.
                            If CInt(Kouku) < CInt(selektedArea) And _selKoujiNbr(Kouku).Equals(String.Empty) Then

                                If Me.Owner.Name.ToLower = "c0240form".ToLower Then

                                    If Kouku = "2" Then
                                        errMsgTitle = ConstantText.Futaikouji
                                        errMsgArea = ConstantText.Futaikouji
                                    Else
                                        errMsgTitle = ConstantText.Hosyokouji
                                        errMsgArea = ConstantText.Hosyokouji
                                    End If
                                Else
                                    errMsgTitle = EditErrorMessage(Kouku)
                                    errMsgArea = EditErrorMessage(Kouku)
                                End If

                                If MessageBox.Show(String.Format("{0}が選択されていません。先に{1}を選択してください。", errMsgTitle, errMsgArea), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error) = vbOK Then
                                    Exit Sub
                                Else
                                    Exit Sub
                                End If
                            End If
                        End If
                    Next

                    ' Second pass rejects duplicates. Example: with area 1 = "A100" and area 2 =
                    ' "B200", choosing "B200" for area 3 stops at key "2", while choosing "B200"
                    ' again for area 2 passes.
                    For Each Kouku As String In _selKoujiNbr.Keys
                        Dim kouku1Chk As Boolean = True

                        If kouku1Chk = (CInt(Kouku) = 1) Then

                            If _selKoujiNbr(Kouku) <> selektedNbr Then
                                Continue For
                            End If

                            ' For c0240form, this message names incidental works against main
                            ' works whichever area was clicked.
                            If Me.Owner.Name.ToLower = "c0240form".ToLower Then
                                errMsgTitle = ConstantText.Futaikouji
                                errMsgArea = ConstantText.Honkouji
                            Else
                                errMsgTitle = EditErrorMessage(selektedArea)
                                errMsgArea = EditErrorMessage(Kouku)
                            End If

                            If MessageBox.Show(String.Format("{0}が{1}と同じ番号です。", errMsgTitle, errMsgArea), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error) = vbOK Then
                                Exit Sub
                            Else
                                Exit Sub
                            End If
                        End If
                        ' Key "1" always ends in Continue For or Exit Sub above, so only areas
                        ' 2 to 10 reach here. The selected area's own earlier value is skipped, so
                        ' picking the same number again for the same area is not a duplicate.
                        If kouku1Chk = (CInt(Kouku) <> CInt(selektedArea)) Then

                            If _selKoujiNbr(Kouku) <> selektedNbr Then
                                Continue For
                            End If

                            ' For c0240form, this message names incidental works against
                            ' compensation works regardless of which keys clash.
                            If Me.Owner.Name.ToLower = "c0240form".ToLower Then
                                errMsgTitle = ConstantText.Futaikouji
                                errMsgArea = ConstantText.Hosyokouji
                            Else
                                errMsgTitle = EditErrorMessage(selektedArea)
                                errMsgArea = EditErrorMessage(Kouku)
                            End If

                            If MessageBox.Show(String.Format("{0}が{1}と同じ番号です。", errMsgTitle, errMsgArea), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error) = vbOK Then
                                Exit Sub
                            Else
                                Exit Sub
                            End If
                        End If
                    Next
                Case Else
            End Select

            ' Reached only when every check passed; shows the number and name in the clicked
            ' area's pair of text boxes.
            Select Case selektedArea
                Case WorkArea.Area1
                    KojiNbr1TextBoxEx.Text = selektedNbr
                    KojiName1TextBoxEx.Text = selektedName
                Case WorkArea.Area2
                    KojiNbr2TextBoxEx.Text = selektedNbr
                    KojiName2TextBoxEx.Text = selektedName
                Case WorkArea.Area3
                    KojiNbr3TextBoxEx.Text = selektedNbr
                    KojiName3TextBoxEx.Text = selektedName
                Case WorkArea.Area4
                    KojiNbr4TextBoxEx.Text = selektedNbr
                    KojiName4TextBoxEx.Text = selektedName
                Case WorkArea.Area5
                    KojiNbr5TextBoxEx.Text = selektedNbr
                    KojiName5TextBoxEx.Text = selektedName
                Case WorkArea.Area6
                    KojiNbr6TextBoxEx.Text = selektedNbr
                    KojiName6TextBoxEx.Text = selektedName
                Case WorkArea.Area7
                    KojiNbr7TextBoxEx.Text = selektedNbr
                    KojiName7TextBoxEx.Text = selektedName
                Case WorkArea.Area8
                    KojiNbr8TextBoxEx.Text = selektedNbr
                    KojiName8TextBoxEx.Text = selektedName
                Case WorkArea.Area9
                    KojiNbr9TextBoxEx.Text = selektedNbr
                    KojiName9TextBoxEx.Text = selektedName
                Case WorkArea.Area10
                    KojiNbr10TextBoxEx.Text = selektedNbr
                    KojiName10TextBoxEx.Text = selektedName
                Case Else
            End Select
            ' The store is updated here, so the next click validates against this choice.
            _selKoujiNbr(selektedArea) = selektedNbr

            ' Rebuilds the combined list from scratch. Key "1" starts the string, and each
            ' non-empty later area is appended after a comma. Example: "A100", "B200" and eight
            ' empty entries give "A100,B200".
            For Each Kouku As String In _selKoujiNbr.Keys
                If Kouku = "1" Then
                    selListKojiNbr = _selKoujiNbr(Kouku)

                Else
                    If Not _selKoujiNbr(Kouku).Equals(String.Empty) Then
                        selListKojiNbr = selListKojiNbr & "," & _selKoujiNbr(Kouku)

                    End If
                End If
            Next
            Me.KojiNbrSelTextBoxEx.Text = selListKojiNbr

        Catch ex As Exception
            ' Logged, then rethrown, so SelButton_Click also logs it and displays it.
            Logger.WriteError(ex)
            Throw ex
        End Try
    End Sub 'Private Sub SelectButtonClick(ByVal sender As Object)

    ''' <summary>
    ''' エラーメッセージの工区表示編集
    ''' </summary>
    ''' <param name="item">対象工区</param>
    ''' <returns>編集した工区表示</returns>
    ''' <remarks></remarks>
    Private Function EditErrorMessage(ByVal item As String) As String
        Dim edit As String = String.Empty
        Dim message As String = "ConstantText.Area"
        Try
            ' Looks up the ConstantText constant named "Area" plus the key. A constant is a static
            ' field, so GetValue takes Nothing; for example, "10" finds Area10 and returns "１０工区".
            Dim areaField As Reflection.FieldInfo = GetType(ConstantText).GetField("Area" & item)
            If areaField IsNot Nothing Then
                message = CStr(areaField.GetValue(Nothing))
            Else
                ' Without a matching field, the result is the literal "ConstantText.Area" plus the
                ' key, for example "ConstantText.Area11".
                message = message & item
            End If

            edit = message
        Catch ex As Exception
            Throw ex
        End Try

        Return edit

    End Function

    ''' <summary>
    ''' 選択したボタンの工区を設定
    ''' </summary>
    ''' <param name="sender">選択した工区のボタン</param>
    ''' <returns>選択したボタン</returns>
    ''' <remarks></remarks>
    Private Function SetSelKouku(ByVal sender As Object) As String

        Dim SelKouku As String = String.Empty
        Dim targetButtonName As String

        Try

            Dim selButton As Button = CType(sender, Button)
            ' The lowercased name is compared with each area button's own lowercased name, so the
            ' result follows which button raised the event.
            targetButtonName = selButton.Name.ToLower

            Select Case targetButtonName
                Case Sel1Button.Name.ToLower
                    SelKouku = WorkArea.Area1
                Case Sel2Button.Name.ToLower
                    SelKouku = WorkArea.Area2
                Case Sel3Button.Name.ToLower
                    SelKouku = WorkArea.Area3
                Case Sel4Button.Name.ToLower
                    SelKouku = WorkArea.Area4
                Case Sel5Button.Name.ToLower
                    SelKouku = WorkArea.Area5
                Case Sel6Button.Name.ToLower
                    SelKouku = WorkArea.Area6
                Case Sel7Button.Name.ToLower
                    SelKouku = WorkArea.Area7
                Case Sel8Button.Name.ToLower
                    SelKouku = WorkArea.Area8
                Case Sel9Button.Name.ToLower
                    SelKouku = WorkArea.Area9
                Case Sel10Button.Name.ToLower
                    SelKouku = WorkArea.Area10
                Case Else
            End Select
        Catch ex As Exception
        End Try

        ' Returns an empty string when the name matches no area button or the sender is not a
        ' Button, since any exception above is swallowed.
        Return SelKouku
    End Function

#End Region

End Class 'Public Class C0250Form
End Namespace
