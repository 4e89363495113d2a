' Stand-in for the maker's framework Tortalix.Standard (not the real library): RadioButtonEx.
Namespace Tortalix.Standard.Controls

    ''' <summary>
    ''' Radio button shown in ButtonSelectionColor while checked. Buttons of one GroupName on a
    ''' form exclude each other even when they sit in different containers.
    ''' </summary>
    Public Class RadioButtonEx
        Inherits RadioButton

        Private _normalBackColor As Color
        Private _showingSelection As Boolean

        ''' <summary>Background while the button is checked (none when Empty).</summary>
        Public Property ButtonSelectionColor As Color = Color.Empty

        Public Property GroupName As String = String.Empty

        Protected Overrides Sub OnCheckedChanged(e As EventArgs)
            If Checked AndAlso Not _showingSelection AndAlso Not ButtonSelectionColor.IsEmpty Then
                _normalBackColor = BackColor
                BackColor = ButtonSelectionColor
                _showingSelection = True
            ElseIf Not Checked AndAlso _showingSelection Then
                BackColor = _normalBackColor
                _showingSelection = False
            End If
            If Checked AndAlso Not String.IsNullOrEmpty(GroupName) Then
                Dim owner As Control = FindForm()
                If owner IsNot Nothing Then UncheckGroup(owner)
            End If
            MyBase.OnCheckedChanged(e)
        End Sub

        Private Sub UncheckGroup(container As Control)
            For Each child As Control In container.Controls
                Dim other As RadioButtonEx = TryCast(child, RadioButtonEx)
                If other IsNot Nothing AndAlso other IsNot Me AndAlso other.Checked AndAlso
                        String.Equals(other.GroupName, GroupName) Then
                    other.Checked = False
                End If
                UncheckGroup(child)
            Next
        End Sub

    End Class

End Namespace
