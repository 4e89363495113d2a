' Holds the text of one merged estimate entry as flat numbered properties with no methods, so
' filling and reading it are plain property assignments. Every String property starts as
' String.Empty and Indent starts at 0, so a new instance never returns Nothing from any member.
' All values, including the ratio and amount pairs, are stored as text, so their formatting is
' fixed by whatever code sets them, and arithmetic on them needs parsing first.
Namespace Entities
''' <summary>
''' The class is Public but each property is Friend, which limits access to the declaring assembly.
''' </summary>
Public Class MergerEstimateEntity
    Friend Property Title As String = String.Empty
    Friend Property Tousyo As String = String.Empty
    Friend Property KojiNo As String = String.Empty
    Friend Property KojiName As String = String.Empty
    Friend Property KojiBasho As String = String.Empty
    ''' <summary>
    ''' Title0 is an extra slot ahead of the Title1 to Title10 run, so there are eleven numbered
    ''' title values alongside the plain Title property.
    ''' </summary>
    Friend Property Title0 As String = String.Empty
    Friend Property Title1 As String = String.Empty
    Friend Property Title2 As String = String.Empty
    Friend Property Title3 As String = String.Empty
    Friend Property Title4 As String = String.Empty
    Friend Property Title5 As String = String.Empty
    Friend Property Title6 As String = String.Empty
    Friend Property Title7 As String = String.Empty
    Friend Property Title8 As String = String.Empty
    Friend Property Title9 As String = String.Empty
    Friend Property Title10 As String = String.Empty
    ''' <summary>
    ''' Area, Kousyu, AreaHosei and ImageUp each come as a run numbered 1 to 10 with no collection
    ''' or indexer behind them, so code that walks them by position has to name each property
    ''' separately, and adding an eleventh slot means adding a new property to every group.
    ''' </summary>
    Friend Property Area1 As String = String.Empty
    Friend Property Area2 As String = String.Empty
    Friend Property Area3 As String = String.Empty
    Friend Property Area4 As String = String.Empty
    Friend Property Area5 As String = String.Empty
    Friend Property Area6 As String = String.Empty
    Friend Property Area7 As String = String.Empty
    Friend Property Area8 As String = String.Empty
    Friend Property Area9 As String = String.Empty
    Friend Property Area10 As String = String.Empty
    Friend Property Kousyu1 As String = String.Empty
    Friend Property Kousyu2 As String = String.Empty
    Friend Property Kousyu3 As String = String.Empty
    Friend Property Kousyu4 As String = String.Empty
    Friend Property Kousyu5 As String = String.Empty
    Friend Property Kousyu6 As String = String.Empty
    Friend Property Kousyu7 As String = String.Empty
    Friend Property Kousyu8 As String = String.Empty
    Friend Property Kousyu9 As String = String.Empty
    Friend Property Kousyu10 As String = String.Empty
    Friend Property AreaHosei1 As String = String.Empty
    Friend Property AreaHosei2 As String = String.Empty
    Friend Property AreaHosei3 As String = String.Empty
    Friend Property AreaHosei4 As String = String.Empty
    Friend Property AreaHosei5 As String = String.Empty
    Friend Property AreaHosei6 As String = String.Empty
    Friend Property AreaHosei7 As String = String.Empty
    Friend Property AreaHosei8 As String = String.Empty
    Friend Property AreaHosei9 As String = String.Empty
    Friend Property AreaHosei10 As String = String.Empty
    Friend Property ImageUp1 As String = String.Empty
    Friend Property ImageUp2 As String = String.Empty
    Friend Property ImageUp3 As String = String.Empty
    Friend Property ImageUp4 As String = String.Empty
    Friend Property ImageUp5 As String = String.Empty
    Friend Property ImageUp6 As String = String.Empty
    Friend Property ImageUp7 As String = String.Empty
    Friend Property ImageUp8 As String = String.Empty
    Friend Property ImageUp9 As String = String.Empty
    Friend Property ImageUp10 As String = String.Empty
    ''' <summary>
    ''' Indent is the only non-String member and defaults to 0.
    ''' </summary>
    Friend Property Indent As Integer = 0
    Friend Property Himoku1 As String = String.Empty
    Friend Property Himoku2 As String = String.Empty
    ''' <summary>
    ''' Hiritsu and Kingaku alternate as eleven pairs numbered 00 to 10 with two-digit padding,
    ''' unlike the 1 to 10 runs above, so the 00 pair has no counterpart in those groups.
    ''' </summary>
    Friend Property Hiritsu00 As String = String.Empty
    Friend Property Kingaku00 As String = String.Empty
    Friend Property Hiritsu01 As String = String.Empty
    Friend Property Kingaku01 As String = String.Empty
    Friend Property Hiritsu02 As String = String.Empty
    Friend Property Kingaku02 As String = String.Empty
    Friend Property Hiritsu03 As String = String.Empty
    Friend Property Kingaku03 As String = String.Empty
    Friend Property Hiritsu04 As String = String.Empty
    Friend Property Kingaku04 As String = String.Empty
    Friend Property Hiritsu05 As String = String.Empty
    Friend Property Kingaku05 As String = String.Empty
    Friend Property Hiritsu06 As String = String.Empty
    Friend Property Kingaku06 As String = String.Empty
    Friend Property Hiritsu07 As String = String.Empty
    Friend Property Kingaku07 As String = String.Empty
    Friend Property Hiritsu08 As String = String.Empty
    Friend Property Kingaku08 As String = String.Empty
    Friend Property Hiritsu09 As String = String.Empty
    Friend Property Kingaku09 As String = String.Empty
    Friend Property Hiritsu10 As String = String.Empty
    Friend Property Kingaku10 As String = String.Empty

End Class
End Namespace
