Imports System.IO
Imports Byd.Connection
Imports Center
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

''' <summary>
''' センタ連携処理
''' </summary>
''' <remarks>
''' 出荷先連携の状態は出荷元の送り状の連携日が表す：出荷先があり連携送信日・受信日とも無い＝未送信（送ると発行になり送信日を入れる）、
''' 送信日が無く受信日が有る＝取消（一覧の削除がそうする）。出荷先は自分宛ての発行・取消を受け、出荷元は出荷先の発行結果を受ける。
''' </remarks>
Public Class CenterServiceAction

#Region "実行フラグ"
    ''' <summary>
    ''' センタ連携で実行する処理のフラグ
    ''' </summary>
    Public Class ExecuteFlg
        ''' <summary>ゆうパック予約</summary>
        Public YUPAC_YOYAKU As Boolean
        ''' <summary>郵便予約</summary>
        Public YUBIN_YOYAKU As Boolean
        ''' <summary>メール連携</summary>
        Public MAIL_RENKEI As Boolean
        ''' <summary>出荷先連携（出荷元送信）</summary>
        Public SYUKKASAKI_RENKEI_MOTO_SEND As Boolean
        ''' <summary>出荷先連携（出荷先送信）</summary>
        Public SYUKKASAKI_RENKEI_SAKI_SEND As Boolean
        ''' <summary>出荷先連携（受信）</summary>
        Public SYUKKASAKI_RENKEI_RECV As Boolean
    End Class
#End Region

    ''' <summary>出荷先連携データ受信件数（最後の受信で受けた発行・取消と発行結果の件数）</summary>
    Public Shared Property SyukaDataRcvCnt As Integer

    ''' <summary>
    ''' センタ連携を実行します（出荷元送信、受信の順）。
    ''' </summary>
    ''' <param name="argErrMsg">失敗時のメッセージ</param>
    ''' <returns>True：正常</returns>
    Public Shared Function ExecuteCenterLinkageAction(ByVal argFlg As ExecuteFlg, ByVal argLoginUserId As String, ByVal argFormId As String, ByRef argErrMsg As String) As Boolean
        ' The message is cleared first, so after a True result the caller finds an empty string
        ' rather than text left from an earlier failed call.
        argErrMsg = String.Empty
        Try
            ' Sending runs before receiving. If SendRenkei throws, the receive step is skipped and
            ' SyukaDataRcvCnt keeps the count from the last receive that completed.
            If argFlg.SYUKKASAKI_RENKEI_MOTO_SEND Then SendRenkei()
            ' The shared count is overwritten only when ReceiveRenkei returns normally: 3 received
            ' rows and 2 results store 5. When the receive flag is off, the old value stays.
            If argFlg.SYUKKASAKI_RENKEI_RECV Then SyukaDataRcvCnt = ReceiveRenkei(argLoginUserId)
            Return True
        Catch ex As Exception
            ' An exception from either step becomes a False result, with its message after a line
            ' break. Nothing is rethrown, so callers must check the return value.
            argErrMsg = "センタ連携でエラーが発生しました。" & vbCrLf & ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' データをセンタへ送信します（仮引受：未送信の送り状印刷済み・追跡番号有りの送り状を送り、仮引受作成日を入れる）。
    ''' </summary>
    ''' <param name="argKbn">送信区分</param>
    ''' <param name="argCount">送信件数</param>
    ''' <returns>正常なら空文字、失敗ならメッセージ</returns>
    Public Shared Function SendData(ByVal argDataAccess As DataAccess, ByVal argKbn As String, ByVal argLoginUserId As String, ByVal argProgramId As String, ByRef argCount As Integer) As String
        ' The count is reset first and raised only after a row's mark is written. If the third row
        ' throws, argCount comes back as 2 along with the error text.
        argCount = 0
        Try
            ' Each row is sent and then marked. A row whose PutKariHikiuke call throws keeps
            ' khikiukemake_ymd unset, and the rows after it in the list are not reached in this
            ' call.
            For Each row As DataRow In T070DpcPlnTrxHer.GetKariHikiukeList(argDataAccess).Rows
                Dim kanriNo As String = CStr(row("kanri_no"))
                ' The member, PC and user IDs are trimmed before sending; argKbn and argProgramId
                ' are passed as given.
                CenterServer.PutKariHikiuke(argKbn, SystemContext.ComMemberID.Trim, SystemContext.ComPcID.Trim, argLoginUserId.Trim, argProgramId,
                                            kanriNo, CStr(row("tsuiseki_no")))
                T070DpcPlnTrxHer.UpdateHer3(kanriNo, "khikiukemake_ymd = CURRENT_TIMESTAMP")
                argCount += 1
            Next
            Return String.Empty
        Catch ex As Exception
            Return "センタへのデータ送信でエラーが発生しました。" & vbCrLf & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' 配達状況をサーバーへ問い合わせます（配達完了前の追跡番号の最新の状態で配達状況を更新する）。
    ''' </summary>
    Public Shared Sub ServerToiawase()
        ' The DataAccess instance is handed to UpdateTracking for each row and is disposed when
        ' the loop ends, including when a call throws.
        Using da As DataAccess = DataAccess.GetInstance
            For Each row As DataRow In T070DpcPlnTrxHer.GetToiawaseList().Rows
                Dim status As DataTable = CenterServer.GetHaitatsuStatus(CStr(row("tsuiseki_no")))
                ' When the server returns no rows for a tracking number, that record is left
                ' untouched. Only a non-empty status table updates the row found by kanri_no.
                If status.Rows.Count > 0 Then T070DpcPlnTrxHer.UpdateTracking(da, status, CStr(row("kanri_no")))
            Next
        End Using
    End Sub

#Region " 出荷先連携 "
    ''' <summary>
    ''' 出荷元送信：未送信の送り状を発行として送って連携送信日を入れ、取消の送り状の取消を送る。
    ''' </summary>
    Private Shared Sub SendRenkei()
        For Each row As DataRow In T070DpcPlnTrxHer.GetRenkeiSendList().Rows
            Dim kanriNo As String = CStr(row("kanri_no"))
            ' A null saki_renkeijushin_ymd takes the issue branch; any value takes the cancel
            ' branch, which matches the class remarks.
            If row.IsNull("saki_renkeijushin_ymd") Then
                Using writer As New StringWriter
                    ' The shipment DataSet is written with its schema so that ReceiveRenkei on the
                    ' receiving side can rebuild it with XmlReadMode.ReadSchema.
                    T070DpcPlnTrxHer.GetShipmentSet(kanriNo).WriteXml(writer, XmlWriteMode.WriteSchema)
                    CenterServer.Issue(SystemContext.ComMemberID.Trim, SystemContext.ComPcID.Trim, kanriNo, CStr(row("saki_com_member_id")).Trim,
                                       CStr(row("saki_com_pc_id")).Trim, DBHelper.GetString(row("saki_login_user_id")).Trim, writer.ToString)
                End Using
                ' The sent date is written only after Issue returns. A failed issue leaves both
                ' dates empty, and the exception ends the loop.
                T070DpcPlnTrxHer.UpdateHer3(kanriNo, "saki_renkeisoshin_ymd = CURRENT_TIMESTAMP")
            Else
                CenterServer.Cancel(SystemContext.ComMemberID.Trim, SystemContext.ComPcID.Trim, kanriNo)
            End If
        Next
    End Sub

    ''' <summary>
    ''' 受信：自分宛ての発行（出荷先データを入れ替え）・取消（削除区分 '1'）と、自分が送った送り状の出荷先の発行結果を反映する。
    ''' </summary>
    ''' <returns>受けた件数</returns>
    Private Shared Function ReceiveRenkei(ByVal argLoginUserId As String) As Integer
        ' Both incoming tables are fetched before the transaction opens, so a failure in either
        ' fetch happens before any write.
        Dim received As DataTable = CenterServer.TakeRenkei(SystemContext.ComMemberID.Trim, SystemContext.ComPcID.Trim, argLoginUserId.Trim)
        Dim results As DataTable = CenterServer.TakeResults(SystemContext.ComMemberID.Trim, SystemContext.ComPcID.Trim)
        Using da As DataAccess = DataAccess.GetInstance
            da.BeginTransaction()
            For Each row As DataRow In received.Rows
                ' A del_kbn of "1" marks the local record deleted; any other value means the row
                ' carries a shipment that replaces the local copy.
                If CStr(row("del_kbn")) = "1" Then
                    T070DpcPlnTrxHer.UpdateHer3(CStr(row("kanri_no")), "del_kbn = '1'")
                Else
                    Dim shipment As New DataSet
                    shipment.ReadXml(New StringReader(CStr(row("shipment"))), XmlReadMode.ReadSchema)
                    T070DpcPlnTrxHer.ReplaceReceivedShipment(shipment, CStr(row("kanri_no")))
                End If
            Next
            For Each row As DataRow In results.Rows
                T070DpcPlnTrxHer.SetRenkeiResult(CStr(row("kanri_no")), row("okuriprint_ymd"), row("tsuiseki_no"))
            Next
            ' If any update above throws, Commit is not reached and the Using block disposes da
            ' without committing.
            da.Commit()
        End Using
        ' The result counts rows fetched, not rows changed: 4 received and 1 result give 5.
        Return received.Rows.Count + results.Rows.Count
    End Function
#End Region

End Class
