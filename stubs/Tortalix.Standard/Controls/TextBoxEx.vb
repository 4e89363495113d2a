' Stand-in for the maker's framework Tortalix.Standard (not the real library): TextBoxEx.
Imports System.Globalization
Imports Tortalix.Standard.Controls.Definition

Namespace Tortalix.Standard.Controls

    ''' <summary>
    ''' Input box bound to a data column by FieldName. ClearInputItems puts DefaultValue back
    ''' (see ClearValue); CheckRequired reports a Required box left empty under CallName;
    ''' InputErrorFlag marks the box. A ThousandSegregation box shows its number as 1,234 once
    ''' the user leaves it.
    ''' </summary>
    Public Class TextBoxEx
        Inherits TextBox

        ''' <summary>Kind of characters the box is meant for (set by the designers; not enforced).</summary>
        Public Enum InputCharacterTypes
            None = 0
            [Decimal]
            DecimalNumberCharacter
            Full
            Half
            HalfAlphanumeric
            HalfByteNumber
            Net
            Num
            Number
            NumberCharacter
            NumberComma
            NumberHyphen
            NumberOnly
            Numeric
            NumericComma
            NumericOnly
            NumericSign
            ZenkakuNumber
        End Enum

        ''' <summary>Kind of value the box holds.</summary>
        Public Enum TextValueTypes
            None = 0
            IntegerDot
            Number
            Numbers
            Numeric
            Percent
            ''' <summary>A number shown with thousands separators (1,234).</summary>
            ThousandSegregation
            VariableLength
            Zero
        End Enum

        Private _inputErrorFlag As InputErrorFlags = InputErrorFlags.None
        Private _normalBackColor As Color
        Private _callName As String = String.Empty

        ''' <summary>Column name that DisplayData copies into the box.</summary>
        Public Property FieldName As String = String.Empty

        ''' <summary>CheckRequired reports the box when it is left empty.</summary>
        Public Property Required As Boolean

        ''' <summary>Text that ClearInputItems puts back.</summary>
        Public Property DefaultValue As String = String.Empty

        Public Property IntegerPartDigits As Integer

        ''' <summary>Decimal places shown by a ThousandSegregation box.</summary>
        Public Property DecimalPlacesDigits As Integer

        Public Property MinusSign As Boolean

        Public Property InputCharacterType As InputCharacterTypes = InputCharacterTypes.None

        Public Property TextValueType As TextValueTypes = TextValueTypes.None

        Public Property ClearType As ClearTypes = ClearTypes.Clear

        ''' <summary>Name of the label whose text names this box in messages.</summary>
        Public Property CallNameLinkingLabel As String = String.Empty

        ''' <summary>
        ''' Name of the item in messages: the one set, else the text of the CallNameLinkingLabel
        ''' label on the same form, else the control's Name.
        ''' </summary>
        Public Property CallName As String
            Get
                If Not String.IsNullOrEmpty(_callName) Then Return _callName
                Dim label As String = LinkedLabelText(Me, CallNameLinkingLabel)
                If label IsNot Nothing Then Return label
                Return Name
            End Get
            Set(value As String)
                _callName = value
            End Set
        End Property

        ''' <summary>Setting a flag other than None marks the box (error colour, focus); None takes the mark off.</summary>
        Public Property InputErrorFlag As InputErrorFlags
            Get
                Return _inputErrorFlag
            End Get
            Set(value As InputErrorFlags)
                InputErrorMarker.Apply(Me, _inputErrorFlag, value, _normalBackColor)
                _inputErrorFlag = value
            End Set
        End Property

        ''' <summary>Called by ClearInputItems: the box gets DefaultValue back unless its ClearType keeps the value.</summary>
        Public Sub ClearValue()
            If ClearType = ClearTypes.NoneCrear Then Return
            Text = If(DefaultValue, String.Empty)
        End Sub

        Protected Overrides Sub OnLeave(e As EventArgs)
            If TextValueType = TextValueTypes.ThousandSegregation Then
                Dim number As Decimal
                If Decimal.TryParse(Text, NumberStyles.Number, CultureInfo.CurrentCulture, number) Then
                    Dim places As Integer = Math.Max(DecimalPlacesDigits, 0)
                    Text = number.ToString(If(places = 0, "#,0", "#,0." & New String("0"c, places)), CultureInfo.CurrentCulture)
                End If
            End If
            MyBase.OnLeave(e)
        End Sub

        ''' <summary>Text of the label named labelName on the control's form, or Nothing.</summary>
        Friend Shared Function LinkedLabelText(ctrl As Control, labelName As String) As String
            If String.IsNullOrEmpty(labelName) Then Return Nothing
            Dim owner As Control = ctrl.FindForm()
            If owner Is Nothing Then owner = ctrl.Parent
            If owner Is Nothing Then Return Nothing
            Dim found As Control() = owner.Controls.Find(labelName, True)
            If found.Length = 0 Then Return Nothing
            Return found(0).Text
        End Function

    End Class

End Namespace
