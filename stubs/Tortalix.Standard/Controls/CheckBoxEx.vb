' Stand-in for the maker's framework Tortalix.Standard (not the real library): CheckBoxEx.
Imports Tortalix.Standard.Controls.Definition

Namespace Tortalix.Standard.Controls

    ''' <summary>
    ''' Check box bound to a data column by FieldName. Boxes that share a GroupName with
    ''' GroupRequired set form a group of which CheckRequired wants one checked. ReadOnly
    ''' keeps the user from changing it; ClearInputItems unchecks it when ClearTargetFlag is set.
    ''' </summary>
    Public Class CheckBoxEx
        Inherits CheckBox

        Public Enum CheckBoxImageStyles
            Flat
        End Enum

        Public Enum CheckMarkColors
            Blue
        End Enum

        ''' <summary>Column name that DisplayData copies into Checked.</summary>
        Public Property FieldName As String = String.Empty

        ''' <summary>Name of the item in messages.</summary>
        Public Property CallName As String = String.Empty

        ''' <summary>Name of the group of boxes that CheckRequired checks together.</summary>
        Public Property GroupName As String = String.Empty

        ''' <summary>One box of the group must be checked.</summary>
        Public Property GroupRequired As Boolean

        Public Property RequiredType As RequiredTypes

        ''' <summary>ClearInputItems unchecks the box (unless ClearType keeps the value).</summary>
        Public Property ClearTargetFlag As Boolean

        Public Property ClearType As ClearTypes = ClearTypes.Clear

        ''' <summary>Set by the designers; a plain CheckBox has no AutoValidate.</summary>
        Public Property AutoValidate As System.Windows.Forms.AutoValidate = System.Windows.Forms.AutoValidate.Inherit

        Public Property CheckBoxImageStyle As CheckBoxImageStyles

        Public Property CheckColor As CheckMarkColors

        ''' <summary>The user cannot change the box; code still can.</summary>
        Public Property [ReadOnly] As Boolean
            Get
                Return Not AutoCheck
            End Get
            Set(value As Boolean)
                AutoCheck = Not value
            End Set
        End Property

        ''' <summary>Called by ClearInputItems.</summary>
        Public Sub ClearValue()
            If ClearTargetFlag AndAlso ClearType <> ClearTypes.NoneCrear Then Checked = False
        End Sub

    End Class

End Namespace
