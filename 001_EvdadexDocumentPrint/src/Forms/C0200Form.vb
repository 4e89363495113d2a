' Form where the user chooses print options for an estimate or breakdown document and then prints
' it. On start-up, InitializeLocalForm puts the work division name into the title, loads the
' display-level and work-type-count combos, zero-fills the cost tables, reads the construction row
' for _initData, and shows or hides controls based on the work division and ordering organ. The
' print button runs three steps in order: InputPrintInformation checks the input,
' CheckSyubetsuCode checks the type numbers, then SetDisplaytoEnt copies the screen state into an
' entity that a PrintConstructionEstimate prints. _initData is shared by all of these steps and is
' also updated by them. USNG, INSPECT and Log10 are helpers for formatting numbers.
Imports Evdadex.Operation.Forms
Imports Tortalix.Standard.Controls
Imports Tortalix.Standard.Controls.Definition
Imports Tortalix.Standard.Controls.FormControlGroup
Imports Tortalix.Standard.Controls.ConstantWords
Imports Tortalix.Standard.Data
Imports System.Math

Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Utilities
Imports Tortalix.Standard.Utilities.Messenger
Imports Tortalix.Standard.Utilities.Definition
Imports Tortalix.Standard.Utilities.ProgressScreen
Imports Tortalix.Standard.Utilities.InputError
Imports Tortalix.Standard.Utilities.InputErrorScreen
Imports Evdadex.Common
Imports Evdadex.Common.DataOperators
Imports Evdadex.DocumentPrint.DataOperators
Imports Evdadex.Common.Entities
Imports Evdadex.DocumentPrint.Entities
Imports Evdadex.DocumentPrint.Utility
Imports Evdadex.DocumentPrint.Definition


Namespace Forms
Public Class C0200Form
#Region "プロパティ"
  ''' <summary>
  ''' Holds a combo box together with settings for an optional leading entry; the defaults mean no
  ''' blank row and an empty first value and display.
  ''' </summary>
  Private Structure ComboboxListTargets
    Public TargetControl As ComboBoxEx
    Public IsInsertBlank As Boolean
    Public FirstValue As String
    Public FirstDisplay As String

    Public Sub New(ByRef targetControl As ComboBoxEx, Optional ByVal isInsertBlank As Boolean = False, Optional ByVal firstValue As String = "", Optional ByVal firstDisplay As String = "")
      Me.TargetControl = targetControl
      Me.IsInsertBlank = isInsertBlank
      Me.FirstValue = firstValue
      Me.FirstDisplay = firstDisplay
    End Sub
  End Structure

#End Region

#Region "定数"

  ''' <summary>
  ''' Sent as ReportCategory: 1 is the estimate only, 2 is the breakdown only, and 3 is used when
  ''' both check boxes are ticked.
  ''' </summary>
  Private Enum ReportKbn As Integer
    Mitsumori = 1
    UchiwakeC = 2
    UchiwakeK = 3
  End Enum

  ''' <summary>
  ''' First (1) is compared against the kouji_kbn column, and First or Change is written as "1" or
  ''' "2" into FirstOrChange.
  ''' </summary>
  Private Enum ChangeTableCd As Integer
    Mitsumori = 0
    First = 1
    Change = 2
  End Enum

  ''' <summary>
  ''' Parts of the unit price ratio error message; the range text must stay in step with the 0.1 and
  ''' 9.999 bounds checked in InputPrintInformation.
  ''' </summary>
  Friend Structure ConstantWord
    Public Const TankaRate As String = "単価比率"
    Public Const More01 As String = "0.1以上9.999以下"
  End Structure

#End Region

#Region "変数"

  ''' <summary>
  ''' Disposed at the end of each print in PrintQuotationEstimateData.
  ''' </summary>
  Private reportData As New DataSet
  ''' <summary>
  ''' Typed copy of InitializeData. Only InitializeLocalForm checks it for Nothing; the print path
  ''' dereferences it directly.
  ''' </summary>
  Private _initData As DocumentPrintEntity = Nothing

  Private _directConstructionEx As Boolean = False
  Private _commonTemporaryConstructionEx As Boolean = False
  Private _directConstructionDataCnt As Integer = 0

  Private _calckeihiList As New DocumentPrintDefinition.CalcKeihiList()
  Private _keihiList As New DocumentPrintDefinition.KeihiList()
  Private _himokuList As New DocumentPrintDefinition.Himoku

  ''' <summary>
  ''' Keyed by "D" followed by each CalcKeihi key, each starting at a boxed 0, filled by
  ''' SetHashTable.
  ''' </summary>
  Private _directConstructionCosts1 As New Hashtable
  Private _directConstructionCosts2 As New Hashtable

  ''' <summary>
  ''' Indexed by a Himoku key and a CalcKeihi key; SetHashTable sets every pair to 0.
  ''' </summary>
  Private _commonTemporaryConstruction1 As New Dic3(Of String, String, Decimal)
  Private _commonTemporaryConstruction2 As New Dic3(Of String, String, Decimal)

  ''' <summary>
  ''' Report-side totals keyed by the plain Keihi keys, with no "D" prefix.
  ''' </summary>
  Private _reportDirectConstructionCosts1 As New Hashtable
  Private _reportDirectConstructionCosts2 As New Hashtable

  Private _reportCommonTemporaryConstruction1 As New Dic3(Of String, String, Decimal)
  Private _reportCommonTemporaryConstruction2 As New Dic3(Of String, String, Decimal)


#End Region

#Region "定数"

  Private Const ReportDataSetName As String = "REPORTDATASET"
  Private Const MultiOutput As Boolean = False

  Private Const FontName As String = "ＭＳ 明朝"
  Private Const FontSize As Integer = 10
  Private Const Adjust As String = "          "
  Private Const ConfigSheetName As String = "Config"

#End Region

#Region " フォームの初期処理（InitializeForm, SettingInitializeData, SettingComponents） "

  ''' <summary>
  ''' Base initialization runs first; InitializeLocalForm then reads _initData and fills the
  ''' controls.
  ''' </summary>
  Protected Overrides Sub InitializeForm()
    MyBase.InitializeForm()
    InitializeLocalForm()
  End Sub

  ''' <summary>
  ''' _initData stays Nothing when no data was passed in, and InitializeLocalForm then skips the
  ''' title and the data load.
  ''' </summary>
  Protected Overrides Sub SettingInitializeData()
    If InitializeData IsNot Nothing Then
      _initData = CType(InitializeData, DocumentPrintEntity)
    End If
  End Sub

  Protected Overrides Sub SettingComponents()
  End Sub

#End Region

#Region " コントロールイベント（ボタンのクリックイベントなど） "

  Private Sub CloseButton_Click(sender As System.Object, e As System.EventArgs) Handles CloseButton.Click
    Me.Close()
  End Sub

  ''' <summary>
  ''' Exceptions from the checks and from printing end up here and are shown, not propagated; by
  ''' then PrintQuotationEstimateData's Finally has already closed the progress screen.
  ''' </summary>
  Private Sub PrintButton_Click(sender As System.Object, e As System.EventArgs) Handles PrintButton.Click
    '印刷ボタン押下
    Try
      PrintQuotationEstimateData()
    Catch ex As Exception
      ExceptionScreen.Display(ex)
    Finally
    End Try
  End Sub

#End Region

#Region " 画面初期表示データ取得・表示処理 "

  'フォームを表示し工事データの初期化処理を行う関数
  Private Sub InitializeLocalForm()
    ' Any failure during start-up is logged and shown, and the form stays open with whatever was
    ' loaded so far.
    Try

      If _initData IsNot Nothing Then
        ' WorkKubun is parsed to an integer, cast to EstimateDivisions, and its member name is
        ' used to look up the display name that goes into the title's format placeholder.
        Dim workKubun As EstimateDivisions = CType(Integer.Parse(_initData.WorkKubun.ToString()), EstimateDivisions)
        Dim strWorkKubun As String = EstimateDivisionNames.GetValue(workKubun.ToString)

        Me.Text = String.Format(Me.Text, strWorkKubun)
      End If

      '各コンボボックスにデータをセット
      SetComboBoxListItems()

      ' Hashtable.Add throws on a duplicate key, so this must run only once per form instance.
      SetHashTable()

      'コードマスタ変換（画面上にコードを名称化して表示）
      ClearInputItems()

      ' Checks the untyped InitializeData; SettingInitializeData makes _initData Nothing in the
      ' same case.
      If InitializeData Is Nothing Then
        Return
      End If

      Dim constructionData As DataTable = Nothing

      ' The table comes back through ByRef, and True means at least one row, so the display
      ' methods can safely read row 0.
      If DispconstructionData(constructionData) Then
        SetconstructionData(constructionData)

        DispOtherSetting(constructionData)

      Else
        ' When no construction row is found, only a message is shown and the controls keep their
        ' reset state.
        Messenger.Show(Messenger.MessageNumbers.NotFound)
      End If

    Catch ex As Exception
      Logger.WriteError(ex)
      ExceptionScreen.Display(ex)
    End Try

  End Sub

  ''' <summary>
  ''' Zero-fills every key combination so later totals can be read without missing keys; for
  ''' example, 2 Himoku entries and 3 CalcKeihi keys give 3 "D" entries per Hashtable and 6 entries
  ''' per Dic3.
  ''' </summary>
  Private Sub SetHashTable()

    Try
      For Each itemC In _calckeihiList.CalcKeihi.Keys
        _directConstructionCosts1.Add("D" & itemC, CObj(0))
      Next

      For Each itemC In _calckeihiList.CalcKeihi.Keys
        _directConstructionCosts2.Add("D" & itemC, CObj(0))
      Next

      For Each itemH In _himokuList.n
        For Each itemC In _calckeihiList.CalcKeihi.Keys
          _commonTemporaryConstruction1(itemH.Key, itemC) = 0D
        Next
      Next

      For Each itemH In _himokuList.n
        For Each itemC In _calckeihiList.CalcKeihi.Keys
          _commonTemporaryConstruction2(itemH.Key, itemC) = 0D
        Next
      Next

      '===============================================================================
      '　帳票用の直接工事費、共通仮設費集計用
      '-------------------------------------------------------------------------------

      For Each itemC In _keihiList.Keihi.Keys
        ' The report tables use the Keihi keys directly, unlike the "D"-prefixed direct cost
        ' tables above.
        _reportDirectConstructionCosts1.Add(itemC, CObj(0))
      Next

      For Each itemC In _keihiList.Keihi.Keys
        _reportDirectConstructionCosts2.Add(itemC, CObj(0))
      Next

      For Each itemH In _himokuList.n
        For Each itemC In _keihiList.Keihi.Keys
          _reportCommonTemporaryConstruction1(itemH.Key, itemC) = 0D
        Next
      Next

      For Each itemH In _himokuList.n
        For Each itemC In _keihiList.Keihi.Keys
          _reportCommonTemporaryConstruction2(itemH.Key, itemC) = 0D
        Next
      Next
      '===============================================================================
      SetHasuCombo()

    Catch ex As Exception
      Logger.WriteError(ex)
      ExceptionScreen.Display(ex)
    End Try

  End Sub

  ' 各コンボボックスをデータで初期化する関数
  Private Sub SetComboBoxListItems()
    ' Fills the display-level combo from code master code id "KJP01004"; the combo stays empty
    ' when the query returns Nothing or no rows.
    Dim codeMasterDataTable As DataTable = Nothing

    Try
      '工事区分
      Using dop As New CodeDataMasterDataOperator(Me.DatabaseConnectionName)
        Me.HyoujiLevelComboBoxEx.ClearItems()
        codeMasterDataTable = GetCodeMasterDataList(dop, "KJP01004")
        If Not codeMasterDataTable Is Nothing Then
          If codeMasterDataTable.Rows.Count > 0 Then
            ' Values come from code_key and display text from name1.
            Me.HyoujiLevelComboBoxEx.SetListItems(codeMasterDataTable, "code_key", "name1", False)
          End If
        End If

      End Using

      SetHasuCombo()

    Catch ex As Exception
      Logger.WriteError(ex)
      ExceptionScreen.Display(ex)
    Finally
      codeMasterDataTable = Nothing
    End Try
  End Sub

  ''' <summary>
  ''' Builds a CodeDataEntity filter; CodeKey is set only when non-empty, so Nothing or "" returns
  ''' every key under codeId. The caller's Using owns dop and disposes it.
  ''' </summary>
  Private Function GetCodeMasterDataList(ByRef dop As CodeDataMasterDataOperator, ByVal codeId As String,
                                         Optional ByVal codeKey As String = Nothing) As DataTable
    Dim dt As DataTable = Nothing

    Dim cd As New CodeDataEntity
    cd.CodeId = codeId
    If String.IsNullOrEmpty(codeKey) = False Then
      cd.CodeKey = codeKey
    End If

    Try
      dt = dop.GetCodeDataMasterData(cd)
    Catch ex As Exception
      Logger.WriteError(ex)
      Throw
    End Try

    Return dt
  End Function

  '工種数コンボ
  Private Sub SetHasuCombo()
    '工種数コンボ
    Try
      ' Values "1" to "3" must match the numeric strings DispOtherSetting gets from EnHasu via
      ' ToString("d").
      Dim itemList As New List(Of ComboBoxEx.ComboListItem) From {
                                New ComboBoxEx.ComboListItem("1", "１工種"),
                                New ComboBoxEx.ComboListItem("2", "２工種"),
                                New ComboBoxEx.ComboListItem("3", "３工種")
                   }
      KousyuSuComboBoxEx1.SetListItems(itemList.ToArray)
    Catch ex As Exception
      Logger.WriteError(ex)
      Throw
    End Try

  End Sub

  '見積書・内訳書にて画面設定が必要な場合に設定
  Private Sub DispOtherSetting(ByVal kouji As DataTable)
    Try
      ImageUpGroupBox.Visible = False
      HasuCheckBoxEx1.Visible = False
      HasuCheckBoxEx1.Checked = False
      KousyuSuComboBoxEx1.Visible = False
      ImageUpGroupBox.Visible = False

      ' The default is the "all" option; case "4" switches to the half option, which
      ' SetDisplaytoEnt maps to ImageUpForWaterAndSewage 0.
      AllRadioButtonEx.Checked = True

      'JUKETU_KBNの判断
      Select Case _initData.WorkKubun
        Case "2"           '（保)見積変更２
          HasuCheckBoxEx1.Visible = True
          HasuCheckBoxEx1.Checked = True
          KousyuSuComboBoxEx1.Visible = True
          ' Preselects the two-work-type entry, whose value is EnHasu.Kousyu2 as a number string.
          KousyuSuComboBoxEx1.SelectedValue = DocumentPrintDefinition.EnHasu.Kousyu2.ToString("d")
        Case "3"           '（保)見積変更3
          HasuCheckBoxEx1.Visible = True
          HasuCheckBoxEx1.Checked = True
          ' Rounding is on but the combo is hidden and cleared, so SetDisplaytoEnt will not read a
          ' work-type count.
          KousyuSuComboBoxEx1.Visible = False
          KousyuSuComboBoxEx1.SelectedIndex = -1
        Case "1"           '（保)見積変更1
          ' Ordering organ codes not listed here keep the hidden state set at the top.
          Select Case kouji.Rows(0).Item("hatyu").ToString
            Case "01", "03"           '東九州、熊本
              HasuCheckBoxEx1.Visible = False
              HasuCheckBoxEx1.Checked = False
              KousyuSuComboBoxEx1.Visible = False
              KousyuSuComboBoxEx1.SelectedIndex = -1
            Case "11"           '福岡
              HasuCheckBoxEx1.Visible = False
              HasuCheckBoxEx1.Checked = False
              KousyuSuComboBoxEx1.Visible = False
              KousyuSuComboBoxEx1.SelectedIndex = -1
            Case "12", "02"           '南九州、北九州
              HasuCheckBoxEx1.Visible = True
              HasuCheckBoxEx1.Checked = True
              KousyuSuComboBoxEx1.Visible = True
              KousyuSuComboBoxEx1.SelectedIndex = -1
          End Select
        Case "4"
          HasuCheckBoxEx1.Visible = False
          HasuCheckBoxEx1.Checked = False
          KousyuSuComboBoxEx1.Visible = False
          KousyuSuComboBoxEx1.SelectedIndex = -1
          ImageUpGroupBox.Visible = True
          HalfRadioButtonEx.Checked = True
      End Select

      '当初・変更の切り替え
      If CDbl(kouji.Rows(0).Item("kouji_kbn").ToString) = ChangeTableCd.First Then
        TosyoRadioButtonEx.Checked = True
        HenkoRadioButtonEx.Enabled = False
        HenkoKaisuTextBoxEx.Enabled = False
      Else
        HenkoRadioButtonEx.Enabled = True
        HenkoRadioButtonEx.Checked = True
        HenkoKaisuTextBoxEx.Enabled = True
      End If

    Catch ex As Exception
      Logger.WriteError(ex)
      Throw
    End Try

  End Sub

  '工事案件データ取得・表示処理（Dispテーブルデータ）
  '引数   ：工事データテーブル
  Private Function DispconstructionData(ByRef construction As DataTable) As Boolean

    Dim resutl As Boolean = False

    Try
      '工事データ取得
      construction = GetconstructionData()

      '該当データがあった場合
      If Not construction Is Nothing AndAlso construction.Rows.Count > 0 Then
        resutl = True
      End If

    Catch ex As Exception
      Logger.WriteError(ex)
      Throw
    End Try

    Return resutl

  End Function

  '工事データのデータを取得する関数
  Private Function GetconstructionData() As DataTable
    Dim dt As DataTable = Nothing

    'データオペレータをインスタンス化（必要に応じてコネクション名などを設定）
    Using dop As New DocumentPrintDataOperator(Me.DatabaseConnectionName)
      Try
        '処理結果データテーブルを取得
        dt = dop.GetConstructionData(_initData)
      Catch ex As Exception
        Logger.WriteError(ex)
        Throw
      End Try
    End Using

    Return dt
  End Function

  '工事データのデータを取得する関数
  Private Function GetDetailData() As DataTable
    Dim dt As DataTable = Nothing

    'データオペレータをインスタンス化（必要に応じてコネクション名などを設定）
    Using dop As New DocumentPrintDataOperator(Me.DatabaseConnectionName)
      Try
        '処理結果データテーブルを取得
        dt = dop.GetDetailData(_initData)
      Catch ex As Exception
        Logger.WriteError(ex)
        Throw
      End Try
    End Using

    Return dt
  End Function

  '当初・変更・内訳書工事案件データの表示処理
  Private Sub SetconstructionData(ByVal data As DataTable)
    Try
      '一覧の表示

      DisplayData(Me, data)

      DisplayDataEdit(data)

      ' Writes kouji_kbn and hatyu back into _initData. OrderOrgan is later copied into the print
      ' entity, and FirstOrChange is overwritten from the radio buttons at print time.
      _initData.FirstOrChange = data.Rows(0).Item("kouji_kbn").ToString
      _initData.OrderOrgan = data.Rows(0).Item("hatyu").ToString

    Catch ex As Exception
      Logger.WriteError(ex)
      Throw
    End Try
  End Sub

  '当初・変更・内訳書工事案件データの表示処理
  Private Sub DisplayDataEdit(ByVal data As DataTable)
    Try
      '当初・変更の切り替え
      If CDbl(data.Rows(0).Item("kouji_kbn").ToString) = ChangeTableCd.First Then
        TosyoRadioButtonEx.Checked = True
      Else
        HenkoRadioButtonEx.Checked = True
      End If
    Catch ex As Exception
      Logger.WriteError(ex)
      Throw
    End Try
  End Sub


  'ユーザーマスタのデータを取得する関数
  Private Function GetUserMasterData() As DataTable

    Dim dt As DataTable = Nothing

    Try

      'データオペレータをインスタンス化（必要に応じてコネクション名などを設定）
      Using dop As New DocumentPrintDataOperator(Me.DatabaseConnectionName)
        Try
          '処理結果データテーブルを取得
          dt = dop.GetUserMasterData(_initData)

        Catch ex As Exception
          Throw
        End Try

      End Using

    Catch ex As Exception
      Logger.WriteError(ex)
      Throw
    End Try

    Return dt
  End Function

#End Region

  ''' <summary>
  ''' The checks use opposite senses: InputPrintInformation returns True on error, and
  ''' CheckSyubetsuCode returns False on error. Both early returns are inside Try, so
  ''' ProgressScreen.Close runs even when the progress screen was never opened.
  ''' </summary>
  Private Sub PrintQuotationEstimateData()
    Try
      '見積書・内訳書項目の必須チェック
      If InputPrintInformation() = True Then
        Return
      End If

      'エラーだった場合、処理終了
      If CheckSyubetsuCode() = False Then
        Return
      End If

      '印刷処理（プレビュー）
      '「印刷中」（たいき画面）
      DisplayMinisize(Text)
      SetMessage("出力中...", ProgressMessageKind.Normal)

      ' The new instance is replaced at once by the one SetDisplaytoEnt builds.
      Dim entity As DocumentPrintEntity = New DocumentPrintEntity
      '画面情報をセット
      entity = SetDisplaytoEnt()

      ' "1" and "2" match ChangeTableCd First and Change; CInt turns this value into the
      ' constructor's last argument.
      If TosyoRadioButtonEx.Checked Then
        _initData.FirstOrChange = "1"
      Else
        _initData.FirstOrChange = "2"
      End If

      If HalfRadioButtonEx.Checked Then
        _initData.ImageUpForWaterAndSewage = 0
      Else
        _initData.ImageUpForWaterAndSewage = 1
      End If

      ' The constructor takes the work division, type number, construction number and document id
      ' from _initData; the entity carries the screen choices, and Using disposes the printer
      ' object.
      Using printConstructionEstimate As PrintConstructionEstimate =
      New PrintConstructionEstimate(_initData.WorkKubun,
                                    _initData.TypeNbr,
                                    _initData.ConstructionNumber,
                                    _initData.DocumentId,
                                    0,
                                    CInt(_initData.FirstOrChange))

        printConstructionEstimate.ReportPrint(entity)
      End Using

      reportData.Dispose()

    Catch eEx As ArgumentException
      Logger.WriteError(eEx)
      Throw
    Finally
      ProgressScreen.Close()
    End Try
  End Sub

  ''' <summary>
  ''' Builds a fresh entity from the current control state, so nothing from an earlier print carries
  ''' over except OrderOrgan from _initData.
  ''' </summary>
  Private Function SetDisplaytoEnt() As DocumentPrintEntity
    Dim InDatas As New DocumentPrintEntity
    Try

      '当初・変更＝戻り先
      If TosyoRadioButtonEx.Checked Then
        InDatas.FirstOrChange = CStr(ChangeTableCd.First)    '1:当初
        InDatas.PFirstOrChange = CStr(ChangeTableCd.First)   '1:当初
      Else
        InDatas.FirstOrChange = CStr(ChangeTableCd.Change)   '2:変更
        InDatas.PFirstOrChange = CStr(ChangeTableCd.Change)  '2:変更
      End If

      '変更回数
      InDatas.NumberOfChange = CInt(HenkoKaisuTextBoxEx.Text)

      '見積書/内訳書印刷区分
      If MitumoriCheckBoxEx.Checked = True And UtiwakeCheckBoxEx.Checked = True Then
        InDatas.ReportCategory = CInt(ReportKbn.UchiwakeK)
      Else
        If MitumoriCheckBoxEx.Checked = True Then
          '見積書
          InDatas.ReportCategory = CInt(ReportKbn.Mitsumori)
        ElseIf UtiwakeCheckBoxEx.Checked = True Then
          '内訳書
          InDatas.ReportCategory = CInt(ReportKbn.UchiwakeC)
        End If
      End If

      If TekiyoPrintOffCheckBoxEx1.Checked = True Then
        '摘要を出力しない
        InDatas.OutputTekiyo = True
      End If

      ' When ticked, SanteiFlag is set to -1; otherwise it keeps its default.
      If SansyutuCheckBoxEx1.Checked = True Then
        '経費算定根拠を出力する
        InDatas.SanteiFlag = -1
      End If

      '打出業者

      InDatas.TraderName = GyosyaNameTextBoxEx.Text

      '単価比率
      InDatas.TankaHiritsu = CDbl(HirituTextBoxEx.Text)

      '端数調整の判断
      If HasuCheckBoxEx1.Checked = True Then
        InDatas.HasuAdjustment = True

        '工種数
        If KousyuSuComboBoxEx1.Visible = True Then
          InDatas.KosyuSu = CInt(KousyuSuComboBoxEx1.SelectedValue)
        End If
      End If

      ' Half maps to 0 and anything else to 1, the same mapping used on _initData in
      ' PrintQuotationEstimateData.
      If HalfRadioButtonEx.Checked = True Then
        InDatas.ImageUpForWaterAndSewage = 0
      Else
        InDatas.ImageUpForWaterAndSewage = 1
      End If

      InDatas.OrderOrgan = _initData.OrderOrgan

    Catch eEx As Exception
      Logger.WriteError(eEx)
      Throw
    End Try
    Return InDatas

  End Function

  ''' <summary>
  ''' 画面入力チェック
  ''' </summary>
  ''' <returns>エラーフラグ（True：エラー、False：エラーでない）</returns>
  ''' <remarks></remarks>
  Private Function InputPrintInformation() As Boolean
    Dim bError As Boolean = False
    Dim errors As InputErrors

    Try
      ClearInputError()
      errors = CheckRequired()

      If errors.Count > 0 Then
        bError = True
        InputErrorScreen.Display(errors, Me, False)
        Return bError
      End If

      '単価比率のチェック（0.1≦値≦9.999)
      If CDbl(HirituTextBoxEx.Text) < 0.1 Or CDbl(HirituTextBoxEx.Text) > 9.999 Then
        errors.Add(HirituTextBoxEx.Name, HirituTextBoxEx.Text, String.Format("{0}は{1}を入力して下さい。", ConstantWord.TankaRate, ConstantWord.More01))
        HirituTextBoxEx.InputErrorFlag = InputErrorFlags.LessThanMinimum
      End If

      If errors.Count > 0 Then
        bError = True
        InputErrorScreen.Display(errors, Me, False)
        Return bError
      End If

      ' On success, closes any error screen left open by an earlier attempt.
      InputErrorScreen.Close()

    Catch eEx As ArgumentException
      Logger.WriteError(eEx)
      Throw
    Finally
    End Try

    Return bError
  End Function

  ''' <summary>
  ''' Returns True when printing may go ahead. IsCheckCommonCodeInput returns True when problems
  ''' exist and fills both lists with row numbers; for example, direct rows 3 and 5 give a
  ''' "直接工事費の3,5行目" warning.
  ''' </summary>
  Private Function CheckSyubetsuCode() As Boolean
    Try
      Using printConstr As PrintConstructionEstimate =
                 New PrintConstructionEstimate(_initData.WorkKubun,
                                               _initData.TypeNbr,
                                               _initData.ConstructionNumber,
                                               Nothing,
                                               0,
                                               0)
        Dim directL As List(Of Integer) = Nothing
        Dim commonL As List(Of Integer) = Nothing
        If printConstr.IsCheckCommonCodeInput(directL, commonL) Then
          Dim errorMassages As New List(Of String)
          If directL.Count > 0 Then
            errorMassages.Add(String.Format("{0}の{1}行目の種別番号が未設定か未完了の単価表があります。", "直接工事費", String.Join(",", directL.ToArray())))
          End If
          If commonL.Count > 0 Then
            errorMassages.Add(String.Format("{0}の{1}行目の種別番号が未設定か未完了の単価表があります。", "共通仮設費", String.Join(",", commonL.ToArray())))
          End If
          Messenger.Show(Me, Messenger.MessageTypes.Warning, String.Join(ControlChars.NewLine, errorMassages.ToArray))
          Return False
        End If
      End Using
    Catch ex As Exception
      Logger.WriteError(ex)
      Throw
    End Try
    Return True
  End Function

  ''' <summary>
  ''' Formats Number into a field DspDigit characters wide. Flags in EditType are read by InStr,
  ''' where a nonzero position becomes True: "0" zero-pads, "," adds separators, "\" adds a yen
  ''' sign, "." keeps the decimal point, "L" in any case skips left padding, and "+" adds a plus
  ''' sign for non-negative values. Overflow yields DspDigit asterisks.
  ''' </summary>
  Public Function USNG(ByVal AllDigit As Integer,
                  ByVal DecDigit As Integer, ByVal DspDigit As Integer,
                  ByVal EditType As String, ByVal Number As Decimal) As String

    Dim ZeroFlg As Boolean
    Dim CommaFlg As Boolean
    Dim Yen As Boolean
    Dim Borad As Boolean
    Dim ZenketaFlg As Boolean
    Dim IntegerDigit As Integer
    Dim WkNumber As String
    Dim WkMinas As String
    Dim ShisyoEditBuf As String
    Dim IntegerEditBuf As String
    Dim PointPos As Integer
    Dim EditType2 As String

    USNG = ""
    IntegerEditBuf = ""
    ShisyoEditBuf = ""
    WkMinas = ""
    ZeroFlg = False
    CommaFlg = False
    Yen = False
    Borad = False
    ZenketaFlg = False
    EditType2 = ""

    ZeroFlg = InStr(EditType, "0")
    CommaFlg = InStr(EditType, ",")
    Yen = InStr(EditType, "\")
    Borad = InStr(EditType, ".")
    ZenketaFlg = InStr(1, EditType, "L", CompareMethod.Text)

    ' For example, AllDigit 7 and DecDigit 2 allow 5 integer digits; a sixth digit fills the
    ' result with asterisks.
    IntegerDigit = AllDigit - DecDigit

    WkNumber = Trim(Number)

    ' The minus sign is removed here and added back after separators are inserted, so the yen sign
    ' ends up before it, as in "\-1,234".
    If InStr(WkNumber, "-") Then
      WkMinas = "-"
      WkNumber = Mid(WkNumber, 2, Len(WkNumber) - 1)
    ElseIf InStr(EditType, "+") Then
      WkMinas = "+"
    End If

    PointPos = InStr(WkNumber, ".")
    If PointPos > 0 Then
      ShisyoEditBuf = Mid(WkNumber, PointPos + 1, Len((WkNumber)) - PointPos)
      IntegerEditBuf = Strings.Left(WkNumber, PointPos - 1)
    ElseIf PointPos = 0 Then
      IntegerEditBuf = WkNumber
      PointPos = Len(WkNumber)
    End If

    If Len(IntegerEditBuf) > IntegerDigit Then
      USNG = New String("*"c, DspDigit)

    Else

      If DecDigit > 0 Then
        ' Pads or cuts the fraction to exactly DecDigit digits: "5" with DecDigit 2 becomes "50",
        ' and "567" becomes "56".
        ShisyoEditBuf = Strings.Left(ShisyoEditBuf + New String("0"c, DecDigit), DecDigit)
      Else
        ShisyoEditBuf = ""
      End If

      If ZeroFlg Then
        IntegerEditBuf = Strings.Right(New String("0"c, IntegerDigit - Len(IntegerEditBuf)) & IntegerEditBuf, IntegerDigit)
      End If

      If Borad Then
        ShisyoEditBuf = "." & ShisyoEditBuf
      End If


      Dim ii As Integer = 0
      If CommaFlg Then

        Dim wkstring As String = New String(" "c, 22)
        IntegerEditBuf = Strings.Right(New String(" "c, 22) & IntegerEditBuf, 22)

        ' Copies digits from the right into a 22-character buffer and skips one extra slot before
        ' every third digit. For "1234" with IntegerDigit 5, this puts "1", a blank, then "234",
        ' and INSPECT turns the blank into a comma: "1,234".
        For i As Integer = 0 To IntegerDigit
          If i Mod 3 = 0 Then
            ii += 1
          End If
          Mid(wkstring, 22 - ii, 1) = Mid(IntegerEditBuf, 22 - i, 1)
          ii += 1
        Next i

        IntegerEditBuf = Strings.Right(Trim(wkstring), Len(Trim(wkstring)))

        Call INSPECT(IntegerEditBuf, " ", ",")

      End If

      If WkMinas = "-" Then
        IntegerEditBuf = WkMinas & IntegerEditBuf
      ElseIf WkMinas = "+" Then
        IntegerEditBuf = WkMinas & IntegerEditBuf
      End If

      If Yen Then
        IntegerEditBuf = "\" & IntegerEditBuf
      End If

      USNG = IntegerEditBuf & ShisyoEditBuf

      ' Completing the example with DspDigit 10 and EditType ",.", 1234.5 becomes "1,234.50", and
      ' left padding makes it "  1,234.50".
      If Len(USNG) > DspDigit Then
        USNG = New String("*"c, DspDigit)
      ElseIf Len(USNG) <> DspDigit Then
        If InStr(1, EditType, "L", CompareMethod.Text) = 0 Then
          USNG = New String(" "c, DspDigit - Len(USNG)) & USNG
        End If
      End If
    End If

  End Function

  ''' <summary>
  ''' Computes the base-10 log as Math.Log(X) divided by Math.Log(10); zero gives negative infinity
  ''' and negative values give NaN.
  ''' </summary>
  Public Function Log10(ByVal X As Double) As Double
    Return Log(X) / Log(10)
  End Function

  ''' <summary>
  ''' Replaces every match of Str1 in buf with Str2, looping until none is left. When Str2 is empty
  ''' or starts with character code 0, one character is removed per match instead, which fits the
  ''' single-character Str1 that USNG passes.
  ''' </summary>
  Public Sub INSPECT(ByRef buf As String, ByVal Str1 As String, ByVal Str2 As String)                    ' NOTE: 文字置き換え

    Do While InStr(buf, Str1)
      Dim loc As Integer = InStr(buf, Str1)
      If Len(Str2) = 0 OrElse Asc(Str2) = 0 Then
        buf = Strings.Left(buf, loc - 1) + Mid(buf, loc + 1, Len(buf) - loc)
      Else
        buf = Strings.Left(buf, loc - 1) + Str2 + Mid(buf, loc + Len(Str1), Len(buf) - (loc - Len(Str1) + 1))
      End If
    Loop
  End Sub

End Class
End Namespace
