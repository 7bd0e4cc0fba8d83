Namespace Entity

    ''' <summary>
    ''' コードマスタ（T070CodMst）
    ''' </summary>
    ''' <remarks>コード区分名（日本語、例: 敬称区分）ごとのコード・名称・略称・並び順。del_kbn '1' は使わないコード。</remarks>
    Public Class T070CodMst

        ''' <summary>
        ''' Each method appends its own condition or ORDER BY after this shared clause, starting
        ''' with a space.
        ''' </summary>
        Private Const SELECT_CODE As String = "SELECT * FROM T070CodMst WHERE code_kbn_nm = :code_kbn_nm"

#Region " メソッド "
        ''' <summary>
        ''' 使用中のコードをコード順で取得します。
        ''' </summary>
        ''' <param name="argCodeName">コード区分名</param>
        Public Shared Function GetCodeList(ByVal argCodeName As String) As DataTable
            ' Only rows with del_kbn exactly '0' are kept, so any other value, not just '1', is
            ' excluded.
            Return Query(SELECT_CODE & " AND del_kbn = '0' ORDER BY code_no", "code_kbn_nm", argCodeName)
        End Function

        ''' <summary>
        ''' 使わないコードも含めてコード順で取得します。
        ''' </summary>
        ''' <param name="argCodeName">コード区分名</param>
        Public Shared Function GetCodeListAll(ByVal argCodeName As String) As DataTable
            ' Rows with del_kbn '1' are included, still ordered by code.
            Return Query(SELECT_CODE & " ORDER BY code_no", "code_kbn_nm", argCodeName)
        End Function

        ''' <summary>
        ''' 使用中のコードを並び順で取得します。
        ''' </summary>
        ''' <param name="argCodeName">コード区分名</param>
        Public Shared Function GetCodeListSort(ByVal argCodeName As String) As DataTable
            ' code_no breaks ties, so codes sharing a sort_no still come back in a fixed order.
            Return Query(SELECT_CODE & " AND del_kbn = '0' ORDER BY sort_no, code_no", "code_kbn_nm", argCodeName)
        End Function

        ''' <summary>
        ''' コード区分名とコードで1行取得します（無ければ Nothing）。
        ''' </summary>
        ''' <param name="argCodeName">コード区分名</param>
        ''' <param name="argCodeNo">コード</param>
        Public Shared Function FindByPrimaryKey(ByVal argCodeName As String, ByVal argCodeNo As String) As DataRow
            ' There is no del_kbn filter, so a retired code still resolves. Only the code is
            ' trimmed, and Nothing becomes ""; the class name is used as given.
            Return FirstRow(SELECT_CODE & " AND code_no = :code_no",
                            "code_kbn_nm", argCodeName, "code_no", If(argCodeNo, String.Empty).Trim)
        End Function
#End Region

    End Class

End Namespace
