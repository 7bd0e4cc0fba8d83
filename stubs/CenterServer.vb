' Stand-in for the center server that Z02I01V01.CenterServiceAction talks to (destination linkage, provisional
' acceptance, delivery-status inquiry). It keeps what is sent in its own tables center_* (stubs/center-server.sql) in
' the local PostgreSQL database and answers from them. The destination's issue results (center_renkei.okuriprint_ymd,
' tsuiseki_no, saki_send_ymd) and the delivery events (center_haitatsu) are written there as the destination's client
' and the postal operations would write them.
Imports Npgsql

Namespace Center

    ''' <summary>
    ''' センタサーバー（代替）
    ''' </summary>
    Public NotInheritable Class CenterServer

        Private Sub New()
        End Sub

#Region " 出荷先連携 "
        ''' <summary>
        ''' 出荷元から送り状の発行を受けます（同じ送り状の以前の発行・取消と出荷先の結果は置き換える）。
        ''' </summary>
        ''' <param name="argShipment">送り状（XML）</param>
        Public Shared Sub Issue(ByVal argMotoMemberId As String, ByVal argMotoPcId As String, ByVal argKanriNo As String,
                                ByVal argSakiMemberId As String, ByVal argSakiPcId As String, ByVal argSakiUserId As String,
                                ByVal argShipment As String)
            Execute("DELETE FROM center_renkei WHERE moto_member_id = @p0 AND moto_pc_id = @p1 AND kanri_no = @p2",
                    argMotoMemberId, argMotoPcId, argKanriNo)
            Execute("INSERT INTO center_renkei (moto_member_id, moto_pc_id, kanri_no, saki_member_id, saki_pc_id, saki_user_id," &
                    " del_kbn, shipment, moto_send_ymd) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, '0', @p6, now())",
                    argMotoMemberId, argMotoPcId, argKanriNo, argSakiMemberId, argSakiPcId, argSakiUserId, argShipment)
        End Sub

        ''' <summary>
        ''' 出荷元から発行済みの送り状の取消を受けます（発行が無いか取消済みなら何もしない）。
        ''' </summary>
        Public Shared Sub Cancel(ByVal argMotoMemberId As String, ByVal argMotoPcId As String, ByVal argKanriNo As String)
            Execute("UPDATE center_renkei SET del_kbn = '1', moto_send_ymd = now(), saki_recv_ymd = NULL" &
                    " WHERE moto_member_id = @p0 AND moto_pc_id = @p1 AND kanri_no = @p2 AND del_kbn = '0'",
                    argMotoMemberId, argMotoPcId, argKanriNo)
        End Sub

        ''' <summary>
        ''' 出荷先へ、まだ渡していない発行・取消を渡します（渡したものは受信済みにする）。
        ''' </summary>
        ''' <returns>moto_member_id, moto_pc_id, kanri_no, del_kbn, shipment</returns>
        Public Shared Function TakeRenkei(ByVal argSakiMemberId As String, ByVal argSakiPcId As String, ByVal argSakiUserId As String) As DataTable
            Return Query("UPDATE center_renkei SET saki_recv_ymd = now()" &
                         " WHERE saki_member_id = @p0 AND saki_pc_id = @p1 AND saki_user_id = @p2 AND saki_recv_ymd IS NULL" &
                         " RETURNING moto_member_id, moto_pc_id, kanri_no, del_kbn, shipment", argSakiMemberId, argSakiPcId, argSakiUserId)
        End Function

        ''' <summary>
        ''' 出荷元へ、発行中の送り状の出荷先の結果でまだ渡していないものを渡します（渡したものは受信済みにする）。
        ''' </summary>
        ''' <returns>kanri_no, okuriprint_ymd, tsuiseki_no</returns>
        Public Shared Function TakeResults(ByVal argMotoMemberId As String, ByVal argMotoPcId As String) As DataTable
            Return Query("UPDATE center_renkei SET moto_recv_ymd = now()" &
                         " WHERE moto_member_id = @p0 AND moto_pc_id = @p1 AND del_kbn = '0' AND saki_send_ymd IS NOT NULL" &
                         " AND (moto_recv_ymd IS NULL OR moto_recv_ymd < saki_send_ymd)" &
                         " RETURNING kanri_no, okuriprint_ymd, tsuiseki_no", argMotoMemberId, argMotoPcId)
        End Function
#End Region

#Region " 仮引受・配達状況 "
        ''' <summary>
        ''' 仮引受の送り状を1件受けます。
        ''' </summary>
        Public Shared Sub PutKariHikiuke(ByVal argSendKbn As String, ByVal argMemberId As String, ByVal argPcId As String,
                                         ByVal argLoginUserId As String, ByVal argProgramId As String,
                                         ByVal argKanriNo As String, ByVal argTsuisekiNo As String)
            Execute("INSERT INTO center_kari_hikiuke (send_kbn, member_id, pc_id, login_user_id, program_id, kanri_no, tsuiseki_no, send_ymd)" &
                    " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, now())",
                    argSendKbn, argMemberId, argPcId, argLoginUserId, argProgramId, argKanriNo, argTsuisekiNo)
        End Sub

        ''' <summary>
        ''' 追跡番号の最新の配達状況を返します（記録が無ければ0行）。
        ''' </summary>
        ''' <returns>LastStatusCode（4 桁）, LastHandlingDate（yyyyMMdd）</returns>
        Public Shared Function GetHaitatsuStatus(ByVal argTsuisekiNo As String) As DataTable
            Return Query("SELECT status_cd AS ""LastStatusCode"", to_char(handling_ymd, 'YYYYMMDD') AS ""LastHandlingDate""" &
                         " FROM center_haitatsu WHERE tsuiseki_no = @p0 ORDER BY handling_ymd DESC LIMIT 1", argTsuisekiNo)
        End Function
#End Region

#Region " 保管先 "
        Private Shared Sub Execute(ByVal argSql As String, ByVal ParamArray argValues() As String)
            Query(argSql, argValues)
        End Sub

        ''' <summary>
        ''' 保管先（ローカルの PostgreSQL の center_* 表）で SQL を実行し、結果を返します（値は @p0, @p1, ...）。
        ''' </summary>
        Private Shared Function Query(ByVal argSql As String, ByVal ParamArray argValues() As String) As DataTable
            Dim dt As New DataTable
            Using conn As New NpgsqlConnection(Byd.Connection.DataAccess.ConnectionString)
                conn.Open()
                Using cmd As New NpgsqlCommand(argSql, conn)
                    For i As Integer = 0 To argValues.Length - 1
                        cmd.Parameters.AddWithValue("p" & i.ToString(), If(CObj(argValues(i)), DBNull.Value))
                    Next
                    Using adapter As New NpgsqlDataAdapter(cmd)
                        adapter.Fill(dt)
                    End Using
                End Using
            End Using
            Return dt
        End Function
#End Region

    End Class

End Namespace
