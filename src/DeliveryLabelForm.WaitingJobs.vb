Option Explicit On

Imports System.Linq
Imports C1.Win.C1FlexGrid
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z02I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility.Core
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Partial Class DeliveryLabelForm
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Forms.BaseForm

#Region "運賃計算カウントstatic変数追加"
#End Region

#Region "事前申込データ更新カウント"
#End Region


    ''' <summary>
    ''' 'Pass通信利用申込専用
    ''' </summary>
    ''' <remarks>
    ''' 表示項目変更
    ''' </remarks>
    Public Sub DisplayColumnChange()
        ' The method gathers grid column names into a list and passes it, with a settings key and
        ' the grid, to a SubDispColumnChange dialog. When the dialog returns OK, the grid is laid
        ' out again through SortByTable under the same key. The list begins with a long common
        ' block and then adds a block that depends on m_startMode, so each mode offers its own set
        ' of columns.
        Dim DispColumnCheck As SubDispColumnChange
        Dim ColumnList As New List(Of String)
        Dim formname As String

        ' The key carries the start mode because each mode builds a different column list below.
        ' Without the mode suffix, modes would overwrite each other's column settings.
        formname = "420107M01P02V01" & "_" & m_startMode.ToString()
        'Pass通信利用申込専用
        If m_startMode.Equals(0) AndAlso SyukaSakiUser Then
            ' Worked keys: mode 0 with SyukaSakiUser gives "420107M01P02V01_0_1", and mode 0
            ' without it gives "420107M01P02V01_0". Mode 2 gives "420107M01P02V01_2". The extra
            ' "_1" is needed because in mode 0 a SyukaSakiUser gets a shorter list, without the
            ' two user-name columns.
            formname = formname & "_" & "1"
        End If

        ' The common block is added for every mode, and its names come first in the list in this
        ' order. The mode-specific names follow after it.
        ColumnList.Add("com_member_id")
        ColumnList.Add("com_pc_id")
        ColumnList.Add("login_group_id")
        ColumnList.Add("kanri_no")
        ColumnList.Add("meisai_no")
        ColumnList.Add("meisai_eda_no")
        ColumnList.Add("daibiki_sbt")
        ColumnList.Add("todoke_kokyakukana1_kn")
        ColumnList.Add("todoke_kokyakukana2_kn")
        ColumnList.Add("todoke_mail1_sbt")
        ColumnList.Add("todoke_mail2_adr")
        ColumnList.Add("todoke_mail2_sbt")
        ColumnList.Add("todoke_kokyaku_jis")
        ColumnList.Add("todoke_customerbar_cd")
        ColumnList.Add("saki_com_member_id")
        ColumnList.Add("saki_com_pc_id")
        ColumnList.Add("saki_login_group_id")
        ColumnList.Add("saki_login_user_id")
        ColumnList.Add("saki_login_group_nm")
        ColumnList.Add("saki_jis")
        ColumnList.Add("syuka_kokyakukana1_kn")
        ColumnList.Add("syuka_kokyakukana2_kn")
        ColumnList.Add("syuka_kokyaku_jis")
        ColumnList.Add("goirai_kokyakukana1_kn")
        ColumnList.Add("goirai_kokyakukana2_kn")
        ColumnList.Add("goirai_mail1_sbt")
        ColumnList.Add("goirai_mail2_adr")
        ColumnList.Add("goirai_mail2_sbt")
        ColumnList.Add("goirai_niokurishiji_kbn")
        ColumnList.Add("goirai_kokyaku_jis")
        ColumnList.Add("goirai_customerbar_cd")
        ColumnList.Add("moto_commember_id")
        ColumnList.Add("moto_pc_id")
        ColumnList.Add("moto_login_group_id")
        ColumnList.Add("moto_login_user_id")
        ColumnList.Add("moto_login_group_nm")
        ColumnList.Add("moto_jis")
        ColumnList.Add("shikii_jyuryo")
        ColumnList.Add("haitatsushitei_yobi_sbt")
        ColumnList.Add("yupack_seisakuwari_kbn")
        ColumnList.Add("sou_kosu")
        ColumnList.Add("daibiki_shinakazei_kingaku")
        ColumnList.Add("daibiki_shinasokin_amn")
        ColumnList.Add("horei_amn")
        ColumnList.Add("shizai_amn")
        ColumnList.Add("chosei_amn")
        ColumnList.Add("todoke_group_cd")
        ColumnList.Add("saki_renkeisoshin_ymd")
        ColumnList.Add("syori_no")
        ColumnList.Add("nimotsu_amn")
        ColumnList.Add("shiten_renkei_kbn")
        ColumnList.Add("zip_error_kbn")
        ColumnList.Add("comgyoshu_kbn")
        ColumnList.Add("kamotsushohin_cd")
        ColumnList.Add("tokushuyuso_kbn")
        ColumnList.Add("jigyoshoshishobako_kbn")
        ColumnList.Add("chakuunchin_cd")
        ColumnList.Add("shiharai_kbn")
        ColumnList.Add("tokuryokin_sbt")
        ColumnList.Add("ryokin_taikei_kbn")
        ColumnList.Add("ryokin_sizeorjyuryo")
        ColumnList.Add("ryokin_calc_kbn")
        ColumnList.Add("ryokin_calc_error_kbn")
        ColumnList.Add("shohizei_bear_kbn")
        ColumnList.Add("shohizei_calc_kbn")
        ColumnList.Add("hikikaekin_calc_sbt")
        ColumnList.Add("sashidashi_zip")
        ColumnList.Add("sashidashi_ken_jis")
        ColumnList.Add("sashidashi_shiku_jis")
        ColumnList.Add("chitai_kbn")
        ColumnList.Add("kofu_sbt")
        ColumnList.Add("matome_sokin_amn")
        ColumnList.Add("syuyaku_ymd")
        ColumnList.Add("hikaeprint_ymd")
        ColumnList.Add("yoyakumake_ymd")
        ColumnList.Add("khikiukemake_ymd")
        ColumnList.Add("tsuiseki_no_ymd")
        ColumnList.Add("unchincalc_ymd")
        ColumnList.Add("todoke_mailmake_ymd")
        ColumnList.Add("goirai_mailsoshin_ymd")
        ColumnList.Add("oguchifdmake_ymd")
        ColumnList.Add("okuripreprint_ymd")
        ColumnList.Add("jiko_sagyo_ymd")
        ColumnList.Add("hai_statussyuyaku_cd")
        ColumnList.Add("hai_statusmeisai_cd")
        ColumnList.Add("syukkamotosaki_kbn")
        ColumnList.Add("input_kbn")
        ColumnList.Add("input_hojo_kbn")
        ColumnList.Add("unchin_siyo_kbn")
        ColumnList.Add("yumail_spsiyo_kbn")
        ColumnList.Add("trans_sokosu_suryo")
        ColumnList.Add("trans_fukusuko_suryo")
        ColumnList.Add("trans_daibiki_shinadai_kingaku")
        ColumnList.Add("trans_daibiki_shinashohizei_kingaku")
        ColumnList.Add("trans_kamotsu_amn")
        ColumnList.Add("trans_shohin_jyuryo")
        ColumnList.Add("trans_shikii_jyuryo")
        ColumnList.Add("trans_songaiyosyo_amn")
        ColumnList.Add("del_kbn")
        ColumnList.Add("update_kbn")
        ColumnList.Add("over_25kg_kbn")
        ColumnList.Add("goirai_todokehagaki_kbn")
        ColumnList.Add("yupack_suryowari_kbn")

        ' Only modes 0, 1 and 2 add mode-specific columns. Any other mode passes just the common
        ' list above.
        Select Case m_startMode
            ' Mode 0 adds okurijyo_place_kbn and three blocks: the saki address block, the
            ' syuka_kokyaku block and the moto address block. It then ends with shohin_suryo.
            Case 0
                ColumnList.Add("okurijyo_place_kbn")
                'Pass通信利用申込専用
                If Not SyukaSakiUser Then
                    ' For a SyukaSakiUser, both saki_login_user_nm and moto_login_user_nm are left
                    ' out. That difference is why the key gained the "_1" suffix above.
                    ColumnList.Add("saki_login_user_nm")
                End If

                ColumnList.Add("saki_zip")
                ColumnList.Add("saki_tel")
                ColumnList.Add("saki_adr_banchi")
                ColumnList.Add("saki_adr_gou")
                ColumnList.Add("saki_adr_biru")
                ColumnList.Add("saki_okuri_inf_kbn")
                ColumnList.Add("saki_okuri_inf_mail_adr")
                ColumnList.Add("syuka_iraisaki_tensho_cd")
                ColumnList.Add("lin_shop_nm")
                ColumnList.Add("syuka_kokyaku_zip")
                ColumnList.Add("syuka_kokyaku_adr1")
                ColumnList.Add("syuka_kokyaku_adr2")
                ColumnList.Add("syuka_kokyaku_adr3")
                ColumnList.Add("syuka_kokyaku1_nm")
                ColumnList.Add("syuka_kokyaku2_nm")
                ColumnList.Add("syuka_keisho_kbn")
                ColumnList.Add("syuka_kokyaku_tel")
                'Pass通信利用申込専用
                If Not SyukaSakiUser Then
                    ColumnList.Add("moto_login_user_nm")
                End If
                ColumnList.Add("moto_zip")
                ColumnList.Add("moto_tel")
                ColumnList.Add("moto_adr_banchi")
                ColumnList.Add("moto_adr_gou")
                ColumnList.Add("moto_adr_biru")
                ColumnList.Add("shohin_suryo")

            ' Mode 1 adds only the syuka_kokyaku block and shohin_suryo, with no saki or moto
            ' columns.
            Case 1
                ColumnList.Add("syuka_iraisaki_tensho_cd")
                ColumnList.Add("lin_shop_nm")
                ColumnList.Add("syuka_kokyaku_zip")
                ColumnList.Add("syuka_kokyaku_adr1")
                ColumnList.Add("syuka_kokyaku_adr2")
                ColumnList.Add("syuka_kokyaku_adr3")
                ColumnList.Add("syuka_kokyaku1_nm")
                ColumnList.Add("syuka_kokyaku2_nm")
                ColumnList.Add("syuka_keisho_kbn")
                ColumnList.Add("syuka_kokyaku_tel")
                ColumnList.Add("shohin_suryo")

            ' Mode 2 always includes both user-name columns, whatever SyukaSakiUser is. It adds
            ' the saki and moto blocks and field_yobi07, but no syuka_kokyaku columns.
            Case 2
                ColumnList.Add("saki_login_user_nm")
                ColumnList.Add("saki_zip")
                ColumnList.Add("saki_tel")
                ColumnList.Add("saki_adr_banchi")
                ColumnList.Add("saki_adr_gou")
                ColumnList.Add("saki_adr_biru")
                ColumnList.Add("saki_okuri_inf_kbn")
                ColumnList.Add("saki_okuri_inf_mail_adr")
                ColumnList.Add("moto_login_user_nm")
                ColumnList.Add("moto_zip")
                ColumnList.Add("moto_tel")
                ColumnList.Add("moto_adr_banchi")
                ColumnList.Add("moto_adr_gou")
                ColumnList.Add("moto_adr_biru")
                ColumnList.Add("field_yobi07")
        End Select

        ' The same formname goes to the dialog here and to SortByTable below, so both act on one
        ' key. Keep the two in step if the key format changes.
        DispColumnCheck = New SubDispColumnChange(formname, frgGrid, ColumnList)

        ' フォームが閉じたら
        If DispColumnCheck.ShowDialog() = DialogResult.OK Then
            ' The grid is re-laid out only on OK. A cancelled dialog leaves the current column
            ' layout untouched.
            frgGrid.SortByTable(formname, frgGrid.Name)
        End If
        ' A form shown with ShowDialog is hidden, not disposed, when it closes. It must therefore
        ' be disposed explicitly here.
        DispColumnCheck.Dispose()
    End Sub

    ''' <summary>
    ''' 配達状況照会実行ボタンのクリックイベント処理
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Sub GotoServerToiawase()
        ' 監視メッセージフォームが表示中であれば何もせずに処理終了
        If SubKanshiMsgForm.ExecuteExists Then
            ' ExecuteExists is the same flag Timer1_Tick checks before it starts a timed receive.
            ' While it is set, this inquiry and the timed receive do not overlap. Leaving here
            ' happens before the Try, so the flag and the lock are left as they were.
            MessageBox.Show(MessageManger.GetMessage("E0742019093"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' The flag is raised before the lock is requested. Any timer tick during the lock call or
        ' the waiting dialog is therefore skipped.
        SubKanshiMsgForm.ExecuteExists = True

        Dim T070XclCtlLockResultMessage As String = String.Empty

        Dim LockResult As Boolean
        Dim seq_from As String
        Dim seq_to As String

        Dim UnLockResultMessage As String

        Try
            ' Both bounds are 24 characters, from all zeros to all 'Z'. Every key of that length
            ' made of digits and capital letters falls between them.
            seq_from = "000000000000000000000000"
            seq_to = "ZZZZZZZZZZZZZZZZZZZZZZZZ"
            'データをロック
            LockResult = T070XclCtl.LockRec(MAIN_PG_ID, NetShokai_PG_ID, _
                               Kosin_Kbn, seq_from, seq_to, _
                               T070XclCtlLockResultMessage)
            ' Exit Sub here is inside the Try, so the Finally still runs. The flag is cleared and
            ' UnLockRec is called even on this path.
            If Not LockResult Then
                MessageBox.Show(T070XclCtlLockResultMessage, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If


            ' Name is not set to any of the job names that ProcessWithWaitingForm tests. When that
            ' method handles this form, it takes its final Else branch, the server inquiry.
            Dim waiting As WaitingForm = New WaitingForm(Me)
            If waiting.ShowDialog() = DialogResult.OK Then
                ' The same message ID is shared by several jobs. The second argument supplies the
                ' job name shown in the text.
                MessageBox.Show(MessageManger.GetMessage("I0742010205", "配達状況照会"), "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' The grid is searched again only when the waiting form ends with OK, so the grid
                ' is not reloaded after a failed or cancelled run.
                Search(False)
            End If

        Catch ex As Exception
            ' An exception goes back to the caller, but only after the Finally has cleared the
            ' flag and tried to unlock.
            Throw ex
        Finally
            ' The flag is cleared before unlocking. An unlock failure only shows a message and
            ' does not leave the flag set.
            SubKanshiMsgForm.ExecuteExists = False

            'データをアンロック
            UnLockResultMessage = String.Empty
            ' The unlock names the same MAIN_PG_ID and NetShokai_PG_ID pair as the lock, but
            ' passes no key range.
            If Not T070XclCtl.UnLockRec(MAIN_PG_ID, NetShokai_PG_ID, UnLockResultMessage) Then
                MessageBox.Show(UnLockResultMessage, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        End Try


    End Sub

    ''' <summary>
    ''' メーラー連携ボタンのクリックイベント処理（チェックされている行が対象）
    ''' </summary>
    Public Sub MailerRenkei()
        ' The kanri_no of each checked row is collected in grid order, starting from row 1. With
        ' nothing checked, the list is empty and the form still opens.
        Dim lstKANRI_NO As New List(Of String)
        For i As Integer = 1 To frgGrid.Rows.Count - 1
            If CBool(frgGrid(i, "選択")) Then lstKANRI_NO.Add(CStr(frgGrid(i, "kanri_no")))
        Next
        ' Nothing is searched again after this form closes, unlike the WaitingForm jobs in this
        ' file.
        Dim frm As New Sub420107M01P02V01_1(lstKANRI_NO)
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' 仮引受送信ボタンのクリックイベント処理
    ''' </summary>
    Public Sub KariHikiukeSousin()
        ' The Name "GotoKariSousin" selects the send branch of ProcessWithWaitingForm. Unlike
        ' GotoServerToiawase, no ExecuteExists flag and no record lock are taken here.
        Dim waiting As New WaitingForm(Me)
        waiting.Name = "GotoKariSousin"
        If waiting.ShowDialog() = DialogResult.OK Then
            MessageBox.Show(MessageManger.GetMessage("I0742010205", "仮引受送信"), "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Search(False)
        End If
    End Sub

    ''' <summary>
    ''' 運賃一括計算ボタンのクリックイベント処理
    ''' </summary>
    Public Sub UnchinIkkatsuKeisan()
        ' The Name "UnchinUpdate" selects the fare calculation branch. That branch reads the
        ' checked rows of frgGrid, so the checks must be set before this is called.
        Dim waiting As New WaitingForm(Me)
        waiting.Name = "UnchinUpdate"
        If waiting.ShowDialog() = DialogResult.OK Then
            MessageBox.Show(MessageManger.GetMessage("I0742010205", "運賃一括計算"), "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Search(False)
        End If
    End Sub

    ''' <summary>
    ''' 監視タイマー：監視開始時刻から監視間隔（時間）が過ぎ、ほかの処理が実行中でなければ出荷先連携データを受信し、監視メッセージを表示する（受信があれば再検索）
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        ' Worked example: with LoadTime 9:00 and KanshiInterval 2, every tick before 11:00 leaves
        ' at once. A tick at 11:00 or later goes on. Ticks are also dropped while ExecuteExists is
        ' set.
        If SubKanshiMsgForm.ExecuteExists OrElse Now < SubKanshiMsgForm.LoadTime.AddHours(SubKanshiMsgForm.KanshiInterval) Then Exit Sub
        ' LoadTime moves by one interval, not to Now, so the schedule stays on 9:00, 11:00, 13:00.
        ' After a long busy spell, for example until 14:30, later ticks catch up one slot at a
        ' time, each running a receive. It moves before the dialog, so a failed receive is not
        ' retried for the same slot.
        SubKanshiMsgForm.LoadTime = SubKanshiMsgForm.LoadTime.AddHours(SubKanshiMsgForm.KanshiInterval)
        Dim waiting As New WaitingForm(Me)
        waiting.Name = "SyukaJusin"
        ' 受信できて出荷先連携データ受信件数がある場合は監視メッセージに出し、再検索する
        If waiting.ShowDialog() = DialogResult.OK AndAlso CenterServiceAction.SyukaDataRcvCnt > 0 Then
            SubKanshiMsgForm.AddMessage(MessageManger.GetMessage("I0742010038"))
            Search(False)
        End If
        ' The monitor form is refreshed after every run, whether or not anything was received.
        SubKanshiMsgForm.RefreshForm()
    End Sub

    ''' <summary>
    ''' WaitingFormを伴う処理を実行
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Function ProcessWithWaitingForm(ByVal argWtingForm As WaitingForm) As Boolean
        ' The job is chosen by the waiting form's Name. Any Name not matched below runs the server
        ' inquiry. Every exception is caught at the bottom and turned into False, so callers never
        ' see it.
        Try

            ' The Name string comparisons are exact. A typo in a caller's Name silently falls
            ' through to the server inquiry branch.
            If argWtingForm.Name = "GotoKariSousin" Then
                'データ送信処理
                Dim result As String
                ' The count is reset before every send so it reflects only this run. A non-empty
                ' return from SendData is treated as the error text.
                SendDataCount = 0
                result = CenterServiceAction.SendData(Byd.Connection.DataAccess.GetInstance, "2", SystemContext.LoginUserID, MAIN_PG_ID, SendDataCount)
                If result <> String.Empty Then
                    'デフォルトデータ作成異常
                    MessageBox.Show(result, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

            ElseIf argWtingForm.Name = "SyukaJusin" Then

                ' 出荷先連携データ受信
                argWtingForm.SetMessage("出荷先連携データ受信中．．．")
                ' bRet's starting value is overwritten by the linkage call before it is ever read.
                Dim bRet As Boolean = True
                Dim ExecFlg As New CenterServiceAction.ExecuteFlg
                Dim retMsg As String = String.Empty
                ExecFlg.YUPAC_YOYAKU = False
                ExecFlg.YUBIN_YOYAKU = False
                ExecFlg.MAIL_RENKEI = False
                ExecFlg.SYUKKASAKI_RENKEI_MOTO_SEND = False
                ExecFlg.SYUKKASAKI_RENKEI_SAKI_SEND = False
                ' Of all the linkage flags, only the receive flag is set for this job.
                ExecFlg.SYUKKASAKI_RENKEI_RECV = True

                ' This receive passes Me.FormID. On failure, retMsg holds the text that is shown.
                bRet = CenterServiceAction.ExecuteCenterLinkageAction(ExecFlg, SystemContext.LoginUserID, _
                                                                        Me.FormID, retMsg)
                ' Returning False makes the dialog result something other than OK, as the callers
                ' test it. Timer1_Tick then skips its message and search.
                If Not bRet Then
                    MessageBox.Show(retMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

            ElseIf argWtingForm.Name = "UnchinUpdate" Then
                argWtingForm.SetMessage("運賃計算処理中．．．")

                'データグリッドにより更新処理
                Dim dt As DataTable = New DataTable
                ' seq_no grows only on checked rows, so numbering has no gaps. Example: if rows 2
                ' and 5 are checked, the table gets (0, kanri_no of row 2) and (1, kanri_no of row
                ' 5).
                Dim seq_no As Integer = 0
                ' sort_seq keeps the selected rows in grid order. value01 carries each row's
                ' kanri_no.
                dt.Columns.Add("sort_seq")
                dt.Columns.Add("value01")
                ' The loop starts at 1, so row 0 is never read as a data row.
                For i As Integer = 1 To frgGrid.Rows.Count - 1
                    ' This branch converts the cell to Boolean. The customer-master branch below
                    ' instead compares the cell text with "True".
                    If CType(frgGrid(i, "選択"), Boolean) Then
                        dt.Rows.Add(seq_no, CStr(frgGrid(i, "kanri_no")))
                        seq_no += 1
                    End If
                Next
                ' 搭載データを一時テーブルに挿入
                If dt.Rows.Count > 0 Then
                    ' When no row is checked, the work table is not written, but the fare
                    ' calculation below still runs.
                    service.UpdateT070WrkTblFwdDat(dt, "420107M01P02V01_Unchin")
                End If


                ' Counters are reset each run so the totals reported after the run cover only this
                ' run.
                m_UnchinCount = 0
                m_UnchinSuccess = 0
                m_UnchinError = 0

                ' Zip init must succeed before JIS init. If JIS init fails, FinZip and EndZip undo
                ' the zip init before throwing. Once both are up, the Finally releases them in every
                ' case, including when UnchinUpdate throws.
                If SearchJisBridge.ShrJIS_InitZip() = -1 Then
                    ' This exception, like any other in this method, is caught at the bottom. It
                    ' is shown as a system error and turned into False.
                    Throw New ApplicationException("住所検索エンジン起動エラー")
                End If
                If SearchJisBridge.ShrJIS_InitJis() = -1 Then
                    SearchJisBridge.ShrJIS_FinZip()
                    SearchJisBridge.ShrJIS_EndZip()
                    Throw New ApplicationException("住所検索エンジン起動エラー")
                End If

                Try
                    ' The three counters are handed to UnchinUpdate, which receives them after
                    ' they were zeroed above.
                    UnchinPrintEntity.UnchinUpdate(argWtingForm, m_UnchinCount, m_UnchinSuccess, m_UnchinError)
                Finally
                    ' Release order is FinZip, then FinJis, then EndZip. The JIS-failure path
                    ' above uses FinZip then EndZip, without FinJis.
                    SearchJisBridge.ShrJIS_FinZip()
                    '住所検索エンジン JIS読込解除
                    SearchJisBridge.ShrJIS_FinJis()
                    SearchJisBridge.ShrJIS_EndZip()
                End Try

            ElseIf argWtingForm.Name = "OtodokeInformationInsert" Then

                argWtingForm.SetMessage("顧客マスタ登録中．．．")

                Dim da As Byd.Connection.DataAccess
                Dim Wt_dt As DataTable
                ' DirectCast requires the grid's DataSource to be a DataTable. Anything else
                ' throws and ends in the catch-all below.
                Dim frg_dt As DataTable = DirectCast(frgGrid.DataSource, DataTable)

                ' Wt_dt copies the grid table's columns and adds seq_no, which holds the grid row
                ' index of each copied row.
                Wt_dt = frg_dt.Clone
                ' seq_no is appended as the last column. This matches the order in which the grid
                ' index is appended after each row's ItemArray below.
                Wt_dt.Columns.Add("seq_no", GetType(Integer))
                Wt_dt.AcceptChanges()

                ' The constructor argument only sets the list's starting capacity. The list is
                ' cleared and refilled for each copied row.
                Dim oValues As New List(Of Object)(Wt_dt.Columns.Count)
                Dim Prog_percent As Integer = 0
                Dim Prog_j As Integer
                ' Prog_line starts at -1, which no percentage divided by 10 can equal. The first
                ' processed row therefore always updates the message.
                Dim Prog_line As Integer = -1
                Dim ErrKey As New List(Of String)
                da = Byd.Connection.DataAccess.GetInstance

                '----2015 Start ｱﾗｰﾄ機能追加の対応 --------------
                Dim DataInsert As Boolean = False  'DBへのデータの登録有無を判断するために使用する
                Dim GridKokyakuKey As String

                ' This loop starts at row 0, unlike the other grid loops in this file, which start
                ' at row 1.
                For i As Integer = 0 To frgGrid.Rows.Count - 1
                    ' A row counts as selected only when the cell's text is exactly "True".
                    If CStr(frgGrid(i, "選択")).Equals("True") Then

                        ' フィルター内で使用する管理番号
                        Dim fvGridKanriNo As KanriNoRowFilter = New KanriNoRowFilter()
                        ' The filter object holds the kanri_no so that its SearchKanriNo method
                        ' can be passed as the predicate to FirstOrDefault.
                        fvGridKanriNo.KanriNo = ReplaceNullValueAsString(frgGrid(i, "kanri_no"), String.Empty)

                        ' FirstOrDefault takes the first table row with this kanri_no. If the
                        ' kanri_no is not found, nothing is copied for that grid row.
                        Dim row As System.Data.DataRow = frg_dt.AsEnumerable().FirstOrDefault(AddressOf fvGridKanriNo.SearchKanriNo)

                        If row IsNot Nothing Then
                            oValues.Clear()
                            ' Values are taken from the DataTable row found by kanri_no, not read
                            ' cell by cell from the grid. The grid index i is then added as
                            ' seq_no.
                            oValues.AddRange(row.ItemArray)
                            oValues.Add(i)
                            Wt_dt.Rows.Add(oValues.ToArray)

                            ' 運賃計算子に搭載されているままの項目値の場合(※初期値)トリム処理後スペースになる為ジャンプ時には考慮
                            GridKokyakuKey = ReplaceNullValueAsString(frgGrid.Rows(i)("todoke_kokyaku_key_cd"), String.Empty).Trim
                            ' 届け先顧客Keyが同じレコードがグリッドに複数存在する
                            If ErrKey.Contains(GridKokyakuKey) Then
                                ' All master writes come after this loop. Returning here therefore
                                ' ends the job with nothing inserted or updated. Example: keys
                                ' "A", "", "", "A" stop at the fourth row, while repeated blanks
                                ' pass.
                                MessageBox.Show(MessageManger.GetMessage("E0742019112"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return False
                            End If

                            ' Blank keys are never stored in ErrKey and never looked up. Any
                            ' number of blank-key rows may be selected together.
                            If GridKokyakuKey <> String.Empty Then
                                ' 届け先顧客Key退避
                                ErrKey.Add(GridKokyakuKey)
                                ' The master is queried only until one selected key is found to
                                ' exist already. DataInsert then means at least one selected
                                ' recipient is already registered.
                                If Not DataInsert Then

                                    ' アラート対象新規作成レコード件数用のクエリを実行
                                    Dim dtKokyakuChk As DataTable = T070CliMst.GetAllKokyakuDataByID(GridKokyakuKey,
                                                                                                     SystemContext.LoginUserID,
                                                                                                     SystemContext.LoginGroupID,
                                                                                                     "2",
                                                                                                     Nothing) ' [引数]帳票名
                                    ' アラート対象新規作成レコードが存在する場合→DataInsertフラグを立てる
                                    If dtKokyakuChk.Rows.Count > 0 Then DataInsert = True

                                End If
                            End If
                        End If
                    End If
                Next
                '----2015 End ｱﾗｰﾄ機能追加の対応 --------------

                Wt_dt.AcceptChanges()

                ' All six counters start at zero for each run. InsertData and UpdateData receive
                ' them to count attempts, successes and errors.
                m_KokyakuInsertCount = 0
                m_KokyakuInsertSuccess = 0
                m_KokyakuInsertError = 0
                m_KokyakuUpdateCount = 0
                m_KokyakuUpdateSuccess = 0
                m_KokyakuUpdateError = 0

                ' When no selected key exists in the master, every row is inserted without another
                ' lookup. When some do exist, the user decides whether those rows are updated or
                ' left alone.
                If DataInsert Then
                    ' アラート対象新規作成レコードが存在する場合
                    If MessageBox.Show(MessageManger.GetMessage("I0742010046"), "確認", _
                        MessageBoxButtons.YesNo, _
                        MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then '出力
                        ' On Yes, every copied row is looked up again by its key and is either
                        ' inserted or updated.
                        For i = 0 To Wt_dt.Rows.Count - 1

                            Dim dr As DataRow = Wt_dt.Rows(i)
                            ' 顧客データが既に存在しているかチェック
                            Dim KokyakuKey As String = ReplaceNullValueAsString(Wt_dt.Rows(i).Item("todoke_kokyaku_key_cd"), String.Empty).Trim
                            Dim dtKokyaku As DataTable = T070CliMst.GetAllKokyakuDataByID(KokyakuKey, _
                                                                                        SystemContext.LoginUserID, _
                                                                                        SystemContext.LoginGroupID, _
                                                                                        "2", _
                                                                                        Nothing) ' [引数]帳票名

                            ' A blank key, or a key with no master row, is inserted. A non-blank
                            ' key that is found is updated.
                            If KokyakuKey = String.Empty Or dtKokyaku.Rows.Count < 1 Then    ' 新規登録
                                T070CliMst.InsertData(da, dr, m_KokyakuInsertCount, m_KokyakuInsertSuccess, m_KokyakuInsertError)
                            ElseIf KokyakuKey <> String.Empty And dtKokyaku.Rows.Count > 0 Then '更新
                                T070CliMst.UpdateData(da, dr, KokyakuKey, m_KokyakuUpdateCount, m_KokyakuUpdateSuccess, m_KokyakuUpdateError)
                            End If

                            Prog_j = i + 1
                            ' Integer division keeps the percentage whole. Example with 7 rows: 1
                            ' gives 14, shown as 10%; 2 gives 28, shown as 20%; 3 gives 42, shown
                            ' as 40%, skipping 30%. The last row gives 100%. The row count is at
                            ' least 1 inside the loop, so there is no division by zero.
                            Prog_percent = Prog_j * 100 \ Wt_dt.Rows.Count
                            ' The message changes only when the tens digit changes, so a large run
                            ' does not redraw the waiting form on every row.
                            If Prog_percent \ 10 <> Prog_line Then
                                Prog_line = Prog_percent \ 10
                                argWtingForm.SetMessage("顧客マスタ登録中．．．" & (Prog_line * 10).ToString & "%")
                            End If
                        Next
                    Else '非出力変更処理

                        ' On No, existing recipients are left unchanged and only new ones are
                        ' inserted. Progress moves only on inserts, so it may stop short of 100%.
                        For i = 0 To Wt_dt.Rows.Count - 1
                            ' Each row is still looked up here, because only the lookup tells
                            ' which rows are new.
                            Dim dr As DataRow = Wt_dt.Rows(i)
                            Dim KokyakuKey As String = ReplaceNullValueAsString(Wt_dt.Rows(i).Item("todoke_kokyaku_key_cd"), String.Empty).Trim
                            Dim dtKokyaku As DataTable = T070CliMst.GetAllKokyakuDataByID(KokyakuKey, _
                                                                                        SystemContext.LoginUserID, _
                                                                                        SystemContext.LoginGroupID, _
                                                                                        "2", _
                                                                                        Nothing) ' [引数]帳票名

                            If KokyakuKey = String.Empty Or dtKokyaku.Rows.Count < 1 Then    ' 新規登録
                                T070CliMst.InsertData(da, dr, m_KokyakuInsertCount, m_KokyakuInsertSuccess, m_KokyakuInsertError)
                                Prog_j = i + 1
                                Prog_percent = Prog_j * 100 \ Wt_dt.Rows.Count
                                If Prog_percent \ 10 <> Prog_line Then
                                    Prog_line = Prog_percent \ 10
                                    argWtingForm.SetMessage("顧客マスタ登録中．．．" & (Prog_line * 10).ToString & "%")
                                End If
                            End If

                        Next
                    End If
                Else
                    ' アラート対象新規作成レコードが存在しない場合
                    For i = 0 To Wt_dt.Rows.Count - 1
                        ' No selected key was found in the master, so every row is inserted
                        ' without a further lookup.
                        Dim dr As DataRow = Wt_dt.Rows(i)
                        T070CliMst.InsertData(da, dr, m_KokyakuInsertCount, m_KokyakuInsertSuccess, m_KokyakuInsertError)
                        Prog_j = i + 1
                        Prog_percent = Prog_j * 100 \ Wt_dt.Rows.Count
                        If Prog_percent \ 10 <> Prog_line Then
                            Prog_line = Prog_percent \ 10
                            argWtingForm.SetMessage("顧客マスタ登録中．．．" & (Prog_line * 10).ToString & "%")
                        End If
                    Next
                End If
                ' Accepting changes after the writes marks all rows in the work table as
                ' unchanged.
                Wt_dt.AcceptChanges()

            Else
                ' サーバー問い合わせ処理
                CenterServiceAction.ServerToiawase()
                'Pass通信利用申込専用
                If m_startMode = 1 Or SyukaSakiUser Then
                    ' Or evaluates both sides. The extra receive runs for start mode 1 or for a
                    ' SyukaSakiUser.
                    Dim comrow As DataRow = T070MemberDic.GetCurrentComMemberInfo()
                    If Not comrow Is Nothing Then
                        ' A null env_kbn becomes an empty string and does not equal "0", so no
                        ' receive happens then.
                        If ReplaceNullValueAsString(comrow("env_kbn"), String.Empty).Equals("0") Then
                            Dim bRet As Boolean = True
                            Dim ExecFlg As New CenterServiceAction.ExecuteFlg
                            Dim retMsg As String = String.Empty
                            ' Only the receive flag is set here. The other flags are not assigned,
                            ' unlike in the SyukaJusin branch.
                            ExecFlg.SYUKKASAKI_RENKEI_RECV = True
                            ' The form ID is passed empty here, unlike the receive job above, which
                            ' passes FormID.
                            bRet = CenterServiceAction.ExecuteCenterLinkageAction(ExecFlg, _
                                                                                  SystemContext.LoginUserID, _
                                                                                  String.Empty, _
                                                                                  retMsg)
                            If Not bRet Then
                                MessageBox.Show(retMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return False
                            End If
                            ' 出荷先連携データ受信件数がある場合照会を行う
                            If CenterServiceAction.SyukaDataRcvCnt > 0 Then
                                MessageBox.Show(MessageManger.GetMessage("I0742010038"), "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                ' This search runs while the waiting dialog is still open.
                                ' GotoServerToiawase searches again after an OK result, so the
                                ' grid can be loaded twice in one run.
                                Search(False)
                            End If

                        End If
                    End If
                End If

            End If

            ' Every branch that does not return False reaches this point. That includes the
            ' customer-master branch, whichever answer the user gave.
            Return True

        Catch ex As Exception
            ' This box has only an OK button and no icon, and it shows the exception's message
            ' text.
            MessageBox.Show("処理中にシステムエラーが発生しました。" & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK)
            Return False
        End Try
    End Function

End Class
