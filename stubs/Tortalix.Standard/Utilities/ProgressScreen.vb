' Stand-in for the maker's framework Tortalix.Standard (not the real library):
' Utilities.ProgressScreen, a small window that says a long job is running, and
' Utilities.Definition.ProgressMessageKind.
Namespace Tortalix.Standard.Utilities.Definition

    ''' <summary>進捗メッセージの種類.</summary>
    Public Enum ProgressMessageKind
        Normal
    End Enum

End Namespace

Namespace Tortalix.Standard.Utilities

    Public NotInheritable Class ProgressScreen

        Private Shared _screen As Form
        Private Shared _message As Label

        Private Sub New()
        End Sub

        ''' <summary>小さな進捗画面を表示します.</summary>
        ''' <param name="title">見出し (呼び出し元の画面名)</param>
        Public Shared Sub DisplayMinisize(title As String)
            Close()
            _screen = New Form With {
                .Text = title,
                .FormBorderStyle = FormBorderStyle.FixedToolWindow,
                .ControlBox = False,
                .StartPosition = FormStartPosition.CenterScreen,
                .Size = New Size(320, 100),
                .ShowInTaskbar = False,
                .TopMost = True}
            _message = New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}
            Dim bar As New ProgressBar With {.Dock = DockStyle.Bottom, .Style = ProgressBarStyle.Marquee, .Height = 14}
            _screen.Controls.Add(_message)
            _screen.Controls.Add(bar)
            _screen.Show()
            _screen.Refresh()
        End Sub

        ''' <summary>進捗画面のメッセージを変えます (表示していなければ何もしません).</summary>
        Public Shared Sub SetMessage(message As String, kind As Definition.ProgressMessageKind)
            If _screen Is Nothing Then Return
            _message.Text = message
            _screen.Refresh()
        End Sub

        ''' <summary>進捗画面を閉じます (表示していなければ何もしません).</summary>
        Public Shared Sub Close()
            If _screen IsNot Nothing Then
                _screen.Close()
                _screen.Dispose()
                _screen = Nothing
                _message = Nothing
            End If
        End Sub

    End Class

End Namespace
