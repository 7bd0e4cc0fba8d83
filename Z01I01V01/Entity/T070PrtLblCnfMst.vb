Namespace Entity

    ''' <summary>
    ''' 送り状ラベル設定マスタ（T070PrtLblCnfMst、名称は T070DefLdgShtMst）
    ''' </summary>
    ''' <remarks>印字No（comprint_no）ごとの設定。今日が RcdAplSttYmd～RcdAplTmtYmd（yyyyMMdd）の行が有効。</remarks>
    Public Class T070PrtLblCnfMst

#Region " メソッド "
        ''' <summary>
        ''' 窓口（コンビニ印刷）用の印字No一覧（comprint_no, report_type_nm）を取得します。
        ''' </summary>
        Public Shared Function SelectPrintNoDropDownItemsConvenience() As DataTable
            ' Only rows with use_kbn '1' that are valid today are listed, one entry per print
            ' number.
            Return SelectPrintNo("label.use_kbn = '1'")
        End Function

        ''' <summary>
        ''' 出荷画面用の印字No一覧を取得します。
        ''' </summary>
        Public Shared Function SelectPrintNoDropDownItemsShuka() As DataTable
            ' Uses the same condition as the convenience list, narrowed further to rows that also
            ' have syuka_kbn '1'.
            Return SelectPrintNo("label.use_kbn = '1' AND label.syuka_kbn = '1'")
        End Function

        ''' <summary>
        ''' 支店連携用の印字No一覧を取得します。
        ''' </summary>
        Public Shared Function SelectPrintNoDropDownItemsShitenRenkei() As DataTable
            ' Selects only the single fixed print number, and only while one of its rows is valid
            ' today.
            Return SelectPrintNo("label.comprint_no = 'SHITENRENKEI'")
        End Function

        ''' <summary>
        ''' 印字Noの今日有効な設定を取得します。
        ''' </summary>
        ''' <param name="argData">送り状データ（未使用）</param>
        ''' <param name="argPrintNo">印字No</param>
        Public Shared Function GetPrintNoData(ByVal argData As T070DpcPlnTrxData, ByVal argPrintNo As String) As DataTable
            ' Nothing becomes an empty string and surrounding spaces are trimmed, so " A01 "
            ' matches "A01". Today is passed as a string for the comparison with RcdAplSttYmd and
            ' RcdAplTmtYmd. Rows come back in comprint_eda_no order.
            Return Query("SELECT * FROM T070PrtLblCnfMst WHERE comprint_no = :comprint_no" &
                         " AND :today BETWEEN RcdAplSttYmd AND RcdAplTmtYmd ORDER BY comprint_eda_no",
                         "comprint_no", If(argPrintNo, String.Empty).Trim, "today", TodayNumber().ToString)
        End Function

        ''' <summary>
        ''' 印字Noの今日有効な設定の先頭行（convenience_uketori_kbn など）を取得します（無ければ Nothing）。
        ''' </summary>
        ''' <param name="argPrintNo">印字No</param>
        Public Shared Function GetPrtLblCnfConvenienceList(ByVal argPrintNo As String) As DataRow
            ' The form data is not needed here, so Nothing is passed.
            Dim dt As DataTable = GetPrintNoData(Nothing, argPrintNo)
            ' Returns Nothing when no row for the print number is valid today.
            If dt.Rows.Count = 0 Then Return Nothing
            ' Because of the ORDER BY in GetPrintNoData, the first row is the one with the lowest
            ' comprint_eda_no.
            Return dt.Rows(0)
        End Function
#End Region

#Region " Private処理 "
        ''' <summary>
        ''' argCondition is appended after AND as SQL text. It must be a boolean expression that
        ''' refers to the alias label.
        ''' </summary>
        Private Shared Function SelectPrintNo(ByVal argCondition As String) As DataTable
            ' The LEFT JOIN keeps print numbers that have no name row, and their report_type_nm is
            ' then null. GROUP BY folds several branch rows into one entry, and max picks one name
            ' when several join.
            Return Query("SELECT rtrim(label.comprint_no) AS comprint_no, max(rep.report_type_nm) AS report_type_nm" &
                         " FROM T070PrtLblCnfMst label LEFT JOIN T070DefLdgShtMst rep ON (label.comprint_no = rep.comprint_no)" &
                         " WHERE :today BETWEEN label.RcdAplSttYmd AND label.RcdAplTmtYmd AND " & argCondition &
                         " GROUP BY label.comprint_no ORDER BY label.comprint_no", "today", TodayNumber().ToString)
        End Function
#End Region

    End Class

End Namespace
