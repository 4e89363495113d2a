' Holds one detail row (a number, a level, Koshu text and an integer Kingaku), each exposed
' through a property over a private backing field; Number and Level keep their values in String
' fields.
Namespace Entities
Public Class GeneralCivilEngineeringDetailsEntity


    Private _koujiNbr As String = String.Empty
    ''' <summary>
    ''' Held as String although Number is Integer, and _level likewise for Level: the 0 initializer
    ''' becomes "0", and each get and set converts between text and Integer, which relies on Option
    ''' Strict being Off.
    ''' </summary>
    Private _nbr As String = 0
    Private _level As String = 0
    Private _koshu As String = String.Empty
    Private _kingaku As Integer = 0

    Public Property KoujiNumber As String
        Get
            Return Me._koujiNbr
        End Get
        Set(value As String)
            Me._koujiNbr = value
        End Set
    End Property

    Public Property Number As Integer
        Get
            Return Me._nbr
        End Get
        Set(value As Integer)
            Me._nbr = value
        End Set
    End Property

    Public Property Level As Integer
        Get
            Return Me._level
        End Get
        Set(value As Integer)
            Me._level = value
        End Set
    End Property

    Public Property Koshu As String
        Get
            Return Me._koshu
        End Get
        Set(value As String)
            Me._koshu = value
        End Set
    End Property

    Public Property Kingaku As Integer
        Get
            Return Me._kingaku
        End Get
        Set(value As Integer)
            Me._kingaku = value
        End Set
    End Property

End Class
End Namespace
