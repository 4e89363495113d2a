' Stand-in for the maker's framework Tortalix.Standard (not the real library): shows an input error on a control.
Imports Tortalix.Standard.Controls.Definition

Namespace Tortalix.Standard.Controls

    ''' <summary>Shared by TextBoxEx and ComboBoxEx: InputErrorFlag colours and focuses the control.</summary>
    Friend Module InputErrorMarker

        ''' <summary>Background of a control marked with InputErrorFlags.Error.</summary>
        Friend ReadOnly ErrorBackColor As Color = Color.MistyRose

        ''' <summary>
        ''' Applies a new flag. normalBackColor holds the colour to restore while the control is
        ''' marked; it is taken when the mark is put on and given back when the flag returns to None.
        ''' </summary>
        Friend Sub Apply(ctrl As Control, oldFlag As InputErrorFlags, newFlag As InputErrorFlags, ByRef normalBackColor As Color)
            Dim wasMarked As Boolean = (oldFlag And InputErrorFlags.Error) <> 0
            Dim marked As Boolean = (newFlag And InputErrorFlags.Error) <> 0
            If marked AndAlso Not wasMarked Then
                normalBackColor = ctrl.BackColor
                ctrl.BackColor = ErrorBackColor
            ElseIf wasMarked AndAlso Not marked Then
                ctrl.BackColor = normalBackColor
            End If
            If (newFlag And InputErrorFlags.Focus) <> 0 Then
                ctrl.Focus()
            End If
        End Sub

    End Module

End Namespace
