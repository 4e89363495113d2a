' Handles the form's startup and button events: base setup runs before local setup, passed-in data
' is kept as a document print entity, and the price-check button prints the quotation.
Imports Evdadex.DocumentPrint.Entities
Imports Tortalix.Standard.Utilities

Namespace Forms
Partial Public Class C0230Form
    Inherits Evdadex.Systems.Updater.Forms.ApplicationBaseForm

#Region "コントロール"

#End Region

#Region "フィールド"

#End Region

#Region "フォームの初期化"

    ''' <summary>
    ''' 画面初期処理
    ''' </summary>
    Protected Overrides Sub InitializeForm()
        MyBase.InitializeForm()
        InitializeLocalForm()
    End Sub

    ''' <summary>
    ''' 初期処理値設定
    ''' </summary>
    Protected Overrides Sub SettingInitializeData()

        If InitializeData IsNot Nothing Then
            ' Without initialization data, _initData keeps its current value; CType throws if the
            ' data is another type.
            _initData = CType(InitializeData, DocumentPrintEntity)
        End If

    End Sub

    ''' <summary>
    ''' コンポーネントの変更制御
    ''' </summary>
    Protected Overrides Sub SettingComponents()
    End Sub

#End Region

#Region "ボタンイベント"

    ''' <summary>
    ''' 閉じるボタンの押下処理
    ''' </summary>
    Private Sub CloseButton_Click(sender As Object, e As EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' 見積もりの確認押下処理
    ''' </summary>
    Private Sub CheckPriceButton_Click(sender As Object, e As EventArgs) _
        Handles CheckPriceButton.Click
        ' Any exception while printing the quotation is caught and shown through the error screen
        ' instead of leaving the click handler.
        Try
            ' 見積書出力
            PrintQuotationData()

        Catch ex As Exception
            ExceptionScreen.Display(ex)
        End Try
    End Sub

#End Region

End Class
End Namespace
