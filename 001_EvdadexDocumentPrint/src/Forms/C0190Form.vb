' Lets the user pick one report type on a print menu and opens the matching report form for the
' current document. SettingInitializeData stores the passed-in DocumentPrintEntity in _initData,
' and InitializeLocalForm uses it to fill the title and enable or disable options from the
' construction data. On execute, ShowConstructionInputForm reloads that data, checks it, runs
' extra checks for some options, and passes the same _initData to TransferForms.Open.
' CheckSyubetsuCode changes _initData.ChangeTableOfCommon, so the opened form gets that changed
' value. Data errors are logged and rethrown, and ExecuteButton_Click shows them in a message box.
#Region " Imports "

Imports Tortalix.Standard.BaseClass
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Evdadex.Common
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.DocumentPrint.Definition
Imports Evdadex.DocumentPrint.Entities

#End Region


Namespace Forms
    Public Class C0190Form

#Region " Constructors "

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()

            ' この呼び出しは、Windows フォーム デザイナで必要です。
            InitializeComponent()

            ' InitializeComponent() 呼び出しの後で初期化を追加します。

        End Sub

#End Region

#Region " Enumerations "

        Private Structure C0190FormLabel

            Public Const LandImprovementCheck As String = "提出用工事内訳書印刷（農政局）"

        End Structure

#End Region

#Region " Fields "

        ''' <summary>
        ''' Holds the entity for this form. Until SettingInitializeData sets it, it is Nothing, and
        ''' InitializeLocalForm, ShowConstructionInputForm and CheckSyubetsuCode all read its
        ''' members directly.
        ''' </summary>
        Private _initData As DocumentPrintEntity = Nothing

#End Region

#Region " Protected Methods "

        ''' <summary>
        ''' フォームの初期化処理
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub InitializeForm()

            '基本クラスの処理
            MyBase.InitializeForm()
            '独自の処理

            Call InitializeLocalForm()


        End Sub

        ''' <summary>
        ''' 初期表示データのセット
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub SettingInitializeData()

            '独自の処理
            If MyBase.InitializeData IsNot Nothing Then
                ' DirectCast throws InvalidCastException if the data passed in is not a
                ' DocumentPrintEntity. Nothing is stored as-is when no data is given, because of
                ' the check above.
                _initData = DirectCast(Me.InitializeData, DocumentPrintEntity)
            End If
        End Sub

        ''' <summary>
        ''' フォーム上の各種コンポーネントの初期設定を行う
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub SettingComponents()

        End Sub

#End Region

#Region " Private Methods "

        Private Sub ExecuteButton_Click(sender As Object, e As EventArgs) Handles ExecuteButton.Click
            ' The wait cursor is always reset because any exception from the print call is
            ' caught and shown below, after ShowConstructionInputForm has logged it.
            Me.UseWaitCursor = True
            '実行ボタンクリック
            Try
                Call ShowConstructionInputForm()

            Catch ex As Exception
                ' エラーが発生しても処理続行
                Call MessageBox.Show(ex.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            Me.UseWaitCursor = False

        End Sub

        ''' <summary>
        ''' A form-level KeyDown only sees keys pressed while a child control has focus if the
        ''' form's KeyPreview is on.
        ''' </summary>
        Private Sub C0190Form_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
            '選択された処理によって分岐処理実行
            Select Case e.KeyCode

                Case Keys.F10  '閉じる（F10キー）ボタン
                    Call CloseForm()

            End Select
        End Sub

        Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
            '選択された処理によって分岐処理実行
            Call CloseForm()
        End Sub

#End Region

#Region " Routine Methods "

        ''' <summary>
        ''' メニューに合致した一覧表示の呼び出し
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub ShowConstructionInputForm()

            With _initData
                Try
                    '工事データ取得
                    Dim dt As DataTable = GetConstractionData(_initData)

                    If dt IsNot Nothing Then
                        If dt.Rows.Count > 0 Then
                            ' Select Case True runs only the first case whose radio button is
                            ' checked, in the order written here. If no button is checked, nothing
                            ' opens and no message is shown.
                            Select Case True

                                Case MituUchiRadioButtonEx.Checked

                                    '見積書（内訳）
                                    Call TransferForms.Open(GetType(C0200Form), _initData, Me, True)

                                Case MituGappeiRadioButtonEx.Checked
                                    '見積書（合併）
                                    Call TransferForms.Open(GetType(C0240Form), _initData, Me, True)
                                Case MituIppanGappeiRadioButtonEx.Checked
                                    '点在見積書（一般管理費のみ合併）
                                    Call TransferForms.Open(GetType(C0260Form), _initData, Me, True)
                                Case TeisyutuYouUchiRadioButtonEx.Checked
                                    '入札時提出年工事内訳書
                                    Call TransferForms.Open(GetType(C0210Form), _initData, Me, True)
                                Case KijyunKakakuRadioButtonEx.Checked
                                    '調査基準価格算出内訳書
                                    Call TransferForms.Open(GetType(C0230Form), _initData, Me, True)

                                Case HenkouRadioButtonEx.Checked
                                    ' The string is compared with the number 1, so VB converts it
                                    ' to a number first: "1" and "01" both match. A non-numeric
                                    ' value throws, which is logged below and then shown by the
                                    ' execute button.
                                    If dt.Rows(0).Item("kouji_kbn").ToString() = 1 Then
                                        Call MessageBox.Show("工事区分が当初の工事の変更経費積算はできません。", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                        Exit Sub
                                    Else
                                        '諸経費一律499の場合のチェック
                                        If dt.Rows(0).Item("kousyu").ToString() = "081" Then
                                            Call MessageBox.Show("諸経費一律は変更経費積算はできません。", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                            Exit Sub
                                        End If
                                        '変更経費積算書
                                        Call TransferForms.Open(GetType(C0270Form), _initData, Me, True)
                                    End If
                                Case ShizaiRadioButtonEx.Checked
                                    '使用資材価額一覧表
                                    Call TransferForms.Open(GetType(C0280Form), _initData, Me, True)
                                Case AllReportRadioButtonEx1.Checked
                                    ' This check runs the detail validation for both detail
                                    ' tables. When it passes, _initData.ChangeTableOfCommon is
                                    ' left at 2, and C0300Form receives it that way.
                                    If Not CheckSyubetsuCode() Then
                                        Return
                                    End If
                                    Call TransferForms.Open(GetType(C0300Form), _initData, Me, True)
                                Case MituIppanGappei2RadioButtonEx.Checked
                                    ' Uses the same kouji_kbn and kousyu checks as the change-cost
                                    ' option above, again looking only at the first row.
                                    If dt.Rows(0).Item("kouji_kbn").ToString() = 1 Then
                                        Call MessageBox.Show("工事区分が当初の工事の変更経費積算はできません。", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                        Exit Sub
                                    Else
                                        '諸経費一律499の場合のチェック
                                        If dt.Rows(0).Item("kousyu").ToString() = "081" Then
                                            Call MessageBox.Show("諸経費一律は変更経費積算はできません。", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                            Exit Sub
                                        End If
                                        '点在見積書(変更点在見積書・準備工事)
                                        Call TransferForms.Open(GetType(C0290Form), _initData, Me, True)
                                    End If
                            End Select
                        Else
                            Call MessageBox.Show("工事データがありません。", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                    Else
                        Call MessageBox.Show("工事データがありません。", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                Catch ex As Exception
                    ' An exception from CheckSyubetsuCode or GetDetailData has already been logged
                    ' there, so it is logged again here before it is rethrown to
                    ' ExecuteButton_Click.
                    Call Logger.WriteError(ex)
                    Throw ex
                End Try
            End With
        End Sub
        ''' <summary>
        ''' 画面を閉じる
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub CloseForm()
            ' 元の画面に戻る
            Me.Close()
        End Sub

        ''' <summary>
        ''' ラベルテキストの初期設定
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub InitializeLocalForm()
            With _initData  'プロパティの省略

                ' Integer.Parse throws on a non-numeric WorkKubun. A number with no member in
                ' WorkKbn still casts, and its ToString gives the digits (for example 7 gives
                ' "7"), which are then used as the lookup key below.
                Dim typeValue As DocumentPrintDefinition.WorkKbn = CType(Integer.Parse(_initData.WorkKubun.ToString), DocumentPrintDefinition.WorkKbn)    ''値の取得
                Dim action As String = EstimateDivisionNames.GetValue(typeValue.ToString())    ''区分値名称の取得
                ''タイトル処理名の設定
                Me.Text = String.Format(Me.Text, action)

                '積算区分によって表示の切り替え
                Select Case .WorkKubun
                    Case 1

                End Select
                ' VB string equality treats Nothing as equal to "", so a Nothing construction
                ' number also takes the first branch.
                Select Case .ConstructionNumber
                    Case ""
                        ' With no construction number, the first four options are set explicitly.
                        ' The estimate-breakdown option is disabled here but is still checked at
                        ' the end of this method.
                        Me.MituUchiRadioButtonEx.Enabled = False

                        Me.MituGappeiRadioButtonEx.Enabled = True
                        Me.MituIppanGappeiRadioButtonEx.Enabled = True
                        Me.TeisyutuYouUchiRadioButtonEx.Enabled = True
                        Me.KijyunKakakuRadioButtonEx.Enabled = False

                        Me.HenkouRadioButtonEx.Enabled = True
                        Me.ShizaiRadioButtonEx.Enabled = False

                    ' With a construction number, only the bid-submission breakdown option can be
                    ' changed here. Every other option keeps its design-time Enabled state.
                    Case Else
                        '工事データ取得
                        Dim dt As DataTable = GetConstractionData(_initData)

                        If dt IsNot Nothing Then
                            If dt.Rows.Count > 0 Then
                                '工事区分
                                Dim constructionKb As String = dt.Rows(0).Item("kouji_kbn").ToString()
                                ' Comparing the string with 2 converts it to a number first. A
                                ' blank value (DBNull gives "") or a non-numeric value throws, and
                                ' that error is not caught in this method.
                                If constructionKb = 2 Then
                                    '工事
                                    Me.TeisyutuYouUchiRadioButtonEx.Enabled = False
                                End If

                            End If
                        End If
                End Select
                '内訳書を選択
                Me.MituUchiRadioButtonEx.Checked = True

            End With
        End Sub


        ''' <summary>
        ''' 工事データの取得
        ''' </summary>
        ''' <param name="ent"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetConstractionData(ent As DocumentPrintEntity) As DataTable
            Dim retDt As DataTable = Nothing

            ' Each call opens its own DocumentPrintDataOperator, and Using disposes it before the
            ' table is returned. The result is Nothing only if the operator returns Nothing.
            Using ope As New DocumentPrintDataOperator(Me.DatabaseConnectionName)
                Try
                    ' 工事データ取得
                    retDt = ope.GetConstructionData(ent)
                Catch ex As Exception
                    ' This method rethrows without logging, so its callers handle the logging.
                    Throw ex
                End Try
            End Using
            Return retDt
        End Function

        ''' <summary>
        ''' 種別コードのチェック
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function CheckSyubetsuCode() As Boolean

            Try

                ' The i += 1 at the end of the loop body also advances i, so only two passes run.
                ' The first pass has i = 0 and uses table 1, then i becomes 1 and Next makes it 2.
                ' The second pass has i = 2 and uses table 2, then i becomes 3 and Next makes it
                ' 4, which ends the loop.
                For i = 0 To 2
                    If i = 0 Then
                        ' This must be set before GetDetailData, because that call reads
                        ' _initData. The message text shows that 1 is the direct construction cost
                        ' table and 2 is the common temporary cost table.
                        _initData.ChangeTableOfCommon = 1
                    Else
                        _initData.ChangeTableOfCommon = 2
                    End If
                    ' 内訳データ取得
                    Dim dtDetail As DataTable = GetDetailData()
                    Dim h As String = String.Empty
                    Dim m As String = String.Empty
                    ' NBR5（項目内コード）が６のデータのソート順が若い行に条件指定と同じ値を返す
                    For Each dr As DataRow In dtDetail.Rows
                        ' kousyu_nbr is converted to a number before it is compared with 6, so a
                        ' non-numeric value throws. DBNull.ToString() gives "", so a missing
                        ' syubetsu_nbr also counts as unset.
                        If dr.Item("kousyu_nbr").ToString() = 6 AndAlso dr.Item("syubetsu_nbr").ToString = "" Then
                            If _initData.ChangeTableOfCommon = 1 Then
                                h = "直接工事費"
                            Else
                                h = "共通仮設費"
                            End If
                            ' Only the first row that fails is reported, using its nbr. Returning
                            ' here skips table 2 and leaves ChangeTableOfCommon at the value of
                            ' the table being checked.
                            MsgBox(String.Format("{0}の{1}番目の種別番号が設定されていません。", h, dr.Item("nbr").ToString),
                              MsgBoxStyle.Exclamation)
                            Return False
                        End If
                    Next

                    i += 1
                Next

            Catch ex As Exception
                Call Logger.WriteError(ex)
                Throw ex
            End Try

            ' True is reached only when neither table has a row with kousyu_nbr 6 and a blank
            ' syubetsu_nbr.
            Return True

        End Function

        ''' <summary>
        ''' 内訳データの取得
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetDetailData() As DataTable

            Dim retDt As DataTable = Nothing

            Using ope As New DocumentPrintDataOperator(Me.DatabaseConnectionName)
                Try
                    ' 内訳データ取得
                    retDt = ope.GetDetailData(_initData)
                Catch ex As Exception
                    ' Unlike GetConstractionData, this method logs the error itself before
                    ' rethrowing it.
                    Call Logger.WriteError(ex)
                    Throw ex
                End Try
            End Using

            Return retDt

        End Function

#End Region

    End Class
End Namespace
