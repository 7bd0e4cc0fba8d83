Imports Byd.Connection

Namespace Entity

    ''' <summary>
    ''' 送り状明細（内容品、T070DpcPlnTrxBDw）
    ''' </summary>
    ''' <remarks>管理番号ごとの品名行（shohin_seq 順）。</remarks>
    Public Class T070DpcPlnTrxBDw

#Region " メソッド "
        ''' <summary>
        ''' 一覧表示用に、送り状ごとの先頭の品名行（primary_key, shohin_cd, shohin_nm, shohin_suryo, tax_rate_kbn）を取得します。
        ''' </summary>
        ''' <param name="argDataAccess">データアクセス</param>
        ''' <param name="argCondition">" AND ..." で始まる検索条件（ヘッダー①～③の列）</param>
        Public Shared Function GetT070DpcPlnTrxBDwData_Disp(ByVal argDataAccess As DataAccess, ByVal argCondition As String) As DataTable
            ' Only the first five keys (member, PC, group, user, kanri_no) are used, leaving out
            ' meisai_no and meisai_eda_no, so item rows are matched to a shipment as a whole
            ' rather than to one detail line of it.
            Dim keys() As String = T070DpcPlnTrxHer.KEYS.Take(5).ToArray
            ' The correlated subquery keeps only the item with the lowest shohin_seq for the
            ' shipment, so each header row joins at most one item row, and header rows with no
            ' item drop out because of the INNER JOIN; argCondition is appended after WHERE 1=1
            ' and must start with " AND".
            Return QueryWith(argDataAccess,
                "SELECT " & T070DpcPlnTrxHer.PrimaryKeyColumn() & ", T070DpcPlnTrxBDw.shohin_cd, T070DpcPlnTrxBDw.shohin_nm," &
                " T070DpcPlnTrxBDw.shohin_suryo, T070DpcPlnTrxBDw.tax_rate_kbn FROM (" & T070DpcPlnTrxHer.HeaderJoin() & ")" &
                " INNER JOIN T070DpcPlnTrxBDw ON (" & T070DpcPlnTrxHer.JoinKeys("T070DpcPlnTrxHer_1", "T070DpcPlnTrxBDw", keys) &
                " AND T070DpcPlnTrxBDw.shohin_seq = (SELECT min(b.shohin_seq) FROM T070DpcPlnTrxBDw b WHERE " &
                T070DpcPlnTrxHer.JoinKeys("T070DpcPlnTrxHer_1", "b", keys) & "))" &
                " WHERE 1=1 " & argCondition)
        End Function
#End Region

    End Class

End Namespace
