Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

Namespace Biz

    ''' <summary>
    ''' 業務共通処理：運賃計算に使う会員の料金引当を求める。
    ''' 引当はログイン中の会員・端末・利用者の利用者辞書（T070MemberLinDic）から運賃商品辞書（T070MemberFarPdtDic、
    ''' 同じ運賃元コード）と運賃辞書（T070MemberFarDic）をたどり、本日が両辞書の適用期間内のものとする。
    ''' </summary>
    Public Class BizCommonEx

        ''' <summary>取得の種類</summary>
        Public Enum GETKIND
            ''' <summary>運賃計算</summary>
            UNCHIN = 0
        End Enum

#Region " ++++ 代引区分・料金引当 ++++ "
        ''' <summary>
        ''' 依頼・持込データの料金引当を求める
        ''' </summary>
        ''' <param name="argRow">引当の行（kamotsu_shohin_cd）</param>
        ''' <param name="argSitenrenkei">引当（fpd_shinnsei098、fpd_ent_cod、fpd_bes_cod、fpd_dep001_cod、fpd_dep002_cod、fd_LbrCorCod、fd_LbrOBsCod）</param>
        ''' <param name="argDaibiki">会員の代引区分（"1" または "2"）</param>
        ''' <returns>True：引当あり、False：引当なし</returns>
        Public Function GetDaibikiKbnStandard(ByVal argData As T070DpcPlnTrxData, ByRef argRow As DataRow, ByRef argSitenrenkei As DataTable, _
                                              ByRef argDaibiki As String, ByVal argKind As GETKIND) As Boolean
            ' The inner join keeps only fare-product rows with the same member, PC and far_mot_cd
            ' as the user row, and the date test applies to those two tables only. The fare
            ' dictionary is left-joined on member and PC alone, so the fd_ columns are DBNull when
            ' it has no row. The named parameters other than :today come from SessionParams.
            argSitenrenkei = Query("SELECT fpd.kamotsu_shohin_cd, fpd.daibiki_kbn, fpd.shinnsei098 AS fpd_shinnsei098, fpd.ent_cod AS fpd_ent_cod," &
                                   " fpd.bes_cod AS fpd_bes_cod, fpd.dep001_cod AS fpd_dep001_cod, fpd.dep002_cod AS fpd_dep002_cod," &
                                   " fd.LbrCorCod AS fd_LbrCorCod, fd.LbrOBsCod AS fd_LbrOBsCod" &
                                   " FROM (T070MemberLinDic lin INNER JOIN T070MemberFarPdtDic fpd ON fpd.com_member_id = lin.com_member_id" &
                                   " AND fpd.com_pc_id = lin.com_pc_id AND fpd.far_mot_cd = lin.far_mot_cd)" &
                                   " LEFT JOIN T070MemberFarDic fd ON fd.com_member_id = lin.com_member_id AND fd.com_pc_id = lin.com_pc_id" &
                                   " WHERE lin.com_member_id = :com_member_id AND lin.com_pc_id = :com_pc_id AND lin.login_user_id = :login_user_id" &
                                   " AND :today BETWEEN lin.apl_stt_ymd AND lin.apl_tmt_ymd AND :today BETWEEN fpd.apl_stt_ymd AND fpd.apl_tmt_ymd",
                                   SessionParams("today", TodayNumber()))
            ' On no match the ByRef outputs are cleared, but argSitenrenkei still holds the empty
            ' table rather than Nothing.
            If argSitenrenkei.Rows.Count = 0 Then
                argRow = Nothing
                argDaibiki = String.Empty
                Return False
            End If
            ' When the joins return several rows, only the first is used; the query has no ORDER
            ' BY, so the SQL does not fix which row that is.
            argRow = argSitenrenkei.Rows(0)
            ' The code is trimmed, so a padded "1 " compares equal to "1".
            argDaibiki = Byd.Connection.DBHelper.GetString(argRow("daibiki_kbn")).Trim
            Return True
        End Function

        ''' <summary>
        ''' 出荷データの料金引当を求める（依頼・持込と同じ引当）
        ''' </summary>
        ''' <returns>True：引当あり、False：引当なし</returns>
        Public Function GetDaibikiKbnSyukka(ByVal argData As T070DpcPlnTrxData, ByRef argRow As DataRow, ByRef argSitenrenkei As DataTable, _
                                            ByRef argDaibiki As String, ByVal argKind As GETKIND) As Boolean
            ' Shipping data uses exactly the same lookup, with every argument passed through
            ' unchanged.
            Return GetDaibikiKbnStandard(argData, argRow, argSitenrenkei, argDaibiki, argKind)
        End Function

        ''' <summary>
        ''' 支店連携（直接）データの料金引当と支店情報（会員別支店・営業所連携辞書の ent_cod、bes_cod、dep001_cod、dep002_cod、
        ''' shop_cop_cd、shop_cd）を求める
        ''' </summary>
        ''' <returns>True：引当あり、False：引当なし</returns>
        Public Function GetDaibikiKbnShitenCyokusetsu(ByVal argData As T070DpcPlnTrxData, ByRef argRow As DataRow, ByRef argSitenrenkei As DataTable, _
                                                      ByRef argShitenData As DataTable, ByRef argDaibiki As String, ByVal argKind As GETKIND) As Boolean
            ' The branch rows are read first and independently of the rate lookup, so
            ' argShitenData is filled even when the method returns False. Every row for the
            ' logged-in member, PC and user is kept.
            argShitenData = Query("SELECT * FROM T070MemberBchShpLnkageDic WHERE com_member_id = :com_member_id AND com_pc_id = :com_pc_id" &
                                  " AND login_user_id = :login_user_id", SessionParams())
            Return GetDaibikiKbnStandard(argData, argRow, argSitenrenkei, argDaibiki, argKind)
        End Function

        ''' <summary>
        ''' 物生システム連携（全国）データの料金引当と支店情報、担当の会社・事業所（運賃辞書の LbrCorCod、LbrOBsCod を
        ''' InChrgCorCod、InChrgOBsCod として）を求める
        ''' </summary>
        ''' <returns>True：引当あり、False：引当なし</returns>
        Public Function GetDaibikiKbnZenkoku(ByVal argData As T070DpcPlnTrxData, ByRef argRow As DataRow, ByRef argSitenrenkei As DataTable, _
                                             ByRef argShitenData As DataTable, ByRef argData2 As DataTable, ByRef argDaibiki As String, _
                                             ByVal argKind As GETKIND) As Boolean
            ' argData2 is read with no date filter. The call below then runs the branch query and
            ' the rate query, so one Zenkoku call runs three queries in that order and fills all
            ' of its output tables.
            argData2 = Query("SELECT LbrCorCod AS InChrgCorCod, LbrOBsCod AS InChrgOBsCod FROM T070MemberFarDic" &
                             " WHERE com_member_id = :com_member_id AND com_pc_id = :com_pc_id", SessionParams())
            Return GetDaibikiKbnShitenCyokusetsu(argData, argRow, argSitenrenkei, argShitenData, argDaibiki, argKind)
        End Function
#End Region

    End Class

End Namespace
