' Stand-in for the maker's framework Tortalix.Standard (not the real library):
' Utilities.InputErrorScreen, a small window beside the screen that lists its input errors.
Namespace Tortalix.Standard.Utilities

    Public NotInheritable Class InputErrorScreen

        Private Shared _screen As Form

        Private Sub New()
        End Sub

        ''' <summary>入力エラーの一覧を表示します (表示中の一覧は置き換えます).</summary>
        ''' <param name="errors">入力エラー</param>
        ''' <param name="owner">エラーのあった画面</param>
        ''' <param name="isDialog">True のとき閉じるまで待つ</param>
        Public Shared Sub Display(errors As InputErrors, owner As Form, isDialog As Boolean)
            Close()
            Dim screen As New Form With {
                .Text = "入力エラー",
                .FormBorderStyle = FormBorderStyle.SizableToolWindow,
                .StartPosition = FormStartPosition.Manual,
                .Size = New Size(420, 200),
                .ShowInTaskbar = False}
            Dim list As New ListBox With {.Dock = DockStyle.Fill, .IntegralHeight = False}
            If errors IsNot Nothing Then
                For Each item As InputError In errors
                    list.Items.Add(String.Format("{0}: {1}", item.CallName, item.Message))
                Next
            End If
            screen.Controls.Add(list)
            If owner IsNot Nothing Then
                screen.Location = New Point(owner.Right - screen.Width, owner.Bottom - screen.Height)
            End If
            _screen = screen
            If isDialog Then
                screen.ShowDialog(owner)
                Close()
            Else
                screen.Show(owner)
            End If
        End Sub

        ''' <summary>入力エラーの一覧を閉じます (表示していなければ何もしません).</summary>
        Public Shared Sub Close()
            If _screen IsNot Nothing Then
                _screen.Close()
                _screen.Dispose()
                _screen = Nothing
            End If
        End Sub

    End Class

End Namespace
