' Stand-in for the maker's framework Tortalix.Standard (not the real library): the enums of the Ex controls.
' The forms name the same setting under different names from form to form (the same boxes are
' "NoneCrear" in C0210, CType(1, ClearTypes) in C0270; "Number" in C0240, "Percent" in C0230), so
' several names here share one value.
Namespace Tortalix.Standard.Controls.Definition

    ''' <summary>What ClearInputItems does with a control.</summary>
    Public Enum ClearTypes
        ''' <summary>Default: a TextBoxEx gets its DefaultValue back, a CheckBoxEx is unchecked.</summary>
        Clear = 0
        All = Clear
        BlankFill = Clear
        CommaOnly = Clear
        [Decimal] = Clear
        DefaultValue = Clear
        Empty = Clear
        Number = Clear
        OnDispose = Clear
        ValueZero = Clear
        Ymd = Clear
        Zero = Clear
        ''' <summary>The control keeps its value.</summary>
        NoneCrear = 1
        None = NoneCrear
        UnClear = NoneCrear
    End Enum

    ''' <summary>Marks a control that failed an input check.</summary>
    <Flags()>
    Public Enum InputErrorFlags
        None = 0
        ''' <summary>The control is shown in the error colour.</summary>
        [Error] = 1
        Err = [Error]
        Mark = [Error]
        Display = [Error]
        InputError = [Error]
        Mandatory = [Error]
        Numeric_CheckError = [Error]
        LessThanMinimum = [Error]
        ''' <summary>The control takes the focus.</summary>
        Focus = 2
    End Enum

    ''' <summary>How a CheckBoxEx of a required group counts.</summary>
    Public Enum RequiredTypes
        ''' <summary>The group is satisfied when any of its boxes is checked.</summary>
        IfGroupChecked = 1
    End Enum

End Namespace
