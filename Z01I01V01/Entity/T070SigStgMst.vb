Namespace Entity

    ''' <summary>
    ''' システム設定マスタ（T070SigStgMst）
    ''' </summary>
    ''' <remarks>種別（sig_kbn）ごとのコードと定数。34: 配達状況、65: 厚さ区分、67: 追跡照会 URL、70: 監視間隔。</remarks>
    Public Class T070SigStgMst

        ''' <summary>
        ''' システム設定マスタの一覧（code_no, constant01～03）
        ''' </summary>
        Public Class T070SigStgMstDataTable
            Inherits DataTable
        End Class

#Region " メソッド "
        ''' <summary>
        ''' 種別のコード一覧をコード順で取得します。
        ''' </summary>
        ''' <param name="argKbn">種別</param>
        Public Shared Function GetCodeList(ByVal argKbn As String) As T070SigStgMstDataTable
            Dim dt As New T070SigStgMstDataTable
            dt.Merge(Query("SELECT code_no, constant01, constant02, constant03 FROM T070SigStgMst" &
                           " WHERE sig_kbn = :sig_kbn ORDER BY code_no", "sig_kbn", argKbn))
            Return dt
        End Function

        ''' <summary>
        ''' 種別とコードで1行取得します（無ければ Nothing）。
        ''' </summary>
        ''' <param name="argKbn">種別</param>
        ''' <param name="argCode">コード</param>
        Public Shared Function FindByPrimaryKey(ByVal argKbn As String, ByVal argCode As String) As DataRow
            Return FirstRow("SELECT * FROM T070SigStgMst WHERE sig_kbn = :sig_kbn AND code_no = :code_no",
                            "sig_kbn", argKbn, "code_no", argCode)
        End Function
#End Region

    End Class

End Namespace
