Namespace Entity

    ''' <summary>
    ''' 郵便番号一覧（T021PostalCodeList）
    ''' </summary>
    Public Class T021PostalCodeList

#Region " メソッド "
        ''' <summary>
        ''' 郵便番号（ハイフンの有無は問わない）の行を取得します（BEsPrvMilBoxDiv = 事業所・私書箱区分）。
        ''' </summary>
        ''' <param name="argZip">郵便番号</param>
        Public Shared Function SelectDataFromPostalCode(ByVal argZip As String) As DataTable
            ' Hyphens are removed on both sides, so "123-4567" matches a stored "1234567" and the
            ' reverse. A Nothing argument is searched as an empty string.
            Return Query("SELECT * FROM T021PostalCodeList WHERE replace(zip, '-', '') = replace(:zip, '-', '')",
                         "zip", If(argZip, String.Empty).Trim)
        End Function

        ''' <summary>
        ''' 全行を取得します（住所検索エンジンの辞書。AdrNam = 住所名称、JisCod = JIS 住所コード 11 桁）。
        ''' </summary>
        Public Shared Function SelectAll() As DataTable
            ' coalesce makes AdrNam and JisCod come back as '' instead of DBNull; zip and
            ' BEsPrvMilBoxDiv are returned as stored.
            Return Query("SELECT zip, BEsPrvMilBoxDiv, coalesce(AdrNam, '') AS AdrNam, coalesce(JisCod, '') AS JisCod FROM T021PostalCodeList")
        End Function
#End Region

    End Class

End Namespace
