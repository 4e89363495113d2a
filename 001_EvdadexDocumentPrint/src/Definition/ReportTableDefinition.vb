''' <summary>
''' 内訳書【タイトル/明細】の帳票テーブル区分（SetTableName のカテゴリ）
''' </summary>
Friend Enum SheetType
    ''' <summary>1:{0}_HEADER</summary>
    uchiwakeTitle = 1
    ''' <summary>2:{0}_DETAILS</summary>
    uchiwakeDetail = 2
End Enum

''' <summary>
''' 施工内訳の帳票テーブル区分（SetTableName のカテゴリ）と工種番号
''' </summary>
Friend Enum HeadKojiDataKbn
    ''' <summary>工種番号 1:工事</summary>
    Syokei = 1
    ''' <summary>4:{0}_FOOTERRIGHT（右側）</summary>
    Kanryo = 4
    ''' <summary>5:{0}_FOOTERLEFT（左側）</summary>
    KjSekou = 5
End Enum
