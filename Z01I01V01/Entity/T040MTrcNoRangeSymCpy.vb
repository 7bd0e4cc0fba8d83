Namespace Entity

    ''' <summary>
    ''' 追跡番号範囲（T040MTrcNoRangeSymCpy）
    ''' </summary>
    ''' <remarks>追跡番号の範囲（TrcNumSttNum～TrcNumEndNum）ごとの署名コード（TrcNumIdentyCod）。</remarks>
    Public Class T040MTrcNoRangeSymCpy

#Region " メソッド "
        ''' <summary>
        ''' 追跡番号を含む範囲を取得します（開始番号の大きい順）。
        ''' </summary>
        ''' <param name="argTrackingNo">追跡番号</param>
        Public Shared Function FindByPrimaryKey(ByVal argTrackingNo As String) As DataTable
            ' Overlapping ranges can return several rows. The DESC order puts the range with the
            ' highest start number first, so a caller taking the first row gets that one. Nothing
            ' is searched as an empty string.
            Return Query("SELECT * FROM T040MTrcNoRangeSymCpy WHERE :trc_no BETWEEN TrcNumSttNum AND TrcNumEndNum" &
                         " ORDER BY TrcNumSttNum DESC", "trc_no", If(argTrackingNo, String.Empty).Trim)
        End Function
#End Region

    End Class

End Namespace
