Namespace Entity

    ''' <summary>
    ''' 会員別支店・営業所連携辞書（T070MemberBchShpLnkageDic）
    ''' </summary>
    Public Class T070MemberBchShpLnkageDic

#Region " メソッド "
        ''' <summary>
        ''' ログイン中の会員・端末の連携先を取得します。
        ''' </summary>
        Public Function GetT070MemberBchShpLnkageDicData() As DataTable
            ' Every column is returned for all rows matching the logged-in member and PC, so more
            ' than one link can come back.
            Return Query("SELECT * FROM T070MemberBchShpLnkageDic WHERE com_member_id = :com_member_id AND com_pc_id = :com_pc_id",
                         SessionParams())
        End Function
#End Region

    End Class

End Namespace
