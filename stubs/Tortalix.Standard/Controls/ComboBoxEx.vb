' Stand-in for the maker's framework Tortalix.Standard (not the real library): ComboBoxEx.
Imports Tortalix.Standard.Controls.Definition

Namespace Tortalix.Standard.Controls

    ''' <summary>
    ''' Combo box whose list is filled by SetListItems with ComboListItem entries (value and text);
    ''' SelectedValue reads and selects by the entry's value, SelectedItem shows as its text.
    ''' </summary>
    Public Class ComboBoxEx
        Inherits ComboBox

        ''' <summary>One entry of the list: the value behind it and the text shown.</summary>
        Public Class ComboListItem
            Public Sub New(value As Object, text As String)
                Me.Value = value
                Me.Text = text
            End Sub

            Public Property Value As Object
            Public Property Text As String

            Public Overrides Function ToString() As String
                Return Text
            End Function
        End Class

        Private _inputErrorFlag As InputErrorFlags = InputErrorFlags.None
        Private _normalBackColor As Color

        ''' <summary>Column name that DisplayData selects by.</summary>
        Public Property FieldName As String = String.Empty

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

        ''' <summary>
        ''' Value of the selected ComboListItem (Nothing when none is selected). Setting it selects
        ''' the first entry whose value reads the same as text ("2" finds the entry of 2), or none.
        ''' </summary>
        Public Shadows Property SelectedValue As Object
            Get
                Dim item As ComboListItem = TryCast(SelectedItem, ComboListItem)
                If item IsNot Nothing Then Return item.Value
                Return MyBase.SelectedValue
            End Get
            Set(value As Object)
                Dim wanted As String = If(value Is Nothing OrElse IsDBNull(value), Nothing, value.ToString())
                For index As Integer = 0 To Items.Count - 1
                    Dim item As ComboListItem = TryCast(Items(index), ComboListItem)
                    If item IsNot Nothing AndAlso wanted IsNot Nothing AndAlso
                            String.Equals(If(item.Value Is Nothing, Nothing, item.Value.ToString()), wanted) Then
                        SelectedIndex = index
                        Return
                    End If
                Next
                SelectedIndex = -1
            End Set
        End Property

        ''' <summary>Empties the list.</summary>
        Public Sub ClearItems()
            Items.Clear()
        End Sub

        ''' <summary>Fills the list with the given entries (ComboListItem at the callers) and selects the first.</summary>
        Public Sub SetListItems(Of T)(listItems As T())
            BeginUpdate()
            Try
                Items.Clear()
                If listItems IsNot Nothing Then
                    For Each item As T In listItems
                        Items.Add(item)
                    Next
                End If
            Finally
                EndUpdate()
            End Try
            If Items.Count > 0 Then SelectedIndex = 0
        End Sub

        ''' <summary>Fills the list from the rows of data (valueMember, displayMember), with a blank first entry when insertBlank.</summary>
        Public Sub SetListItems(data As DataTable, valueMember As String, displayMember As String, insertBlank As Boolean)
            Dim list As New List(Of ComboListItem)
            If insertBlank Then list.Add(New ComboListItem(String.Empty, String.Empty))
            list.AddRange(RowItems(data, valueMember, displayMember))
            SetListItems(list.ToArray())
        End Sub

        ''' <summary>Fills the list from the rows of data, after a first entry (firstValue, firstDisplay).</summary>
        Public Sub SetListItems(data As DataTable, valueMember As String, displayMember As String, firstValue As String, firstDisplay As String)
            Dim list As New List(Of ComboListItem)
            list.Add(New ComboListItem(firstValue, firstDisplay))
            list.AddRange(RowItems(data, valueMember, displayMember))
            SetListItems(list.ToArray())
        End Sub

        Private Shared Function RowItems(data As DataTable, valueMember As String, displayMember As String) As List(Of ComboListItem)
            Dim list As New List(Of ComboListItem)
            If data Is Nothing Then Return list
            For Each row As DataRow In data.Rows
                Dim display As Object = row(displayMember)
                list.Add(New ComboListItem(row(valueMember), If(IsDBNull(display), String.Empty, display.ToString())))
            Next
            Return list
        End Function

    End Class

End Namespace
