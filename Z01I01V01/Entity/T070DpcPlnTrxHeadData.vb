Namespace Entity

    ''' <summary>
    ''' 送り状データのヘッダー部（運賃計算で使う項目）
    ''' </summary>
    Public Class T070DpcPlnTrxHeadData

        ''' <summary>予備項目05（'1' = 同梱）</summary>
        Public Property field_yobi05 As String = String.Empty
        ''' <summary>重量ゆうパック区分</summary>
        Public Property over_25kg_kbn As String = String.Empty
        ''' <summary>入力区分（1 依頼、3 持込、5 出荷、7 支店連携）</summary>
        Public Property input_kbn As String = String.Empty
        ''' <summary>出荷連携区分</summary>
        Public Property syuka_renkei_kbn As String = String.Empty
        ''' <summary>代引種別</summary>
        Public Property daibiki_sbt As String = String.Empty
        ''' <summary>印字No</summary>
        Public Property print_no As String = String.Empty
        ''' <summary>お届け先電話番号</summary>
        Public Property todoke_kokyaku_tel As String = String.Empty
        ''' <summary>お届け先住所１</summary>
        Public Property todoke_kokyaku_adr1 As String = String.Empty
        ''' <summary>お届け先住所２</summary>
        Public Property todoke_kokyaku_adr2 As String = String.Empty
        ''' <summary>お届け先住所３</summary>
        Public Property todoke_kokyaku_adr3 As String = String.Empty

    End Class

End Namespace
