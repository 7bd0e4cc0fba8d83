' Handles the delivery label list's cancel action, its menu jumps to other screens, the popups for
' new Yu-Pack and Yubin entries, and the handoff of selected rows to aggregated printing. Delete
' runs in a fixed order: a pre-check, a shared busy flag, a lock on the range of selected
' kanri_no, a center linkage call, one transaction of physical or logical deletes, a second
' linkage call, and a grid refresh. The busy flag and the lock are released in Finally on every
' path out. All methods read the checked 選択 column of frgGrid and the current m_startMode, and
' most pass work on to the service object.
Imports jp.pelrora.LabelPrintClient.H06P01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Viewer
Imports System.Text
Imports Byd.Connection
Imports System.Transactions
Imports jp.pelrora.LabelPrintClient.Z01I01V01.CenterInterface.Mode
Imports jp.pelrora.LabelPrintClient.Z05I01V01.Mode
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z02I01V01

Partial Public Class DeliveryLabelForm
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Forms.BaseForm

    ''' <summary>
    ''' 取消ボタンクリック
    ''' </summary>
    Public Sub Delete()

        ' One DataAccess instance is passed to every PhysicalDelete and LogicDelete call, so all
        ' rows deleted in one run share the transaction opened after confirmation and committed
        ' once at the end.
        Dim da As DataAccess = DataAccess.GetInstance()

        ''運用テーブルの取得
        Dim currentT070 As DataRow
        ' When the member record is Nothing, or env_kbn is not "0", the pre-check and both center
        ' linkage calls below are skipped.
        currentT070 = T070MemberDic.GetCurrentComMemberInfo()

        ''処理のモード、区分をチェックする
        If (m_startMode = 0 AndAlso (Not gomiSearchFlg) AndAlso (Not currentT070 Is Nothing) AndAlso Utility.Core.ReplaceNullValueAsString(currentT070("env_kbn"), String.Empty).Equals("0")) Then
            ' DefaultView.ToTable copies only the rows the view currently exposes, so rows hidden
            ' by a view filter are not checked here.
            Dim dtGomi As DataTable = DirectCast(frgGrid.DataSource, DataTable).DefaultView.ToTable()
            If dtGomi IsNot Nothing Then
                ''ごみを選択していないことが確認されました場合
                Dim sqlSentaku As String
                ' A checked row is blocked when yubin_sbt is 0, yoyakumake_ymd is empty, and both
                ' okuriprint_ymd and tsuiseki_no_ymd are set. One such row stops the whole delete,
                ' which exits before the busy flag is set, so there is nothing to release.
                sqlSentaku = "[選択] = True "
                sqlSentaku = sqlSentaku & "AND yubin_sbt = 0 "
                sqlSentaku = sqlSentaku & "AND yoyakumake_ymd IS NULL "
                sqlSentaku = sqlSentaku & "AND okuriprint_ymd IS NOT NULL "
                sqlSentaku = sqlSentaku & "AND tsuiseki_no_ymd IS NOT NULL "
                Dim retrv As DataRow()
                retrv = dtGomi.Select(sqlSentaku)
                If retrv.Count >= 1 Then
                    MessageBox.Show(Z01I01V01.Utility.MessageManger.GetMessage("E0742019118"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

            End If

        End If

        ' ExecuteExists is a shared flag that marks a run in progress. It is set just below and
        ' cleared in Finally, so a second call is refused while one is still running.
        If Z01I01V01.SubKanshiMsgForm.ExecuteExists Then
            MessageBox.Show(Z01I01V01.Utility.MessageManger.GetMessage("E0742019093"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' The flag is set before Try. Every later Exit Sub inside the Try still passes through
        ' Finally, which resets the flag and releases the lock.
        Z01I01V01.SubKanshiMsgForm.ExecuteExists = True

        Dim i As Integer
        Dim startCellKANRI_NO As String
        Dim endCellKANRI_NO As String
        Dim ErrInfo As String

        Dim flg As CenterServiceAction.ExecuteFlg
        Dim success As Boolean

        Try

            startCellKANRI_NO = ""
            endCellKANRI_NO = ""
            ' Starting at row 1, this finds the smallest and largest trimmed kanri_no among
            ' checked rows by string comparison. For example, "0005", "0012" and "0003" give start
            ' "0003" and end "0012". Values of different lengths compare by character, so "10"
            ' sorts before "9".
            For i = 1 To frgGrid.Rows.Count - 1
                If frgGrid(i, "選択") = True Then
                    If (startCellKANRI_NO = "" And endCellKANRI_NO = "") Then
                        startCellKANRI_NO = frgGrid(i, "kanri_no").ToString.Trim
                        endCellKANRI_NO = frgGrid(i, "kanri_no").ToString.Trim
                    Else
                        If (frgGrid(i, "kanri_no").ToString.Trim > endCellKANRI_NO) Then
                            endCellKANRI_NO = frgGrid(i, "kanri_no").ToString.Trim
                        End If
                        If (frgGrid(i, "kanri_no").ToString.Trim < startCellKANRI_NO) Then
                            startCellKANRI_NO = frgGrid(i, "kanri_no").ToString.Trim
                        End If
                    End If
                End If
            Next

            ' A lock is requested only when at least one row is checked. Finally calls UnLockRec
            ' either way.
            If startCellKANRI_NO <> "" And endCellKANRI_NO <> "" Then
                Dim strLockMsg As String = String.Empty
                Dim lockResult As Boolean = T070XclCtl.LockRec(MAIN_PG_ID,
                                                              Sakujo_PG_ID,
                                                              Sakujo_Kbn,
                                                              startCellKANRI_NO,
                                                              endCellKANRI_NO,
                                                              strLockMsg)
                ' On a failed lock, strLockMsg is shown as the error text and nothing is deleted.
                If lockResult = False Then
                    MessageBox.Show(strLockMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If


            ''中央連携 Ver.1.4.1 追加対象
            If Not currentT070 Is Nothing AndAlso Utility.Core.ReplaceNullValueAsString(currentT070("env_kbn"), String.Empty).Equals("0") Then
                ''=================================================================================================================
                ''中央連携 Ver.1.4.1 追加対象
                ''=================================================================================================================
                ''出荷先業者連携:開始1-1
                ''*****************************************************************************************************************
                ''出荷先業者ユーザーか確認
                flg = New CenterServiceAction.ExecuteFlg
                ' The receive-side linkage flag is set in mode 1 or for a SyukaSakiUser. This call
                ' runs before anything is deleted.
                If m_startMode = 1 Or SyukaSakiUser Then
                    flg.SYUKKASAKI_RENKEI_RECV = True
                End If

                ''取消一覧表示時の連携情報更新中央連携処理
                ErrInfo = String.Empty
                success = CenterServiceAction.ExecuteCenterLinkageAction(flg,
                                                                         SystemContext.LoginUserID,
                                                                         String.Empty,
                                                                         ErrInfo)
                ' A failure here exits before any transaction is opened. Finally still clears the
                ' flag and unlocks.
                If success = False Then
                    MessageBox.Show(ErrInfo, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                ''出荷先業者連携:終了1-1
                ''=================================================================================================================
            End If

            ' The trash-listing search removes rows physically, while the normal listing marks
            ' them logically deleted. Each branch asks for confirmation before the transaction
            ' begins, so Cancel leaves no open transaction.
            If gomiSearchFlg Then ''ゴミ箱から取消データに対しての処理
                If MessageBox.Show(Z01I01V01.Utility.MessageManger.GetMessage("I0742010001"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If
                da.BeginTransaction()
                ' goFlgG makes the group confirmation appear at most once per run, the first time
                ' a checked row with hikikaekin_syuyaku_kbn "1" has group data.
                Dim goFlgG As Boolean = False

                Dim hikikaekin_syuyaku_kbn As String
                Dim syuyaku_kanri_no As String
                Dim yuso_kosu_syuyaku_no As String

                For id As Integer = 1 To frgGrid.Rows.Count - 1
                    If CBool(frgGrid(id, "選択")) = True Then
                        syuyaku_kanri_no = DBHelper.GetString(frgGrid(id, "syuyaku_kanri_no"))
                        yuso_kosu_syuyaku_no = DBHelper.GetString(frgGrid(id, "yuso_kosu_syuyaku_no"))

                        hikikaekin_syuyaku_kbn = DBHelper.GetString(frgGrid(id, "hikikaekin_syuyaku_kbn"))
                        ' There are three cases. With no group numbers, the row is deleted alone.
                        ' With a group number but kbn not "1", it is also deleted alone. With kbn
                        ' "1", group rows are looked up by yuso_kosu_syuyaku_no with "1", and the
                        ' delete passes that number; if the lookup is empty, the row is left
                        ' untouched.
                        If syuyaku_kanri_no.Trim.Equals(String.Empty) And yuso_kosu_syuyaku_no.Trim.Equals(String.Empty) Then
                            service.PhysicalDelete(frgGrid(id, "kanri_no"), da, m_startMode, "")
                        Else
                            If Not hikikaekin_syuyaku_kbn.Equals("1") Then
                                service.PhysicalDelete(frgGrid(id, "kanri_no"), da, m_startMode, "")
                            Else
                                Dim dtSyuyaku As DataTable = service.GetSyuyakuData("", yuso_kosu_syuyaku_no, "1", m_startMode)
                                If dtSyuyaku.Rows.Count > 0 Then
                                    If Not goFlgG Then
                                        If MessageBox.Show("引換金集約されている複数個口データが選択されています。同一の複数個口データを全て削除しますが、よろしいですか？", "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.OK Then
                                            ' Cancelling here rolls back the deletes already
                                            ' issued earlier in this loop, so none of the checked
                                            ' rows are removed.
                                            da.Rollback()
                                            Exit Sub
                                        End If
                                        goFlgG = True
                                    End If
                                    service.PhysicalDelete(frgGrid(id, "kanri_no"), da, m_startMode, yuso_kosu_syuyaku_no)
                                End If

                            End If

                        End If

                    End If
                Next
            Else
                ' The confirmation message is filled with FORM_NM_0, the same value used in the
                ' success and error messages below.
                If MessageBox.Show(Z01I01V01.Utility.MessageManger.GetMessage("I0742010008", FORM_NM_0), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If
                da.BeginTransaction()
                Dim goFlg As Boolean = False

                Dim hikikaekin_syuyaku_kbn1 As String
                Dim syuyaku_kanri_no1 As String
                Dim yuso_kosu_syuyaku_no1 As String

                For id As Integer = 1 To frgGrid.Rows.Count - 1
                    If CBool(frgGrid(id, "選択")) = True Then
                        syuyaku_kanri_no1 = DBHelper.GetString(frgGrid(id, "syuyaku_kanri_no"))
                        yuso_kosu_syuyaku_no1 = DBHelper.GetString(frgGrid(id, "yuso_kosu_syuyaku_no"))

                        hikikaekin_syuyaku_kbn1 = DBHelper.GetString(frgGrid(id, "hikikaekin_syuyaku_kbn"))
                        ' This follows the same three-way split as the physical branch, using
                        ' LogicDelete with False. A grouped row with kbn not "1" also gets
                        ' UpdateSyuyakuData for both of its group numbers, and the group lookup
                        ' passes "0" instead of "1".
                        If syuyaku_kanri_no1.Trim.Equals(String.Empty) And yuso_kosu_syuyaku_no1.Trim.Equals(String.Empty) Then
                            service.LogicDelete(frgGrid(id, "kanri_no"), da, m_startMode, "", False)
                        ElseIf Not hikikaekin_syuyaku_kbn1.Equals("1") Then
                            service.LogicDelete(frgGrid(id, "kanri_no"), da, m_startMode, "", False)
                            service.UpdateSyuyakuData(syuyaku_kanri_no1, yuso_kosu_syuyaku_no1, m_startMode, False)
                        Else
                            Dim dtSyuyaku As DataTable = service.GetSyuyakuData("", yuso_kosu_syuyaku_no1, "0", m_startMode)
                            If dtSyuyaku.Rows.Count > 0 Then
                                If Not goFlg Then
                                    If MessageBox.Show("引換金集約されている複数個口データが選択されています。同一の複数個口データを全て削除しますが、よろしいですか？", "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.OK Then
                                        ' Cancelling here rolls back the logical deletes already
                                        ' made in this run.
                                        da.Rollback()
                                        Exit Sub
                                    End If
                                    goFlg = True
                                End If
                                service.LogicDelete(frgGrid(id, "kanri_no"), da, m_startMode, yuso_kosu_syuyaku_no1, False)
                            End If
                        End If

                    End If
                Next
            End If
            ' One commit covers every checked row of whichever branch ran. The second linkage call
            ' runs only after this point.
            da.Commit()

            ''中央連携 Ver.1.4.1 追加対象
            If Not currentT070 Is Nothing AndAlso Utility.Core.ReplaceNullValueAsString(currentT070("env_kbn"), String.Empty).Equals("0") Then
                ''=================================================================================================================
                ''中央連携 Ver.1.4.1 追加対象
                ''=================================================================================================================
                ''出荷先業者連携:開始1-2
                ''*****************************************************************************************************************
                ''出荷先業者ユーザーか確認
                flg = New CenterServiceAction.ExecuteFlg
                ' The send-side flag is set only in mode 1, unlike the receive flag, which also
                ' covers SyukaSakiUser.
                If m_startMode = 1 Then
                    flg.SYUKKASAKI_RENKEI_MOTO_SEND = True
                End If

                ''配信データ作成
                ErrInfo = String.Empty
                success = CenterServiceAction.ExecuteCenterLinkageAction(flg, _
                                    SystemContext.LoginUserID, _
                                    String.Empty, _
                                    ErrInfo)
                ' A failure here comes after the commit, so the deletions stay in place while the
                ' success message and grid refresh are skipped.
                If success = False Then
                    MessageBox.Show(ErrInfo, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                ''出荷先業者連携:終了1-2
                ''=================================================================================================================
            End If

            MessageBox.Show(Z01I01V01.Utility.MessageManger.GetMessage("I0742010013", FORM_NM_0), "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' Search(False) reloads the grid so the deleted rows no longer appear.
            Search(False)

        Catch ex As Exception
            ' Any exception in the Try rolls back, shows a generic error with FORM_NM_0, and then
            ' still passes through Finally.
            da.Rollback()

            MessageBox.Show(Z01I01V01.Utility.MessageManger.GetMessage("E0742019013", FORM_NM_0), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Finally
            Z01I01V01.SubKanshiMsgForm.ExecuteExists = False

            ' UnLockRec is keyed by the two program ids only, not by the kanri_no range passed to
            ' LockRec.
            Dim errMsg As String = String.Empty
            '排他制御レコードに対する操作
            Dim ret As Boolean = T070XclCtl.UnLockRec(MAIN_PG_ID,
                                                      Sakujo_PG_ID,
                                                      errMsg)
            If ret = False Then
                MessageBox.Show(errMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' 発送用紙へのジャンプ関数（Menuから画面ジャンプ）
    ''' </summary>
    Public Sub GotoHasouYote()
        ' retResult holds the target screen id and the current mode joined by a comma; mode 1
        ' gives "420107M01P01V01,1". MyClass.Close calls Close as this class sees it, ignoring any
        ' override in a derived class.
        Me.retResult = "420107M01P01V01," & m_startMode.ToString()
        MyClass.Close()
    End Sub

    ''' <summary>
    ''' 顧客一覧へのジャンプ関数（Menuから画面ジャンプ）
    ''' </summary>
    Public Sub GotoKokyakuIchiran()

        ' Same pattern as GotoHasouYote: the target screen id plus mode goes into retResult, then
        ' the form closes.
        Me.retResult = "420107M03P01V01," & m_startMode.ToString()
        MyClass.Close()
    End Sub
    ''' <summary>
    ''' 商品一覧へのジャンプ関数（Menuから画面ジャンプ）
    ''' </summary>
    Public Sub GotoShohin()

        ' Same pattern as the other jumps, with its own screen id.
        Me.retResult = "420107M02P01V01," & m_startMode.ToString()
        MyClass.Close()
    End Sub
    ''' <summary>
    ''' 摘要一覧へのジャンプ関数（Menuから画面ジャンプ）
    ''' </summary>
    Public Sub GotoKiji()
        ' Same pattern as the other jumps, with its own screen id.
        Me.retResult = "420107M04P01V01," & m_startMode.ToString()
        MyClass.Close()
    End Sub
    ''' <summary>
    ''' お届け先無しへのジャンプ関数（Menuから画面ジャンプ）
    ''' </summary>
    Public Sub GotoOtodoke()

        ' Same pattern as the other jumps, with its own screen id.
        Me.retResult = "420107M12P01V01," & m_startMode.ToString()
        MyClass.Close()
    End Sub


    ''' <summary>
    ''' 新規ボタン押下時のイベント ※ﾕｩﾊﾟｯｸ宛先の運用にて印刷ボタン押下時（ポップアップ画面を呼び出す）
    ''' </summary>
    Public Sub NewYuPack()
        ' For an m_startMode outside 0 to 2, inputKBN stays empty and the popup still opens with
        ' it.
        Dim inputKBN As String = String.Empty

        ''発送モード
        Select Case m_startMode
            Case 0  ''発送モード
                ''入力区分判定
                If String.IsNullOrEmpty(SystemContext.SysInfo.EntryType_Yupack) Then
                    inputKBN = "01"  '00:指定なし 01:宛先印刷(はがき 400) 02:宛先印刷(はがき 200)
                Else
                    inputKBN = SystemContext.SysInfo.EntryType_Yupack
                End If
            Case 1  ''着荷モード
                inputKBN = "05"  '01:宛先印刷(はがき 400系) 02:ﾃﾞﾀｰ印字のみ 03:心付け（ｼｰﾙ） 04:心付け＋現品添付(手入力) 05:携帯2次元コード読取り
            Case 2  ''返品モード
                inputKBN = "07"   '01:宛先印刷(はがき 400系) 02:宛先印刷(はがき 200系) 03:ﾃﾞｰﾀ印字のみ(宛名) 04:ﾃﾞｰﾀ印字のみ(発送人)
                ''  05:心付け (ｼｰﾙ) 06: 心付け＋現品添付(手入力) 07:現品返送用宛名（手入力）
                ''返品モードの場合は連動店舗マスタをチェック

                Dim dtBchShpLnkageDic As DataTable = service.GetT070MemberBchShpLnkageDicData()
                ' In mode 2, the popup opens only when the linkage dictionary returns at least one
                ' row; otherwise an error is shown and nothing opens.
                If dtBchShpLnkageDic.Rows.Count = 0 Then
                    MessageBox.Show(Z01I01V01.Utility.MessageManger.GetMessage("E0742019026"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
        End Select

        ' The first argument is always 1. The popup is modal, and it is disposed once it closes.
        Dim frmObj As New jp.pelrora.LabelPrintClient.H02P01V01.MainForm(1, inputKBN)
        frmObj.ShowDialog()
        frmObj.Dispose()
    End Sub

    ''' <summary>
    ''' 新規ボタン押下時のイベント　※ﾕｰﾋﾞﾝ宛先の運用にて印刷ボタン押下時（ポップアップ画面を呼び出す）
    ''' </summary>
    Public Sub NewYubin()
        ' As in NewYuPack, inputKBN stays empty for modes other than 0 to 2.
        Dim inputKBN As String = String.Empty

        ''発送モード
        Select Case m_startMode
            Case 0  ''発送モード
                ''入力区分判定
                If String.IsNullOrEmpty(SystemContext.SysInfo.EntryType_Yubian) Then
                    inputKBN = "02"  ''02:宛先印刷(はがき 200)
                Else
                    inputKBN = SystemContext.SysInfo.EntryType_Yubian
                End If
            Case 1  ''着荷モード
                inputKBN = "06"  ''01:宛先印刷(はがき 400系) 02:ﾃﾞﾀｰ印字のみ 03:心付け（ｼｰﾙ） 04:心付け＋現品添付(手入力) 05:携帯2次元コード読取り
            Case 2  ''返品モード
                ' Mode 2 uses "02" here and opens the popup without the linkage dictionary check
                ' that NewYuPack makes.
                inputKBN = "02"  ''01:宛先印刷(はがき 400系) 02:宛先印刷(はがき 200系) 03:ﾃﾞｰﾀ印字のみ(宛名) 04:ﾃﾞｰﾀ印字のみ(発送人)
                ''  05:心付け （ｼｰﾙ） 06: 心付け＋現品添付(手入力) 07:現品返送用宛名（手入力）
        End Select


        Dim frmObj As New jp.pelrora.LabelPrintClient.H02P01V01.MainForm(1, inputKBN)
        frmObj.ShowDialog()
        frmObj.Dispose()

    End Sub

    ''' <summary>
    ''' 集約ボタン押下時の処理
    ''' </summary>
    Public Sub SyuyakuSyori()
        ' dtGrid is the payload for the work table. sort_seq gets an increasing counter from 0,
        ' and value01 gets the kanri_no, both stored in untyped columns.
        Dim dtGrid As New DataTable
        Dim dtFwd As DataTable
        Dim rowCounter As Integer = 0
        Dim syuyakuInputKBN As String = String.Empty

        dtGrid.Columns.Add("sort_seq")
        dtGrid.Columns.Add("value01")
        dtFwd = DirectCast(frgGrid.DataSource, DataTable).Clone
        dtFwd.Columns.Add("seq_no", GetType(Integer))
        dtFwd.AcceptChanges()

        Dim syuyakuNoList As New List(Of Object)(dtFwd.Columns.Count)
        syuyakuNoList.Clear()

        ' First pass, from row 1: keeps checked rows whose trimmed login_group_id equals the
        ' logged-in group, and records each row's group number for the second pass.
        For i As Integer = 1 To frgGrid.Rows.Count - 1
            If CBool(frgGrid(i, "選択")) _
                And (CStr(frgGrid(i, "login_group_id")).Trim = SystemContext.LoginGroupID.Trim) Then

                If String.IsNullOrEmpty(syuyakuInputKBN) Then
                    syuyakuInputKBN = Utility.Core.ReplaceNullValueAsString(frgGrid(i, "input_kbn"), String.Empty)
                End If

                dtGrid.Rows.Add(rowCounter, CStr(frgGrid(i, "kanri_no")))
                rowCounter += 1

                Dim syuyaku_kanri_no As String
                syuyaku_kanri_no = Utility.Core.ReplaceNullValueAsString(frgGrid(i, "syuyaku_kanri_no"), String.Empty)

                ' The group key is syuyaku_kanri_no, falling back to yuso_kosu_syuyaku_no when the
                ' first is empty. Rows with neither add no key.
                If syuyaku_kanri_no.Equals(String.Empty) Then
                    syuyaku_kanri_no = Utility.Core.ReplaceNullValueAsString(frgGrid(i, "yuso_kosu_syuyaku_no"), String.Empty)
                End If

                If Not syuyaku_kanri_no.Equals(String.Empty) Then
                    syuyakuNoList.Add(syuyaku_kanri_no)
                End If
            End If
        Next

        ' Second pass, from row 0: unchecked rows that share a group key with a row from the first
        ' pass are appended after the checked ones, without the login group filter.
        If syuyakuNoList.Count > 0 Then
            For i As Integer = 0 To frgGrid.Rows.Count - 1
                ' The check state is read through its text, so only a value rendering as "True"
                ' counts as checked.
                Dim chk As Boolean = frgGrid(i, "選択").ToString.Equals("True")
                If Not chk Then
                    Dim i_syuyaku_kanri_no As String
                    i_syuyaku_kanri_no = Utility.Core.ReplaceNullValueAsString(frgGrid(i, "syuyaku_kanri_no"), String.Empty)

                    If i_syuyaku_kanri_no.Equals(String.Empty) Then
                        i_syuyaku_kanri_no = Utility.Core.ReplaceNullValueAsString(frgGrid(i, "yuso_kosu_syuyaku_no"), String.Empty)
                    End If

                    If Not i_syuyaku_kanri_no.Equals(String.Empty) Then
                        ' Exit For adds a row at most once even if the same key was collected
                        ' twice. For example, checked A in G1, unchecked B in G1 and unchecked C
                        ' in G2 give (0,A) and (1,B).
                        For j As Integer = 0 To syuyakuNoList.Count - 1
                            If i_syuyaku_kanri_no.Equals(syuyakuNoList(j).ToString) Then
                                dtGrid.Rows.Add(rowCounter, Utility.Core.ReplaceNullValueAsString(frgGrid(i, "kanri_no"), String.Empty))
                                rowCounter += 1
                                Exit For
                            End If
                        Next
                    End If
                End If
            Next
        End If

        ' If no row qualifies, nothing is written and no form opens.
        If dtGrid.Rows.Count > 0 Then

            ' The work table is filled under the print form's PROCESS_ID before that form is
            ' created, and the form is opened modally with MAIN_PG_ID and the current mode.
            service.UpdateT070WrkTblFwdDat(dtGrid, ShipmentHistoryPrintForm.PROCESS_ID)

            Dim frmObj As New ShipmentHistoryPrintForm(MAIN_PG_ID, m_startMode)
            frmObj.ShowDialog()
            frmObj.Dispose()

            ' The grid is refreshed after the print form closes.
            Search(False)

        End If
    End Sub

End Class
