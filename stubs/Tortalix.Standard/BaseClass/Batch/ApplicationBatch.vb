' Stand-in for the maker's framework Tortalix.Standard (not the real library):
' BaseClass.Batch.ApplicationBatch, the base of a batch started from the command line.
Namespace Tortalix.Standard.BaseClass.Batch

    Public MustInherit Class ApplicationBatch

        ''' <summary>起動時パラメータ (実行ファイルのパスを除く. 無い場合は Nothing).</summary>
        Protected _args As String()

        Public Sub New()
            _args = CommonFunctions.GetCommandLineParameter()
        End Sub

        ''' <summary>バッチ処理を実行します.</summary>
        Public MustOverride Sub Start()

    End Class

End Namespace
