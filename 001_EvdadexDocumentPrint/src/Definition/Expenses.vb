Namespace Definition

    ''' <summary>
    ''' 経費（諸経費算出の費目コード）
    ''' </summary>
    Friend Class Expenses

        ''' <summary>
        ''' 費目コード（CulcBaseKingaku の himokuCd）
        ''' </summary>
        Friend NotInheritable Class co
            ''' <summary>0:工事原価(直接工事費)</summary>
            Public Const ExpensesCode00 As Integer = 0
            ''' <summary>1:工事原価(間接工事費)</summary>
            Public Const ExpensesCode01 As Integer = 1
            ''' <summary>3:一般管理費等</summary>
            Public Const ExpensesCode03 As Integer = 3
            ''' <summary>5:一般管理費等（現場管理費）率</summary>
            Public Const ExpensesCode05 As Integer = 5
            ''' <summary>10:一括値引き</summary>
            Public Const ExpensesCode10 As Integer = 10
            ''' <summary>11:その他 -外注先</summary>
            Public Const ExpensesCode11 As Integer = 11
        End Class

    End Class

End Namespace
