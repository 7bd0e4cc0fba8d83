Imports Byd.Connection

Namespace Entity

    ''' <summary>
    ''' 会員別運賃辞書（T070MemberFarDic）
    ''' </summary>
    Public Class T070MemberFarDic

#Region " メソッド "
        ''' <summary>
        ''' ログイン中の会員・端末が追跡番号最新情報の取込オプションを持つか返します。
        ''' </summary>
        ''' <returns>True：optfix_dat_kbn が '1'</returns>
        Public Shared Function GetOptfixDatKbn() As Boolean
            ' Only the logged-in member and PC are looked up.
            Dim row As DataRow = FirstRow("SELECT optfix_dat_kbn FROM T070MemberFarDic" &
                                          " WHERE com_member_id = :com_member_id AND com_pc_id = :com_pc_id", SessionParams())
            ' A missing row gives False, and the value is trimmed before the test, so "1 " also
            ' counts as True.
            Return row IsNot Nothing AndAlso DBHelper.GetString(row("optfix_dat_kbn")).Trim = "1"
        End Function
#End Region

    End Class

End Namespace
