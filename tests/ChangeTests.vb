Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports Xunit

''' <summary>
''' 出荷を変える処理：ゴミ箱へ、元に戻す・更新、ロック、センタ連携
''' </summary>
Public Class ChangeTests
    Inherits UiTest

    ''' <summary>
    ''' Completion text shared by the trash and permanent-delete paths; when the action succeeds it
    ''' follows the confirmation prompt as the second message.
    ''' </summary>
    Private Const DONE As String = "発送履歴データ一覧の更新が完了しました。"

#Region "ゴミ箱へ"
    <Fact>
    Public Sub Delete_MovesTickedRowsToTheTrashAndSearchesAgain()
        AddShipment("K0001", "T0001")
        AddShipment("K0002", "T0002")
        Dim frm As DeliveryLabelForm = OpenList()
        ' Row 0 is the grid header, so row 1 is the first data row, here K0001.
        Tick(frm, 1)
        Press(frm, "ゴミ箱へ")
        Assert.Equal({"発送履歴データ一覧から選択されたデータを削除します。よろしいですか？", DONE}, Messages)
        Assert.Equal("1", Her3("K0001", "del_kbn"))
        Assert.Equal("0", Her3("K0002", "del_kbn"))
        ' Rows.Count includes the header, so 2 means the re-run search left one data row (K0002)
        ' and dropped the trashed K0001.
        Assert.Equal(2, Grid(frm).Rows.Count)
        Assert.Equal("K0002", Grid(frm)(1, "kanri_no"))
        ' An empty T070XclCtl shows that the trash action did not leave its exclusive-control row
        ' behind.
        Assert.Empty(Query("SELECT * FROM T070XclCtl").Rows)
    End Sub

    <Fact>
    Public Sub Delete_RemovesTickedRowsForGoodFromTheTrash()
        AddShipment("K0001", "T0001")
        ' With del_kbn "1", K0001 is hidden from the normal list and appears only after ShowTrash
        ' switches to the trash view.
        SetColumn("T070DpcPlnTrxHer_3", "del_kbn", "K0001", "1")
        Dim frm As DeliveryLabelForm = OpenList()
        ShowTrash(frm)
        Tick(frm, 1)
        Press(frm, "ゴミ箱へ")
        ' In the trash view the same button asks a different question and then removes the row
        ' from all three history tables, not just flags it.
        Assert.Equal({"選択されたデータをゴミ箱から完全に削除します。よろしいですか？", DONE}, Messages)
        For Each table As String In {"T070DpcPlnTrxHer_1", "T070DpcPlnTrxHer_2", "T070DpcPlnTrxHer_3"}
            Assert.Empty(Query("SELECT * FROM " & table).Rows)
        Next
    End Sub

    <Fact>
    Public Sub Delete_RenumbersTheParcelsLeftInTheBundle()
        For Each kanriNo As String In {"K0001", "K0002", "K0003"}
            AddShipment(kanriNo, "T" & kanriNo)
            ' All three parcels belong to bundle Y1 with a parcel count of 3, so trashing one must
            ' renumber the others.
            Exec("UPDATE T070DpcPlnTrxHer_2 SET yuso_kosu_syuyaku_no = 'Y1', yuso_kosu = 3 WHERE kanri_no = :p0", kanriNo)
        Next
        Dim frm As DeliveryLabelForm = OpenList()
        Tick(frm, 2)
        Press(frm, "ゴミ箱へ")
        Dim parcels As DataTable = Query("SELECT kanri_no, yuso_kosu, yuso_kosu_eda_no FROM T070DpcPlnTrxHer_2 ORDER BY kanri_no")
        ' Each row becomes "kanri_no yuso_kosu yuso_kosu_eda_no". Trashing the middle parcel K0002
        ' leaves a bundle of 2 in which K0001 is branch 1 and K0003 moves up to branch 2. The
        ' trashed K0002 stands alone as 1 of 1.
        Assert.Equal({"K0001 2 1", "K0002 1 1", "K0003 2 2"}, parcels.Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray)))
    End Sub

    <Fact>
    Public Sub Delete_RefusesPrintedParcelsWithoutReservationABusyRunAndALockedRange()
        AddShipment("K0001", "T0001")
        ' A set tsuiseki_no_ymd marks the slip as printed; with env_kbn "0" this gives the
        ' missing-reservation refusal on the first press.
        Exec("UPDATE T070DpcPlnTrxHer_3 SET tsuiseki_no_ymd = CURRENT_TIMESTAMP WHERE kanri_no = :p0", "K0001")
        Exec("UPDATE T070MemberDic SET env_kbn = '0'")
        Dim frm As DeliveryLabelForm = OpenList()
        Tick(frm, 1)
        Press(frm, "ゴミ箱へ")
        ' Restoring env_kbn "1" clears that refusal, so the next press reaches the running-process
        ' check instead.
        Exec("UPDATE T070MemberDic SET env_kbn = '1'")
        ' ExecuteExists is a shared flag. It is reset in Finally so that a failing press cannot
        ' leave later tests seeing a busy run.
        SubKanshiMsgForm.ExecuteExists = True
        Try
            Press(frm, "ゴミ箱へ")
        Finally
            SubKanshiMsgForm.ExecuteExists = False
        End Try
        ' 同じ端末・利用者のもう一つの実行が同じ範囲をロック中
        Exec("INSERT INTO T070XclCtl (pg_id, lock_kbn, lock_mode, key_from, key_to, machine_id, login_user_id, lock_ymd)" &
             " VALUES ('420107M01P02V01', '3', '3', 'K0000', 'K9999', :p0, '144', CURRENT_TIMESTAMP)", Environment.MachineName)
        ' The inserted lock covers K0000 through K9999, which includes K0001. The press is refused
        ' with the lock's user ID 144 and this machine's name in the message.
        Press(frm, "ゴミ箱へ")
        Dim noSlip As String = "送り状を印刷済みで、予約票が作成されていないデータがあります。"
        ' 開いたときの警告、拒否3つ
        Assert.Equal({noSlip, noSlip, "他の処理を実行中です。しばらくしてから再度実行してください。",
                      "他の利用者が処理中のため、処理できません。（利用者ID：144　端末：" & Environment.MachineName & "）"}, Messages)
        Assert.Equal("0", Her3("K0001", "del_kbn"))
        ' The single remaining row is the one inserted above; none of the three refused presses
        ' added or removed a lock.
        Assert.Single(Query("SELECT * FROM T070XclCtl").Rows)
    End Sub

    <Theory>
    <InlineData("0", "1")>
    <InlineData("1", "0")>
    Public Sub Delete_Mode1SendsTheCancellationToTheCenterOnlyInProduction(ByVal argEnvKbn As String, ByVal argCenterDelKbn As String)
        ' With env_kbn "0", center_renkei.del_kbn ends as "1"; with "1" the center row keeps "0".
        ' In both cases the local row is trashed.
        AddSentShipment("K0001")
        Exec("UPDATE T070MemberDic SET env_kbn = :p0", argEnvKbn)
        ' The argument picks the start mode; mode "1" is the mode in which the trash action also
        ' touches the center row.
        Dim frm As DeliveryLabelForm = OpenList("1")
        Tick(frm, 1)
        Press(frm, "ゴミ箱へ")
        Assert.Equal(2, Messages.Count)
        Dim row As DataRow = Query("SELECT del_kbn, saki_renkeisoshin_ymd, saki_renkeijushin_ymd FROM T070DpcPlnTrxHer_3").Rows(0)
        Assert.Equal("1", row("del_kbn"))
        ' Trashing in mode 1 clears the send date but keeps the receive date.
        Assert.True(row.IsNull("saki_renkeisoshin_ymd"))
        Assert.False(row.IsNull("saki_renkeijushin_ymd"))
        Assert.Equal(argCenterDelKbn, Query("SELECT del_kbn FROM center_renkei").Rows(0)(0))
    End Sub
#End Region

#Region "元に戻す・更新"
    <Fact>
    Public Sub Modify_RestoresTickedRowsFromTheTrash()
        AddShipment("K0001", "T0001")
        AddShipment("K0002", "T0002")
        SetColumn("T070DpcPlnTrxHer_3", "del_kbn", "K0001", "1")
        SetColumn("T070DpcPlnTrxHer_3", "del_kbn", "K0002", "1")
        Dim frm As DeliveryLabelForm = OpenList()
        ShowTrash(frm)
        Tick(frm, 1)
        ' Restore is enabled once a row is ticked in the trash view.
        Assert.True(Bar(frm, "元に戻す").Enabled)
        Press(frm, "元に戻す")
        ' Restore shows a single completion message with no confirmation prompt, unlike the trash
        ' action.
        Assert.Equal({"発送履歴データの更新が完了しました。"}, Messages)
        Assert.Equal("0", Her3("K0001", "del_kbn"))
        Assert.Equal("1", Her3("K0002", "del_kbn"))
        Assert.Equal(2, Grid(frm).Rows.Count)
        Assert.Equal("K0002", Grid(frm)(1, "kanri_no"))
    End Sub

    <Fact>
    Public Sub Modify_UpdateInMode0SearchesAgain()
        Dim frm As DeliveryLabelForm = OpenList()
        ' The shipment is added after the list opens, so it can appear only if 更新 in mode 0
        ' re-runs the search.
        AddShipment("K0001", "T0001")
        Press(frm, "更新")
        Assert.Equal("K0001", Grid(frm)(1, "kanri_no"))
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub Modify_Mode1ResetsTickedRowsForReissueThroughTheCenter()
        AddSentShipment("K0001")
        ' A printed tracking date is set so the test can check that the mode-1 update clears it
        ' too.
        Exec("UPDATE T070DpcPlnTrxHer_3 SET tsuiseki_no_ymd = CURRENT_TIMESTAMP")
        Exec("UPDATE T070MemberDic SET env_kbn = '0'")
        Dim frm As DeliveryLabelForm = OpenList("1")
        Tick(frm, 1)
        Press(frm, "更新")
        Assert.Empty(Messages)
        Dim row As DataRow = Query("SELECT del_kbn, saki_renkeisoshin_ymd, saki_renkeijushin_ymd, tsuiseki_no_ymd, tsuiseki_no" &
                                   " FROM T070DpcPlnTrxHer_3 INNER JOIN T070DpcPlnTrxHer_1 USING (kanri_no)").Rows(0)
        Assert.Equal("0", row("del_kbn"))
        For Each column As String In {"saki_renkeisoshin_ymd", "saki_renkeijushin_ymd", "tsuiseki_no_ymd", "tsuiseki_no"}
            ' The column name is passed as the failure message, so a failure says which field was
            ' left set.
            Assert.True(row.IsNull(column), column)
        Next
        ' The center row is marked deleted, which cancels the issue that the destination received.
        Assert.Equal("1", Query("SELECT del_kbn FROM center_renkei").Rows(0)(0))
        ' Only the header row is left, so the reset row no longer appears in this mode-1 list.
        Assert.Equal(1, Grid(frm).Rows.Count)
        Assert.Empty(Query("SELECT * FROM T070XclCtl").Rows)
    End Sub

    <Fact>
    Public Sub Modify_Mode1RefusesRowsTheDestinationHasPrinted()
        AddSentShipment("K0001")
        ' These columns record that the destination printed the slip and sent back tracking number
        ' T0009, which makes the row ineligible for reset.
        Exec("UPDATE center_renkei SET okuriprint_ymd = now(), tsuiseki_no = 'T0009', saki_send_ymd = now()")
        Exec("UPDATE T070MemberDic SET env_kbn = '0'")
        Dim frm As DeliveryLabelForm = OpenList("1")
        Tick(frm, 1)
        Press(frm, "更新")
        Assert.Equal({"送り状印刷済みのデータが選択されているため、処理できません。"}, Messages)
        Assert.Equal("0", Her3("K0001", "del_kbn"))
        Assert.False(Query("SELECT saki_renkeisoshin_ymd FROM T070DpcPlnTrxHer_3").Rows(0).IsNull(0))
        ' The grid row shows the center's T0009 rather than the local T0001 that AddSentShipment
        ' stored.
        Assert.Equal("T0009", Grid(frm)(1, "tsuiseki_no"))
        Assert.Empty(Query("SELECT * FROM T070XclCtl").Rows)
    End Sub

    ''' <summary>
    ''' 更新（起動モード 1）の途中の失敗：追跡番号の消去が失敗すれば復元を取り消して知らせ、センタへの取消の送信が失敗すれば
    ''' 知らせて復元は行う。
    ''' </summary>
    <Theory>
    <InlineData("T070DpcPlnTrxHer_3", "tsuiseki_no_ymd IS NOT NULL", "発送履歴データ更新エラーが発生しました。", "1")>
    <InlineData("center_renkei", "del_kbn = '0'", "センタ連携でエラーが発生しました。", "0")>
    Public Sub Modify_Mode1ReportsAFailureAndEndsItsTransaction(ByVal argTable As String, ByVal argCheck As String, ByVal argMessage As String, ByVal argDelKbn As String)
        AddSentShipment("K0001")
        Exec("UPDATE T070DpcPlnTrxHer_3 SET tsuiseki_no_ymd = CURRENT_TIMESTAMP")
        Exec("UPDATE T070MemberDic SET env_kbn = '0'")
        Dim frm As DeliveryLabelForm = OpenList("1")
        Tick(frm, 1)
        ' NOT VALID skips checking existing rows, so the constraint fails only the write made
        ' during the press. On _3 it fails when tsuiseki_no_ymd is cleared; on center_renkei it
        ' fails when del_kbn moves off "0".
        Exec("ALTER TABLE " & argTable & " ADD CONSTRAINT test_failure CHECK (" & argCheck & ") NOT VALID")
        Try
            Press(frm, "更新")
        Finally
            ' The constraint is dropped in Finally so that the shared schema is intact for the
            ' next test even if the press throws.
            Exec("ALTER TABLE " & argTable & " DROP CONSTRAINT test_failure")
        End Try
        ' StartsWith lets the shown message carry extra detail after the fixed text.
        Assert.StartsWith(argMessage, Messages.Single())
        ' The expected del_kbn differs by case: "1" when the history update fails, "0" when the
        ' center send fails.
        Assert.Equal(argDelKbn, Her3("K0001", "del_kbn"))
        ' Both failure paths release their lock.
        Assert.Empty(Query("SELECT * FROM T070XclCtl").Rows)
    End Sub
#End Region

#Region "補助"
    Private Shared Function Grid(ByVal argForm As Form) As FlexGridEx
        Return Ctl(Of FlexGridEx)(argForm, "frgGrid")
    End Function

    ''' <summary>行の「選択」をクリックする。</summary>
    Private Shared Sub Tick(ByVal argForm As Form, ByVal argRow As Integer)
        ' Clicking the 選択 column toggles that row's tick; callers pass data rows from 1, because
        ' row 0 is the header.
        ClickCell(Grid(argForm), argRow, Grid(argForm).Cols("選択").Index)
    End Sub

    ''' <summary>ゴミ箱を表示する。</summary>
    Private Shared Sub ShowTrash(ByVal argForm As Form)
        ' The checkbox's protected OnClick is called directly. The trash view applies only once
        ' the search button re-runs the search.
        Invoke(Ctl(Of CheckBoxEx)(argForm, "chkGomi"), "OnClick", EventArgs.Empty)
        Ctl(Of Button)(argForm, "btnSearch").PerformClick()
    End Sub

    Private Shared Function Her3(ByVal argKanriNo As String, ByVal argColumn As String) As Object
        ' Rows(0) throws if no shipment with that kanri_no exists, so callers ask only for rows
        ' they added.
        Return Query("SELECT " & argColumn & " FROM T070DpcPlnTrxHer_3 WHERE kanri_no = :p0", argKanriNo).Rows(0)(0)
    End Function

    ''' <summary>
    ''' 出荷先（会員 002、端末 001、利用者 200）へ発行済み（連携送信日あり、未印刷）の出荷と、センタが持つその発行を入れる。
    ''' </summary>
    Private Shared Sub AddSentShipment(ByVal argKanriNo As String)
        AddShipment(argKanriNo, "T0001")
        ' Points the shipment's destination at member 002, PC 001 and user 200, which the center
        ' row below repeats.
        Exec("UPDATE T070DpcPlnTrxHer_2 SET saki_com_member_id = '002', saki_com_pc_id = '001', saki_login_user_id = '200' WHERE kanri_no = :p0", argKanriNo)
        Exec("UPDATE T070DpcPlnTrxHer_3 SET okuriprint_ymd = NULL, saki_renkeisoshin_ymd = CURRENT_TIMESTAMP WHERE kanri_no = :p0", argKanriNo)
        ' The center row has del_kbn "0" and both send and receive times set, so it stands for an
        ' issue the destination already holds.
        Exec("INSERT INTO center_renkei (moto_member_id, moto_pc_id, kanri_no, saki_member_id, saki_pc_id, saki_user_id, del_kbn," &
             " moto_send_ymd, saki_recv_ymd) VALUES ('001', '001', :p0, '002', '001', '200', '0', now(), now())", argKanriNo)
    End Sub
#End Region

End Class
