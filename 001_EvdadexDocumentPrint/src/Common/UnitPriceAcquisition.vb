Namespace Global.Evdadex.Operation

    ''' <summary>
    ''' 単価取得
    ''' </summary>
    Public NotInheritable Class UnitPriceAcquisition

        ''' <summary>
        ''' The private constructor prevents instances; the class is used only through its Shared
        ''' method.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' 施工パッケージの明細数量を計上数量に按分する（明細行の suryo を書き換える）。
        ''' 明細数量 = 明細数量 × 計上数量 ÷ パッケージの数量 × 計上率（小数第2位まで四捨五入）。
        ''' パッケージの数量が 0 のときは明細数量も 0。
        ''' </summary>
        ''' <param name="volume">計上数量</param>
        ''' <param name="keijyoRitsu">計上率</param>
        ''' <param name="packageRow">パッケージ（kj_sekouchiwake_edit）の行</param>
        ''' <param name="detailRows">パッケージ明細（kj_sekouchiwake_d_edit）の行</param>
        Public Shared Sub CalculationPackageQuantity(ByVal volume As Decimal, ByVal keijyoRitsu As Decimal,
                                                     ByVal packageRow As DataRow, ByVal detailRows As DataRow())
            ' A DBNull package quantity counts as 0, which leaves the ratio at 0 and sets every
            ' detail quantity to 0.
            Dim baseVolume As Decimal = 0
            If Not IsDBNull(packageRow("suryo")) Then
                baseVolume = CDec(packageRow("suryo"))
            End If

            ' 按分率
            Dim ratio As Decimal = 0
            If baseVolume <> 0 Then
                ' For example, volume 5, package quantity 10 and rate 1.2 give a ratio of 0.6.
                ratio = volume / baseVolume * keijyoRitsu
            End If

            For Each row As DataRow In detailRows
                Dim suryo As Decimal = 0
                If Not IsDBNull(row("suryo")) Then
                    suryo = CDec(row("suryo"))
                End If
                ' A detail of 3.333 becomes 1.9998, which rounds to 2.00. The rows are overwritten
                ' in place, and a DBNull detail becomes 0.
                row("suryo") = Math.Round(suryo * ratio, 2, MidpointRounding.AwayFromZero)
            Next
        End Sub

    End Class

End Namespace
