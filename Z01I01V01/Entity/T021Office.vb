Namespace Entity

    ''' <summary>
    ''' 事業所（T021Office）
    ''' </summary>
    Public Class T021Office

#Region " メソッド "
        ''' <summary>
        ''' 事業所を取得します（AllPfcCod = 県 JIS、CtyDivWadTwnVlgCod = 市区町村 JIS）。
        ''' </summary>
        ''' <param name="argCorCod">会社コード</param>
        ''' <param name="argOBsCod">事業所コード</param>
        Public Function GetT021OfficeData(ByVal argCorCod As String, ByVal argOBsCod As String) As DataTable
            Return Query("SELECT * FROM T021Office WHERE CorCod = :cor_cod AND OBsCod = :obs_cod",
                         "cor_cod", If(argCorCod, String.Empty).Trim, "obs_cod", If(argOBsCod, String.Empty).Trim)
        End Function
#End Region

    End Class

End Namespace
