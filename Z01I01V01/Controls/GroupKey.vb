Namespace Controls

    ''' <summary>
    ''' 項目グループキー
    ''' </summary>
    ''' <remarks>検索条件の項目はすべて 1 のため、DetailSearch・Shuka も 1 とする。</remarks>
    Public Enum GroupKey As Short
        ''' <summary>グループなし</summary>
        None = 0
        ''' <summary>グループ０</summary>
        Key0 = 1
        ''' <summary>グループ１</summary>
        Key1 = 2
        ''' <summary>詳細検索条件</summary>
        DetailSearch = 1
        ''' <summary>出荷（検索条件）</summary>
        Shuka = 1
    End Enum

End Namespace
