Imports System.IO
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports Xunit

''' <summary>
''' 外部システムとの仕事：メーラー連携、追跡リンク、配達状況照会、仮引受送信、運賃一括計算、監視
''' </summary>
Public Class OutsideSystemTests
    Inherits UiTest

    ''' <summary>メールクライアントの代替が書くフォルダ（Settings.XML の MailFolder）</summary>
    Private ReadOnly m_MailFolder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Mail")
    ''' <summary>ブラウザの代替が開いた URL を書くファイル（カレントフォルダ）</summary>
    Private ReadOnly m_BrowserLog As String = Path.Combine(Environment.CurrentDirectory, "browser.log")

    ''' <summary>
    ''' Runs before each test and removes the mail folder and the browser log, so output left by an
    ''' earlier test can't satisfy the asserts.
    ''' </summary>
    Public Sub New()
        If Directory.Exists(m_MailFolder) Then Directory.Delete(m_MailFolder, True)
        File.Delete(m_BrowserLog)
    End Sub

#Region "補助"
    ''' <summary>一覧を開き、指定の行にチェックを付ける。</summary>
    Private Function OpenAndTick(ByVal ParamArray argRows() As Integer) As DeliveryLabelForm
        ' Rows are ticked by grid index in the order given, 1 being the first data row.
        Dim frm As DeliveryLabelForm = OpenList()
        Dim grid As FlexGridEx = Ctl(Of FlexGridEx)(frm, "frgGrid")
        For Each r As Integer In argRows
            ClickCell(grid, r, grid.Cols("選択").Index)
        Next
        Return frm
    End Function

    ''' <summary>追跡番号のセルの文字の上にマウスを動かし、ダブルクリックする。</summary>
    Private Shared Sub DoubleClickTrackingNo(ByVal argGrid As FlexGridEx, ByVal argRow As Integer)
        Dim rect As Rectangle = argGrid.GetCellRect(argRow, argGrid.Cols("tsuiseki_no").Index, True)
        ' Aims 3 pixels in from the cell's left edge at its vertical centre, so the point lies
        ' over the text: a cell at Left 100, Top 20, Height 24 gives (103, 32).
        Dim x As Integer = rect.Left + 3, y As Integer = rect.Top + rect.Height \ 2
        ' The move is sent before the double-click, at the same point, so the grid sees the
        ' pointer over the text just as a real double-click would arrive.
        Invoke(argGrid, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, x, y, 0))
        Invoke(argGrid, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, x, y, 0))
        Pump()
    End Sub

    ''' <summary>出荷先が送り状 K0001 を発行した結果（追跡番号 T0009）をセンタの代替に置く。</summary>
    Private Shared Sub AddPartnerResult()
        Exec("INSERT INTO center_renkei (moto_member_id, moto_pc_id, kanri_no, saki_member_id, saki_pc_id, saki_user_id, del_kbn," &
             " okuriprint_ymd, tsuiseki_no, saki_send_ymd) VALUES ('001', '001', 'K0001', '002', '001', '200', '0', now(), 'T0009', now())")
    End Sub

    ''' <summary>メーラー連携を押してメールを生成し、結果画面の文言を返す。</summary>
    Private Function RunMailer(ByVal argForm As DeliveryLabelForm) As String
        Dim result As String = Nothing
        ' Two dialogs are handled. On the first, the create button is clicked after the handler
        ' returns, through BeginInvoke; on the result dialog, the message is read and the dialog
        ' closed. Any other dialog is left alone.
        OnDialog = Sub(dlg)
                       If TypeOf dlg Is Sub420107M01P02V01_1 Then
                           dlg.BeginInvoke(New Action(Sub() Ctl(Of Button)(dlg, "btnCreateMail").PerformClick()))
                       ElseIf TypeOf dlg Is Sub420107M01P02V01_3 Then
                           result = Ctl(Of Label)(dlg, "lblMessage").Text
                           dlg.Close()
                       End If
                   End Sub
        Press(argForm, "メーラー連携")
        ' Stays Nothing when no result dialog opens.
        Return result
    End Function

    ''' <summary>送り状の追跡番号</summary>
    Private Shared Function TsuisekiNo(ByVal argKanriNo As String) As String
        ' Rows(0) throws when no header row exists for the management number.
        Return CStr(Query("SELECT tsuiseki_no FROM T070DpcPlnTrxHer_1 WHERE kanri_no = :p0", argKanriNo).Rows(0)(0))
    End Function

    ''' <summary>送り状ヘッダー③の金額列（運賃、基本料金、領収金額）を「運賃/基本/領収」で返す。</summary>
    Private Shared Function Fare(ByVal argKanriNo As String) As String
        Dim row As DataRow = Query("SELECT unchin_amn, kihonryokin_amn, ryosyu_amn FROM T070DpcPlnTrxHer_3 WHERE kanri_no = :p0", argKanriNo).Rows(0)
        ' Each amount goes through CInt and the values are joined in column order, e.g. 810, 810
        ' and 810 become "810/810/810".
        Return String.Join("/", row.ItemArray.Select(Function(v) CInt(v).ToString()))
    End Function
#End Region

#Region "メーラー連携"
    <Fact>
    Public Sub Mailer_WritesOneMailPerTickedShipmentFromTheTemplate()
        AddShipment("K0001", "T0001", "山田　太郎")
        AddShipment("K0002", "T0002", "佐藤　花子")
        SetColumn("T070DpcPlnTrxHer_1", "todoke_mail1_adr", "K0001", "taro@example.jp")
        SetColumn("T070DpcPlnTrxHer_1", "todoke_kokyaku_adr1", "K0001", "東京都千代田区霞が関1-1")
        Dim frm As DeliveryLabelForm = OpenAndTick(1)
        Assert.Equal("メール生成を終了", RunMailer(frm))
        ' Three dialogs are recorded for the run, including the two that RunMailer handles, and no
        ' message box appears.
        Assert.Equal(3, Dialogs.Count)
        Assert.Empty(Messages)
        Dim mail As String = File.ReadAllText(Directory.GetFiles(m_MailFolder).Single())
        ' The whole file is compared as lines joined by CRLF, so any change to the template text
        ' or its line order fails here.
        Assert.Equal(String.Join(vbCrLf, "To: taro@example.jp;", "CC: hanako.yamada@example.jp;", "BCC: ",
                                 "Subject: 【発送のお知らせ】山田　太郎様", "",
                                 "いつもご利用ありがとうございます。", "山田　太郎様", "ご注文の商品を発送いたしました。",
                                 "発送予定日　：　2026/12/16", "追跡番号　：　T0001",
                                 "browser"" ""http://127.0.0.1/tracking?&req1=T0001", "お届け先　：　東京都千代田区霞が関1-1", "",
                                 "サンプル商会"), mail)
    End Sub

    ''' <summary>
    ''' A failed write is expected to stop the run, end with the cancelled result text and show
    ''' exactly one error message.
    ''' </summary>
    <Fact>
    Public Sub Mailer_AFailedSendStopsAndIsReported()
        AddShipment("K0001", "T0001")
        ' メールフォルダの名前のファイルがあると、メールクライアントの代替は書けない
        File.WriteAllText(m_MailFolder, String.Empty)
        Try
            Assert.Equal("メール生成を中止", RunMailer(OpenAndTick(1)))
        Finally
            ' The blocking file is deleted in Finally, because the constructor only removes a
            ' directory of that name and would leave the file to block later tests.
            File.Delete(m_MailFolder)
        End Try
        Assert.Equal({"メールの生成中にエラーが発生したため、処理を中止しました。"}, Messages)
    End Sub

    ''' <summary>
    ''' Moves the template rows of user 144 to user 999 so that none is found, and moves them back
    ''' in Finally.
    ''' </summary>
    <Fact>
    Public Sub Mailer_WithoutTemplateReportsAndWritesNoMail()
        AddShipment("K0001", "T0001")
        Exec("UPDATE T070MstMailText SET login_user_id = '999' WHERE login_user_id = '144'")
        Try
            Dim frm As DeliveryLabelForm = OpenAndTick(1)
            ' Only the first dialog is expected in this case; its create button is clicked after
            ' the handler returns.
            OnDialog = Sub(dlg) dlg.BeginInvoke(New Action(Sub() Ctl(Of Button)(dlg, "btnCreateMail").PerformClick()))
            Press(frm, "メーラー連携")
        Finally
            Exec("UPDATE T070MstMailText SET login_user_id = '144' WHERE login_user_id = '999'")
        End Try
        Assert.Equal({"メール雛形が設定されていないため、メール生成でエラーが発生しました。"}, Messages)
        ' The single recorded dialog is the first mailer screen, so no result dialog opened and no
        ' mail folder was created.
        Assert.IsType(Of Sub420107M01P02V01_1)(Dialogs.Single())
        Assert.False(Directory.Exists(m_MailFolder))
    End Sub
#End Region

#Region "追跡リンク"
    ''' <summary>
    ''' The double-click is expected to open the tracking URL through the browser command and to
    ''' store the latest status both in the grid and in the third header table, leaving no row in
    ''' T070XclCtl.
    ''' </summary>
    <Fact>
    Public Sub Tracking_DoubleClickOpensTheTrackingPageAndStoresTheLatestStatus()
        Dim stubs As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "stubs"))
        ' Puts the stubs folder, three levels above the base directory, at the front of PATH with
        ' ':' as the Unix separator, so the commands in it are found before any others of the same
        ' name.
        Environment.SetEnvironmentVariable("PATH", stubs & ":" & Environment.GetEnvironmentVariable("PATH"))
        AddShipment("K0001", "112233445566")
        Dim frm As DeliveryLabelForm = OpenList()
        Dim grid As FlexGridEx = Ctl(Of FlexGridEx)(frm, "frgGrid")
        DoubleClickTrackingNo(grid, 1)
        Assert.Empty(Messages)
        Assert.Equal("お届け済み", grid(1, "hai_status"))
        Assert.Equal(#12/16/2026#, grid(1, "haikan_sagyo_ymd"))
        Dim stored As DataRow = Query("SELECT hai_statussyuyaku_cd, hai_statusmeisai_cd, haikan_sagyo_ymd FROM T070DpcPlnTrxHer_3").Rows(0)
        ' The summary and detail status codes are joined into one string so both are checked at
        ' once.
        Assert.Equal("52/01", stored(0) & "/" & stored(1))
        Assert.Equal(#12/16/2026#, stored(2))
        Assert.Empty(Query("SELECT * FROM T070XclCtl").Rows)
        ' The log may appear only after the double-click has returned, so it is polled every 100
        ' ms, up to 50 times or about 5 seconds, before it is read.
        For i As Integer = 1 To 50
            If File.Exists(m_BrowserLog) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Equal({"http://127.0.0.1/tracking?&req1=112233445566"}, File.ReadAllLines(m_BrowserLog))
        File.Delete(m_BrowserLog)
    End Sub
#End Region

#Region "配達状況照会・仮引受送信"
    ''' <summary>
    ''' A status row for T0001 is placed in center_haitatsu; after the inquiry the grid shows 配達中,
    ''' which shows the list was searched again.
    ''' </summary>
    <Fact>
    Public Sub Inquiry_TakesTheStatusFromTheCenterAndSearchesAgain()
        Exec("UPDATE T070MemberDic SET env_kbn = '0'")
        AddShipment("K0001", "T0001")
        Exec("INSERT INTO center_haitatsu (tsuiseki_no, status_cd, handling_ymd) VALUES ('T0001', '5111', '2026-12-15')")
        Dim frm As DeliveryLabelForm = OpenAndTick(1)
        Assert.True(Bar(frm, "配達状況@1照会").Enabled)
        ' Dialogs are recorded but otherwise left to themselves.
        OnDialog = Sub(dlg) Return
        Press(frm, "配達状況@1照会")
        Assert.Equal({"配達状況照会が終了しました。"}, Messages)
        Assert.Equal("配達中", Ctl(Of FlexGridEx)(frm, "frgGrid")(1, "hai_status"))
        ' No exclusive-control rows remain, and the running-job flag is back to False once the job
        ' ends.
        Assert.Empty(Query("SELECT * FROM T070XclCtl").Rows)
        Assert.False(SubKanshiMsgForm.ExecuteExists)
    End Sub

    ''' <summary>
    ''' In mode 1 the inquiry is expected to receive partner data first, replacing K0001's tracking
    ''' number with T0009 from AddPartnerResult, and only then to report the inquiry itself.
    ''' </summary>
    <Fact>
    Public Sub Inquiry_InMode1AlsoReceivesAndReportsPartnerData()
        Exec("UPDATE T070MemberDic SET env_kbn = '0'")
        AddShipment("K0001", "T0001")
        AddPartnerResult()
        Dim frm As DeliveryLabelForm = OpenList("1")
        OnDialog = Sub(dlg) Return
        ' Called directly on the form rather than through a button.
        frm.GotoServerToiawase()
        Assert.Equal({"出荷先連携データを受信しました。", "配達状況照会が終了しました。"}, Messages)
        Assert.Equal("T0009", TsuisekiNo("K0001"))
    End Sub

    ''' <summary>
    ''' With the shared ExecuteExists flag set, the inquiry is refused with a message; Finally
    ''' resets the flag because it is shared by all tests.
    ''' </summary>
    <Fact>
    Public Sub Inquiry_RefusedWhileAnotherJobRuns()
        Dim frm As DeliveryLabelForm = OpenList()
        SubKanshiMsgForm.ExecuteExists = True
        Try
            frm.GotoServerToiawase()
        Finally
            SubKanshiMsgForm.ExecuteExists = False
        End Try
        Assert.Equal({"他の処理を実行中です。しばらくしてから再度実行してください。"}, Messages)
    End Sub

    ''' <summary>
    ''' K0002 has its print date cleared and only row 1 is ticked; exactly one row is expected in
    ''' center_kari_hikiuke, for K0001 with send kind 2 and program id 420107M01P02V01, and exactly
    ''' one header gets khikiukemake_ymd.
    ''' </summary>
    <Fact>
    Public Sub KariHikiuke_SendsTheUnsentPrintedShipmentsToTheCenter()
        Exec("UPDATE T070MemberDic SET env_kbn = '0'")
        AddShipment("K0001", "T0001")
        AddShipment("K0002", "T0002")
        Exec("UPDATE T070DpcPlnTrxHer_3 SET okuriprint_ymd = NULL WHERE kanri_no = 'K0002'")
        Dim frm As DeliveryLabelForm = OpenAndTick(1)
        Assert.True(Bar(frm, "仮引受送信").Enabled)
        OnDialog = Sub(dlg) Return
        Press(frm, "仮引受送信")
        Assert.Equal({"仮引受送信が終了しました。"}, Messages)
        Assert.Equal("選択件数：0", Ctl(Of Label)(frm, "lblSelectedCnt").Text)
        Dim sent As DataRow = Query("SELECT kanri_no, tsuiseki_no, send_kbn, program_id FROM center_kari_hikiuke").Rows.Cast(Of DataRow).Single()
        Assert.Equal("K0001/T0001/2/420107M01P02V01", String.Join("/", sent.ItemArray))
        Assert.Equal(1, Query("SELECT * FROM T070DpcPlnTrxHer_3 WHERE khikiukemake_ymd IS NOT NULL").Rows.Count)
    End Sub
#End Region

#Region "運賃一括計算"
    ''' <summary>
    ''' K0001 gets an input kind, an address and size 60; K0002 gets a postal type and a weight of
    ''' 120; K0003 has a delivery date and an amount of 999. All three are ticked.
    ''' </summary>
    <Fact>
    Public Sub Fare_ComputesTheFareOfEachTickedShipmentAndSkipsDeliveredOnes()
        AddShipment("K0001", "T0001")
        AddShipment("K0002", "T0002")
        AddShipment("K0003", "T0003")
        SetColumn("T070DpcPlnTrxHer_1", "input_kbn", "K0001", "1")
        SetColumn("T070DpcPlnTrxHer_1", "todoke_kokyaku_adr1", "K0001", "東京都千代田区霞が関")
        SetColumn("T070DpcPlnTrxHer_1", "todoke_kokyaku_adr2", "K0001", "1-3-1")
        SetColumn("T070DpcPlnTrxHer_2", "size_kbn", "K0001", "60")
        SetColumn("T070DpcPlnTrxHer_2", "yubin_sbt", "K0002", "1")
        Exec("UPDATE T070DpcPlnTrxHer_2 SET shohin_jyuryo_amn = 120 WHERE kanri_no = 'K0002'")
        Exec("UPDATE T070DpcPlnTrxHer_3 SET unchin_amn = 999, haikan_sagyo_ymd = CURRENT_TIMESTAMP WHERE kanri_no = 'K0003'")
        Dim frm As DeliveryLabelForm = OpenAndTick(1, 2, 3)
        Assert.True(Bar(frm, "運賃一括計算").Enabled)
        OnDialog = Sub(dlg) Return
        Press(frm, "運賃一括計算")
        Assert.Equal({"運賃一括計算が終了しました。"}, Messages)
        Assert.Equal("選択件数：0", Ctl(Of Label)(frm, "lblSelectedCnt").Text)
        ' The three amounts of each header are expected to be equal, and K0002's weight of 120 is
        ' expected to store a threshold weight of 150.
        Assert.Equal("810/810/810", Fare("K0001"))
        Assert.Equal("180/180/180", Fare("K0002"))
        Assert.Equal(150, CInt(Query("SELECT shikii_jyuryo FROM T070DpcPlnTrxHer_2 WHERE kanri_no = 'K0002'").Rows(0)(0)))
        ' K0003, already delivered, is skipped and keeps its 999.
        Assert.Equal(999, CInt(Query("SELECT unchin_amn FROM T070DpcPlnTrxHer_3 WHERE kanri_no = 'K0003'").Rows(0)(0)))
    End Sub

    ''' <summary>
    ''' An address the fare lookup has no entry for stores zero in all three amounts, replacing the
    ''' 500 set beforehand.
    ''' </summary>
    <Fact>
    Public Sub Fare_AddressOutsideTheDictionaryStoresZero()
        AddShipment("K0001", "T0001")
        SetColumn("T070DpcPlnTrxHer_1", "input_kbn", "K0001", "1")
        SetColumn("T070DpcPlnTrxHer_1", "todoke_kokyaku_adr1", "K0001", "北海道札幌市中央区")
        SetColumn("T070DpcPlnTrxHer_2", "size_kbn", "K0001", "60")
        Exec("UPDATE T070DpcPlnTrxHer_3 SET unchin_amn = 500 WHERE kanri_no = 'K0001'")
        Dim frm As DeliveryLabelForm = OpenAndTick(1)
        OnDialog = Sub(dlg) Return
        Press(frm, "運賃一括計算")
        Assert.Equal("0/0/0", Fare("K0001"))
    End Sub

    ''' <summary>
    ''' Ends the fare product's period in the past; the enabled trash button shows the tick took
    ''' effect, so only the expiry keeps the fare button off. Finally restores the period.
    ''' </summary>
    <Fact>
    Public Sub Fare_ButtonStaysOffWhenTheFareProductHasExpired()
        AddShipment("K0001", "T0001")
        Exec("UPDATE T070MemberFarPdtDic SET apl_tmt_ymd = 20200101")
        Try
            Dim frm As DeliveryLabelForm = OpenAndTick(1)
            Assert.True(Bar(frm, "ゴミ箱へ").Enabled)
            Assert.False(Bar(frm, "運賃一括計算").Enabled)
        Finally
            Exec("UPDATE T070MemberFarPdtDic SET apl_tmt_ymd = 29991231")
        End Try
    End Sub
#End Region

#Region "監視"
    ''' <summary>
    ''' Adds a linkage row in the reverse direction, with user 144 on the receiving side, sets
    ''' constant01 of sig_kbn 70 to '1' and places a partner result for K0001; LoadTime is cleared
    ''' so that the monitor starts fresh.
    ''' </summary>
    <Fact>
    Public Sub Monitoring_TickReceivesLinkageDataOnceTheIntervalHasPassed()
        Exec("UPDATE T070MemberDic SET env_kbn = '0'")
        Exec("INSERT INTO T070MemberHndlngPlcLnkageDic (com_member_id, com_pc_id, login_user_id, syu_com_member_id, syu_com_pc_id," &
             " syu_login_user_id, apl_stt_ymd, apl_tmt_ymd) VALUES ('002', '001', '200', '001', '001', '144', 20000101, 29991231)")
        Exec("UPDATE T070SigStgMst SET constant01 = '1' WHERE sig_kbn = '70'")
        AddShipment("K0001", "T0001")
        AddPartnerResult()
        Try
            SubKanshiMsgForm.LoadTime = Nothing
            Dim frm As DeliveryLabelForm = OpenList("0")
            ' Timer1 is a non-public instance property and is read through reflection; the list
            ' opened in mode 0 is expected to have it running, with a monitor interval of 1.
            Dim timer As Timer = CType(frm.GetType().GetProperty("Timer1", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(frm), Timer)
            Assert.True(timer.Enabled)
            Assert.Equal(1, SubKanshiMsgForm.KanshiInterval)
            OnDialog = Sub(dlg) Return
            ' OnTick is called directly instead of waiting for the timer; this first tick comes
            ' before the interval has passed, so the tracking number is unchanged.
            Invoke(timer, "OnTick", EventArgs.Empty)
            Assert.Equal("T0001", TsuisekiNo("K0001"))
            ' Moving LoadTime back one hour makes the next tick due; afterwards LoadTime is
            ' expected to be due plus one hour, not the current time, so 10:00 moved back to 9:00
            ' comes back as 10:00.
            Dim due As Date = SubKanshiMsgForm.LoadTime.AddHours(-1)
            SubKanshiMsgForm.LoadTime = due
            Invoke(timer, "OnTick", EventArgs.Empty)
            Assert.Equal("T0009", TsuisekiNo("K0001"))
            Assert.Equal(due.AddHours(1), SubKanshiMsgForm.LoadTime)
            ' The received data is reported in the single monitor form, whose first list line ends
            ' with the receive message, and the list grid shows the new tracking number.
            Dim monitor As SubKanshiMsgForm = Application.OpenForms.OfType(Of SubKanshiMsgForm)().Single()
            Assert.EndsWith("出荷先連携データを受信しました。", CStr(FindAll(Of ListBox)(monitor).Single().Items(0)))
            monitor.Close()
            Assert.Equal("T0009", Ctl(Of FlexGridEx)(frm, "frgGrid")(1, "tsuiseki_no"))
            ' 受信できない連携データ：失敗を知らせ、受信の報告はしない
            Exec("INSERT INTO center_renkei (moto_member_id, moto_pc_id, kanri_no, saki_member_id, saki_pc_id, saki_user_id, del_kbn," &
                 " shipment) VALUES ('002', '001', 'K0002', '001', '001', '144', '0', 'x')")
            ' LoadTime is moved back again so that this tick is due as well.
            SubKanshiMsgForm.LoadTime = due
            Invoke(timer, "OnTick", EventArgs.Empty)
            Assert.StartsWith("センタ連携でエラーが発生しました。", Messages.Single())
            Assert.Empty(Application.OpenForms.OfType(Of SubKanshiMsgForm)())
        Finally
            ' Resets the linkage row, constant01 and the shared monitor statics so later tests
            ' start without the linkage or the timer settings.
            Exec("DELETE FROM T070MemberHndlngPlcLnkageDic WHERE com_member_id = '002'")
            Exec("UPDATE T070SigStgMst SET constant01 = '0' WHERE sig_kbn = '70'")
            SubKanshiMsgForm.LoadTime = Nothing
            SubKanshiMsgForm.KanshiInterval = 0
        End Try
    End Sub
#End Region

End Class
