Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

Namespace Utility

    ''' <summary>
    ''' 住所検索エンジン（住所 → JIS 住所コード）との橋渡し。
    ''' 辞書は郵便番号一覧（T021PostalCodeList）の住所名称（AdrNam：都道府県・市区町村・町域）と JIS 住所コード（JisCod：11 桁）。
    ''' </summary>
    Public Class SearchJisBridge

        ''' <summary>郵便番号辞書（InitZip で読み込む）</summary>
        Private Shared m_Zip As DataTable

        ''' <summary>JIS 辞書：住所名称のある行を名称の長い順に（InitJis で作る）</summary>
        Private Shared m_Jis As List(Of DataRow)

        ''' <summary>郵便番号辞書を開く（0：正常、-1：エラー）</summary>
        Public Shared Function ShrJIS_InitZip() As Integer
            Try
                ' Any failure while loading returns -1 and leaves the previous table in place.
                m_Zip = T021PostalCodeList.SelectAll()
                Return 0
            Catch ex As Exception
                Return -1
            End Try
        End Function

        ''' <summary>JIS 辞書を開く（0：正常、-1：郵便番号辞書が開かれていない）</summary>
        Public Shared Function ShrJIS_InitJis() As Integer
            ' InitZip must have succeeded first, because the JIS list is built from the zip table.
            If m_Zip Is Nothing Then Return -1
            ' Rows with an empty name are dropped, and the rest are sorted longest name first, so
            ' the first prefix match in ShrJIS_GetJis is the longest one. For an address "ABCD",
            ' the name "ABC" wins over "AB".
            m_Jis = m_Zip.Select("AdrNam <> ''").OrderByDescending(Function(r) CStr(r("AdrNam")).Length).ToList()
            Return 0
        End Function

        ''' <summary>郵便番号辞書の読込を解除する</summary>
        Public Shared Function ShrJIS_FinZip() As Integer
            ' Only the zip table is released; m_Jis keeps its own row list, so ShrJIS_GetJis still
            ' works until ShrJIS_FinJis or ShrJIS_EndZip runs.
            m_Zip = Nothing
            Return 0
        End Function

        ''' <summary>JIS 辞書の読込を解除する</summary>
        Public Shared Function ShrJIS_FinJis() As Integer
            ' After this, ShrJIS_GetJis returns -1 until ShrJIS_InitJis runs again.
            m_Jis = Nothing
            Return 0
        End Function

        ''' <summary>住所検索エンジンを終了する</summary>
        Public Shared Function ShrJIS_EndZip() As Integer
            m_Zip = Nothing
            ' Releases both dictionaries, so ShrJIS_InitZip and then ShrJIS_InitJis must run again
            ' before lookups.
            m_Jis = Nothing
            Return 0
        End Function

        ''' <summary>
        ''' 住所から JIS 住所コード（11 桁）を求める：住所１～３を空白を除いてつなぎ、その先頭に最も長く一致する辞書の住所名称のコード。
        ''' 電話番号は使わない。
        ''' </summary>
        ''' <param name="argJis">求めた JIS コード（該当なしは空文字）</param>
        ''' <returns>0：該当あり、-1：該当なし（JIS 辞書が開かれていないときも）</returns>
        Public Shared Function ShrJIS_GetJis(ByVal argTel As String, ByVal argAdr1 As String, ByVal argAdr2 As String, _
                                             ByVal argAdr3 As String, ByRef argJis As String) As Integer
            argJis = String.Empty
            If m_Jis Is Nothing Then Return -1
            ' Half-width and full-width spaces are removed from the joined address; other
            ' whitespace stays and can block a match.
            Dim address As String = (argAdr1 & argAdr2 & argAdr3).Replace(" ", String.Empty).Replace("　", String.Empty)
            ' The comparison is ordinal, so a name matches only as the exact same characters at
            ' the start of the address.
            Dim row As DataRow = m_Jis.FirstOrDefault(Function(r) address.StartsWith(CStr(r("AdrNam")), StringComparison.Ordinal))
            If row Is Nothing Then Return -1
            ' Trimmed, because the stored code may carry padding.
            argJis = CStr(row("JisCod")).Trim
            Return 0
        End Function

    End Class

End Namespace
