Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Entity

    ''' <summary>
    ''' 排他制御（T070XclCtl）
    ''' </summary>
    ''' <remarks>
    ''' プログラムID・処理区分ごとに、ロック中のキー範囲（key_from～key_to、文字列比較）と保持者（端末・利用者）を持つ。
    ''' 同じプログラムID・処理区分で範囲が重なるロックは、誰のものでも拒否する。
    ''' </remarks>
    Public Class T070XclCtl

        ''' <summary>同じプログラムID・処理区分で範囲が重なる行の条件</summary>
        Private Const OVERLAP As String = "pg_id = :pg_id AND lock_kbn = :lock_kbn AND key_from <= :key_to AND key_to >= :key_from"

        ''' <summary>この実行（プロセス）が取ったロック（プログラムID・処理区分・開始キー）</summary>
        Private Shared ReadOnly m_Held As New List(Of String())

#Region " メソッド "
        ''' <summary>
        ''' キー範囲をロックします。
        ''' </summary>
        ''' <param name="argProgramId">プログラムID</param>
        ''' <param name="argLockKbn">処理区分</param>
        ''' <param name="argMode">ロック種別</param>
        ''' <param name="argKeyFrom">キー範囲（開始）</param>
        ''' <param name="argKeyTo">キー範囲（終了）</param>
        ''' <param name="argMessage">ロックできなかったときのメッセージ（保持者を含む）</param>
        ''' <returns>True：ロックした、False：他のロックと重なる／エラー</returns>
        Public Shared Function LockRec(ByVal argProgramId As String, ByVal argLockKbn As String, ByVal argMode As String,
                                       ByVal argKeyFrom As String, ByVal argKeyTo As String, ByRef argMessage As String) As Boolean
            ' Cleared first so that a successful lock returns an empty message.
            argMessage = String.Empty
            Try
                Using da As DataAccess = DataAccess.GetInstance
                    ' The same array feeds both the insert and the holder query. The pairs for
                    ' lock_mode, machine_id and login_user_id are not referenced by OVERLAP.
                    Dim params() As Object = {"pg_id", argProgramId, "lock_kbn", argLockKbn, "lock_mode", argMode,
                                              "key_from", argKeyFrom, "key_to", argKeyTo,
                                              "machine_id", SystemContext.MachineId, "login_user_id", SystemContext.LoginUserID}
                    ' The overlap check and the insert are one statement, and zero inserted rows
                    ' means a conflicting lock exists. For example, with "A100"–"A199" held, a
                    ' request for "A150"–"A300" is refused, because "A100" <= "A300" and "A199" >=
                    ' "A150". A request for "A200"–"A300" succeeds, because "A199" >= "A200" is
                    ' false.
                    If Execute(da, "INSERT INTO T070XclCtl (pg_id, lock_kbn, lock_mode, key_from, key_to, machine_id, login_user_id, lock_ymd)" &
                               " SELECT :pg_id, :lock_kbn, :lock_mode, :key_from, :key_to, :machine_id, :login_user_id, CURRENT_TIMESTAMP" &
                               " WHERE NOT EXISTS (SELECT 1 FROM T070XclCtl WHERE " & OVERLAP & ")", params) > 0 Then
                        ' Records key_from so UnLockRec can later delete exactly this row.
                        m_Held.Add({argProgramId, argLockKbn, argKeyFrom})
                        Return True
                    End If
                    ' Ordering by lock_ymd puts the earliest conflicting lock first. The result
                    ' can be empty if that lock disappeared after the failed insert.
                    Dim holder As DataTable = QueryWith(da, "SELECT machine_id, login_user_id FROM T070XclCtl WHERE " & OVERLAP &
                                                        " ORDER BY lock_ymd", params)
                    ' When no holder row is found, only this base text is returned.
                    argMessage = "他の利用者が処理中のため、処理できません。"
                    If holder.Rows.Count > 0 Then
                        ' The holder's user ID and machine ID are trimmed before being placed in
                        ' the message.
                        argMessage &= String.Format("（利用者ID：{0}　端末：{1}）", DBHelper.GetString(holder.Rows(0)("login_user_id")).Trim,
                                                    DBHelper.GetString(holder.Rows(0)("machine_id")).Trim)
                    End If
                    Return False
                End Using
            Catch ex As Exception
                ' Any exception, including one from the connection, comes back as its message with
                ' False rather than being thrown.
                argMessage = ex.Message
                Return False
            End Try
        End Function

        ''' <summary>
        ''' この実行が取ったロック（プログラムID・処理区分）を解除します。ほかの実行のロックは残します。
        ''' </summary>
        ''' <param name="argProgramId">プログラムID</param>
        ''' <param name="argLockKbn">処理区分</param>
        ''' <param name="argMessage">エラー時のメッセージ</param>
        ''' <returns>True：解除した（ロックが無い場合も含む）</returns>
        Public Shared Function UnLockRec(ByVal argProgramId As String, ByVal argLockKbn As String, ByRef argMessage As String) As Boolean
            ' Cleared so that success returns an empty message.
            argMessage = String.Empty
            Try
                Using da As DataAccess = DataAccess.GetInstance
                    ' ToList takes a snapshot, so entries can be removed from m_Held inside the
                    ' loop. Only locks this process recorded are deleted, matched by program ID,
                    ' processing kind and key_from.
                    For Each held As String() In m_Held.Where(Function(h) h(0) = argProgramId AndAlso h(1) = argLockKbn).ToList
                        Execute(da, "DELETE FROM T070XclCtl WHERE pg_id = :pg_id AND lock_kbn = :lock_kbn AND key_from = :key_from",
                                "pg_id", held(0), "lock_kbn", held(1), "key_from", held(2))
                        ' The entry is removed only after its delete succeeds. If a delete throws,
                        ' that entry and any later ones stay in m_Held, and False is returned.
                        m_Held.Remove(held)
                    Next
                End Using
                ' Returns True even when no recorded lock matched.
                Return True
            Catch ex As Exception
                argMessage = ex.Message
                Return False
            End Try
        End Function
#End Region

    End Class

End Namespace
