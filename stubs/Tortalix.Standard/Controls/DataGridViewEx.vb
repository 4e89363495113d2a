' Stand-in for the maker's framework Tortalix.Standard (not the real library): DataGridViewEx.
Namespace Tortalix.Standard.Controls

    Public Class DataGridViewEx
        Inherits DataGridView

        ''' <summary>Empties the grid: unbinds its data and removes the rows; the columns stay.</summary>
        Public Sub ClearContent()
            If DataSource IsNot Nothing Then DataSource = Nothing
            Rows.Clear()
        End Sub

    End Class

End Namespace
