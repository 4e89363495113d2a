Namespace Global.Evdadex.Common.Entities

    ''' <summary>
    ''' コードデータマスタ（ma_code_data）検索条件
    ''' </summary>
    Public Class CodeDataEntity

        ''' <summary>ユーザーコード（共通コードは "000000000"）</summary>
        Public Property UserCode As String = "000000000"

        ''' <summary>ユーザーコード枝番（共通コードは "00"）</summary>
        Public Property UserCodeEda As String = "00"

        ''' <summary>コードID（空なら条件にしない）</summary>
        Public Property CodeId As String = String.Empty

        ''' <summary>コードキー（空なら条件にしない）</summary>
        Public Property CodeKey As String = String.Empty

        ''' <summary>有効日 yyyy/MM/dd（空なら条件にしない）</summary>
        Public Property EffectiveDate As String = String.Empty

    End Class

End Namespace
