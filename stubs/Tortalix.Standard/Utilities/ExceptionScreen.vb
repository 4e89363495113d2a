' Stand-in for the maker's framework Tortalix.Standard (not the real library):
' Utilities.ExceptionScreen, tells the user of an error that a screen caught.
Namespace Tortalix.Standard.Utilities

    Public NotInheritable Class ExceptionScreen

        Private Sub New()
        End Sub

        ''' <summary>例外の内容を表示します.</summary>
        Public Shared Sub Display(ex As Exception)
            Dim text As String = If(ex Is Nothing, "エラーが発生しました。",
                                    "エラーが発生しました。" & Environment.NewLine & ex.Message & Environment.NewLine & Environment.NewLine & ex.ToString())
            MessageBox.Show(text, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub

    End Class

End Namespace
