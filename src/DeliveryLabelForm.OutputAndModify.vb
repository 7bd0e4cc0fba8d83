' Carries out the delivery label form's two actions on the rows checked in frgGrid's 選択 column.
' FileOutput copies the checked kanri_no values into a two-column table, passes it to
' service.UpdateT070WrkTblFwdDat and opens the output form modally. Modify has two paths. When
' gomiSearchFlg is set, it recovers the checked rows. When m_startMode is 1, it logically deletes
' them in one transaction, then recovers them and clears tracking number 1 in a second. Both
' Modify paths first lock the range from the smallest to the largest checked kanri_no, unlock in a
' Finally, and end with Search(False) unless they left early.
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z02I01V01

Partial Public Class DeliveryLabelForm
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Forms.BaseForm

#Region "メンバー変数"

#End Region

#Region "処理"

    ''' <summary>
    ''' ファイル出力処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub FileOutput()
        'プライマリ格納データテーブル
        Dim ImgPrimariDt As New DataTable
        ' Zero-based sort_seq for each checked row, in grid order. It counts only checked rows, so
        ' unchecked rows leave no gaps.
        Dim index As Integer = 0
        'プライマリデータの列追加
        ImgPrimariDt.Columns.Add("sort_seq")
        ' Both columns are added without a type, so they take the DataTable default of String, and
        ' the index is stored as text such as "0" or "1".
        ImgPrimariDt.Columns.Add("value01")

        'FrgGridのForを回して選択されているデータを取得してこなきゃいけない
        For i As Integer = 1 To frgGrid.Rows.Count - 1
            ''チェックされている行だけ処理
            If CBool(frgGrid(i, "選択")) = True Then
                ' Row 0 is never read because the loop starts at 1. For example, if rows 2 and 4
                ' are checked, the table gets (0, kanri_no of row 2) and (1, kanri_no of row 4).
                ImgPrimariDt.Rows.Add(index, CStr(frgGrid(i, "kanri_no")))
                index += 1
            End If
        Next

        ' When nothing is checked, nothing is sent, no form opens and no message is shown.
        If ImgPrimariDt.Rows.Count > 0 Then
            '転送処理
            service.UpdateT070WrkTblFwdDat(ImgPrimariDt, MAIN_PG_ID)

            '出力フォーム起動
            Dim frm As New jp.pelrora.LabelPrintClient.Z01T01V02.Frm420107Z01T01V02_F01("2", "2", MAIN_PG_ID)
            ' The form's mode is set before ShowDialog so the output form runs in the same mode as
            ' this one. ShowDialog blocks until the user closes it.
            frm.StartMode = m_startMode
            frm.ShowDialog()
        End If

    End Sub


    ''' <summary>
    ''' 修正処理(チェックボックスをチェックされている行が対象)
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Modify()

        ' This one DataAccess object carries both transactions and the printed-data queries below.
        Dim data As DataAccess = DataAccess.GetInstance

        Dim rowIdx As Integer
        Dim minKanriNo, maxKanriNo As String
        Dim flg As Boolean
        ' Receives the text that LockRec or UnLockRec reports, which is shown when either returns
        ' False.
        Dim lockMesg As String
        Dim syukkaList As DataTable


        ' gomiSearchFlg takes priority over m_startMode. If it is False and m_startMode is not 1,
        ' neither path runs and only Search(False) is reached.
        If gomiSearchFlg = True Then
            'サブコントロールに展開中
            If SubKanshiMsgForm.ExecuteExists Then
                ' Another run already holds the shared flag. This exit is outside the Try, so no
                ' unlock happens and Search(False) is skipped.
                MessageBox.Show(MessageManger.GetMessage("E0742019093"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            Else
                ' The flag is set before the Try so that the Finally clears it on every way out of
                ' the Try.
                SubKanshiMsgForm.ExecuteExists = True
                Try
                    '管理No.の範囲取得
                    minKanriNo = ""
                    maxKanriNo = ""

                    ' Finds the smallest and largest trimmed kanri_no among the checked rows by
                    ' plain string comparison. For example, "A003", "A001" and "A002" give a
                    ' minimum of "A001" and a maximum of "A003". Because the comparison is by
                    ' text, "9" counts as larger than "10".
                    For rowIdx = 1 To frgGrid.Rows.Count - 1
                        If frgGrid(rowIdx, "選択") = True Then
                            If minKanriNo = "" And maxKanriNo = "" Then
                                'データが未登録の場合
                                minKanriNo = frgGrid(rowIdx, "kanri_no").ToString.Trim
                                maxKanriNo = frgGrid(rowIdx, "kanri_no").ToString.Trim
                            Else
                                '文字列比較
                                If frgGrid(rowIdx, "kanri_no").ToString.Trim > maxKanriNo Then
                                    maxKanriNo = frgGrid(rowIdx, "kanri_no").ToString.Trim
                                End If
                                If frgGrid(rowIdx, "kanri_no").ToString.Trim < minKanriNo Then
                                    minKanriNo = frgGrid(rowIdx, "kanri_no").ToString.Trim
                                End If
                            End If
                        End If
                    Next

                    ' With no checked rows both values stay empty and LockRec is never called, but
                    ' the Finally still calls UnLockRec.
                    If Not minKanriNo = "" And Not maxKanriNo = "" Then
                        lockMesg = String.Empty
                        flg = Entity.T070XclCtl.LockRec(MAIN_PG_ID, Modosi_PG_ID, Kosin_Kbn, minKanriNo, maxKanriNo, lockMesg)
                        If Not flg Then
                            MessageBox.Show(lockMesg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            ' No transaction has started yet. The Finally still clears the flag
                            ' and unlocks, but Search(False) at the end is skipped.
                            Exit Sub
                        End If
                    End If

                    'Start Transaction
                    data.BeginTransaction()

                    ' Makes sure the group confirmation is asked at most once per run, however
                    ' many grouped rows are checked.
                    Dim yesToAll As Boolean = False
                    Dim hikikaemotoFlg As String

                    For rowIdx = 1 To frgGrid.Rows.Count - 1
                        If CBool(frgGrid(rowIdx, "選択")) = True Then

                            Dim strAryKanriNo, strYusoKosuSyuyakuNo, strSyuyakuKanriNo As String
                            strAryKanriNo = DBHelper.GetString(frgGrid(rowIdx, "kanri_no"))
                            strSyuyakuKanriNo = DBHelper.GetString(frgGrid(rowIdx, "syuyaku_kanri_no"))
                            strYusoKosuSyuyakuNo = DBHelper.GetString(frgGrid(rowIdx, "yuso_kosu_syuyaku_no"))
                            hikikaemotoFlg = DBHelper.GetString(frgGrid(rowIdx, "hikikaekin_syuyaku_kbn"))
                            ' Rows fall into three cases. A row with neither grouping number is
                            ' recovered alone. A row with a grouping number whose
                            ' hikikaekin_syuyaku_kbn is not "1" is recovered and its group data is
                            ' updated. Any other row goes through the yuso_kosu_syuyaku_no group.
                            ' And evaluates both sides, which is harmless here because both are
                            ' plain strings.
                            If strSyuyakuKanriNo.Trim.Equals(String.Empty) And strYusoKosuSyuyakuNo.Trim.Equals(String.Empty) Then
                                service.Recover(CStr(frgGrid(rowIdx, "kanri_no")), data, m_startMode, "")

                            ElseIf hikikaemotoFlg.Equals("1") = False Then
                                service.Recover(CStr(frgGrid(rowIdx, "kanri_no")), data, m_startMode, "")
                                ' The final True argument is what separates this recovery from the
                                ' deletion pass further down, which makes the same call with
                                ' False.
                                service.UpdateSyuyakuData(strSyuyakuKanriNo, strYusoKosuSyuyakuNo, m_startMode, True)
                            Else
                                '引換金集約対象は、他にあり得るかどうか
                                syukkaList = service.GetSyuyakuData("", strYusoKosuSyuyakuNo, "1", m_startMode)
                                If syukkaList.Rows.Count > 0 Then
                                    If yesToAll = False Then

                                        Dim question As String
                                        question = "引換金集約されている複数個口データが選択されています。同一の複数個口データを全て元に戻しますが、よろしいですか？"
                                        'Question
                                        'Answer is No?
                                        If MessageBox.Show(question, "情報", _
                                                             MessageBoxButtons.OKCancel, _
                                                             MessageBoxIcon.Information, _
                                                             MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.OK Then
                                            'Rollback the changes
                                            data.Rollback()
                                            ' The rollback undoes every Recover already made in
                                            ' this run. The Finally still clears the flag and
                                            ' unlocks, but Search(False) is skipped.
                                            Exit Sub
                                        End If
                                        yesToAll = True
                                    End If
                                    ' Passes the group number so the recovery applies to that
                                    ' group, not just to this kanri_no.
                                    service.Recover(CStr(frgGrid(rowIdx, "kanri_no")), data, m_startMode, strYusoKosuSyuyakuNo)
                                End If

                            End If
                        End If
                    Next

                    'Commit changes to the database
                    data.Commit()

                    ' Shown only after the commit has succeeded.
                    MessageBox.Show(MessageManger.GetMessage("I0742010013", "発送履歴データ"), _
                                        "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)

                Catch ex As Exception
                    ' In this path every exception gets the generic error message, because there
                    ' is no check for an empty message as in the m_startMode path.
                    data.Rollback()

                    MessageBox.Show(MessageManger.GetMessage("E0742019013", "発送履歴データ"), _
                                    "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Finally
                    ' Cleared first so that a failure inside UnLockRec cannot leave later runs
                    ' blocked by the guard.
                    SubKanshiMsgForm.ExecuteExists = False


                    'ロック解除
                    lockMesg = String.Empty
                    ' Runs on every way out of the Try, including when LockRec was never called or
                    ' returned False.
                    flg = Entity.T070XclCtl.UnLockRec(MAIN_PG_ID, Modosi_PG_ID, lockMesg)
                    If Not flg Then
                        MessageBox.Show(lockMesg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If

                End Try
            End If

        ElseIf m_startMode = 1 Then
            ' センタ更新連携状態が連携中か（連携中のまま抜けるときは Finally で連携可能に戻す）
            Dim renkeiChu As Boolean = False
            Try
                '管理No.の範囲取得
                Dim minKanriNo1, maxKanriNo1 As String
                minKanriNo1 = ""
                maxKanriNo1 = ""

                ' Same smallest and largest string scan as in the path above, used for the same
                ' range lock.
                For rowIdx = 1 To frgGrid.Rows.Count - 1
                    If frgGrid(rowIdx, "選択") = True Then
                        If minKanriNo1 = "" And maxKanriNo1 = "" Then
                            'データが未登録の場合
                            minKanriNo1 = frgGrid(rowIdx, "kanri_no").ToString.Trim
                            maxKanriNo1 = frgGrid(rowIdx, "kanri_no").ToString.Trim
                        Else
                            '文字列比較
                            If frgGrid(rowIdx, "kanri_no").ToString.Trim > maxKanriNo1 Then
                                maxKanriNo1 = frgGrid(rowIdx, "kanri_no").ToString.Trim
                            End If
                            If frgGrid(rowIdx, "kanri_no").ToString.Trim < minKanriNo1 Then
                                minKanriNo1 = frgGrid(rowIdx, "kanri_no").ToString.Trim
                            End If
                        End If
                    End If
                Next

                If Not minKanriNo1 = "" And Not maxKanriNo1 = "" Then
                    lockMesg = String.Empty
                    flg = Entity.T070XclCtl.LockRec(MAIN_PG_ID, Modosi_PG_ID, Kosin_Kbn, minKanriNo1, maxKanriNo1, lockMesg)
                    If Not flg Then
                        MessageBox.Show(lockMesg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ' renkeiChu is still False at this point, so the Finally only unlocks.
                        Exit Sub
                    End If
                End If

                'センタ連携有の場合
                Dim memberInfo As DataRow = T070MemberDic.GetCurrentComMemberInfo()
                ' An env_kbn of "0" selects the center-linked check against the database. A
                ' missing memberInfo or any other env_kbn value uses the local check against the
                ' grid instead.
                If memberInfo IsNot Nothing _
                   AndAlso Utility.Core.ReplaceNullValueAsString(memberInfo("env_kbn"), String.Empty).Equals("0") Then

                    'センタ更新連携状態を連携中とする
                    Dim executeFlg As New CenterServiceAction.ExecuteFlg
                    ' SEND False with RECV True marks the center linkage as in progress. The
                    ' same call with both flags True, after the first commit, makes it
                    ' available again; on any earlier way out the Finally makes that call. If
                    ' this call fails, the method leaves before any database change.
                    executeFlg.SYUKKASAKI_RENKEI_MOTO_SEND = False
                    executeFlg.SYUKKASAKI_RENKEI_RECV = True
                    Dim errMsg As String = String.Empty
                    If CenterServiceAction.ExecuteCenterLinkageAction(executeFlg, Z01I01V01.Configuration.SystemContext.LoginUserID, String.Empty, errMsg) = False Then
                        MessageBox.Show(errMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                    renkeiChu = True


                    '発送済みデータチェック
                    '50件ずつチェック
                    Dim kanriNo_inValue As String = String.Empty
                    Dim separateChar As String = String.Empty
                    Dim kanriNo_counter As Integer = 0
                    ' Collects the checked kanri_no values into a quoted IN list and queries them
                    ' in batches of 50. For example, 120 checked rows give queries after rows 50
                    ' and 100 and a final query for the last 20. With exactly 100 rows the list is
                    ' empty after the loop, so no extra query runs.
                    For kanriNo_Row As Integer = 1 To frgGrid.Rows.Count - 1
                        If CBool(frgGrid(kanriNo_Row, "選択")) = True Then
                            ' A null kanri_no becomes an empty string before
                            ' SqlHelper.GetSqlCharForString quotes it.
                            kanriNo_inValue &= separateChar & SqlHelper.GetSqlCharForString(Utility.Core.ReplaceNullValueAsString(frgGrid(kanriNo_Row, "kanri_no"), String.Empty))
                            separateChar = ","
                            kanriNo_counter += 1

                            ' Batch size 50 keeps each IN clause to at most 50 values.
                            If kanriNo_counter Mod 50 = 0 Then
                                Dim sb As New System.Text.StringBuilder

                                sb.Append(" and T070DpcPlnTrxHer_3.okuriprint_ymd is not null ")

                                sb.Append(" and T070DpcPlnTrxHer_1.kanri_no in(" _
                                            & kanriNo_inValue _
                                            & ")")

                                Dim dtPrinted As DataTable
                                ' This check runs on data before any transaction begins. Any
                                ' returned row means a checked kanri_no already has okuriprint_ymd
                                ' set.
                                dtPrinted = Entity.T070DpcPlnTrxHer.GetT070DpcPlnTrxHerData3(data, sb.ToString, String.Empty)
                                If dtPrinted.Rows.Count > 0 Then
                                    MessageBox.Show(MessageManger.GetMessage("E0742019079"), _
                                                    "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    ' The throw skips straight to the Catch after the message
                                    ' has been shown. The Finally then makes the center linkage
                                    ' available again and unlocks, and Search(False) still runs.
                                    Throw New Exception("")
                                End If
                                ' Resets the list, separator and counter so the next batch starts
                                ' fresh.
                                kanriNo_inValue = String.Empty
                                separateChar = String.Empty
                                kanriNo_counter = 0
                            End If

                        End If
                    Next
                    ' Checks the last partial batch, which is left over when the checked count is
                    ' not a multiple of 50.
                    If kanriNo_inValue.Equals(String.Empty) = False Then
                        Dim sb As New System.Text.StringBuilder

                        sb.Append(" and T070DpcPlnTrxHer_3.okuriprint_ymd is not null ")

                        sb.Append(" and T070DpcPlnTrxHer_1.kanri_no in(" _
                                    & kanriNo_inValue _
                                    & ")")

                        Dim dtPrinted As DataTable
                        dtPrinted = Entity.T070DpcPlnTrxHer.GetT070DpcPlnTrxHerData3(data, sb.ToString, String.Empty)
                        If dtPrinted.Rows.Count > 0 Then
                            MessageBox.Show(MessageManger.GetMessage("E0742019079"), _
                                                "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            ' Uses the same empty-message throw as the batch check, so the Catch
                            ' shows no second message.
                            Throw New Exception("")
                        End If
                    End If
                Else
                    'ローカルモード
                    For i As Integer = 1 To frgGrid.Rows.Count - 1
                        If CBool(frgGrid(i, "選択")) = True Then
                            ' The local check reads okuriprint_ymd from the grid cell rather than
                            ' from the database.
                            If Utility.Core.ReplaceNullValueAsString(frgGrid(i, "okuriprint_ymd"), String.Empty).Equals(String.Empty) = False Then
                                MessageBox.Show(MessageManger.GetMessage("E0742019079"), _
                                                    "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                ' renkeiChu is False in local mode, so the Finally only unlocks
                                ' and Search(False) is skipped.
                                Exit Sub
                            End If
                        End If
                    Next
                End If

                'Start Transaction
                data.BeginTransaction()

                ' The first transaction logically deletes the checked rows. The last argument of
                ' every LogicDelete call here is False.
                Dim yesToAll As Boolean = False
                For rowIdx = 1 To frgGrid.Rows.Count - 1
                    If CBool(frgGrid(rowIdx, "選択")) = True Then

                        Dim strAryKanriNo, strYusoKosuSyuyakuNo, strSyuyakuKanriNo As String
                        strAryKanriNo = DBHelper.GetString(frgGrid(rowIdx, "kanri_no"))
                        strSyuyakuKanriNo = DBHelper.GetString(frgGrid(rowIdx, "syuyaku_kanri_no"))
                        strYusoKosuSyuyakuNo = DBHelper.GetString(frgGrid(rowIdx, "yuso_kosu_syuyaku_no"))
                        Dim hikikaemotoFlg As String
                        hikikaemotoFlg = DBHelper.GetString(frgGrid(rowIdx, "hikikaekin_syuyaku_kbn"))
                        ' Uses the same three-way split as the recovery path, on the same grid
                        ' columns.
                        If strSyuyakuKanriNo.Trim.Equals(String.Empty) And strYusoKosuSyuyakuNo.Trim.Equals(String.Empty) Then
                            service.LogicDelete(frgGrid(rowIdx, "kanri_no"), data, m_startMode, "", False)

                        ElseIf hikikaemotoFlg.Equals("1") = False And Not m_startMode = 1 Then
                            service.LogicDelete(frgGrid(rowIdx, "kanri_no"), data, m_startMode, "", False)

                            service.UpdateSyuyakuData(strSyuyakuKanriNo, strYusoKosuSyuyakuNo, m_startMode, False)

                        Else
                            ' The group lookup here passes "0", while both recovery lookups pass
                            ' "1".
                            syukkaList = service.GetSyuyakuData("", strYusoKosuSyuyakuNo, "0", m_startMode)
                            If syukkaList.Rows.Count > 0 Then
                                If yesToAll = False Then
                                    Dim question As String
                                    If m_startMode = 1 Then
                                        question = "複数個口データが選択されています。同一の複数個口データを全て削除しますが、よろしいですか？"
                                    Else
                                        question = "引換金集約されている複数個口データが選択されています。同一の複数個口データを全て削除しますが、よろしいですか？"
                                    End If
                                    'Question
                                    'Answer is No?
                                    If MessageBox.Show(question, "情報", _
                                                                     MessageBoxButtons.OKCancel, _
                                                                     MessageBoxIcon.Information, _
                                                                     MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.OK Then
                                        'Rollback the changes
                                        data.Rollback()
                                        ' The rollback undoes this run's deletions. The Finally
                                        ' then makes the center linkage available again if it was
                                        ' marked in progress, and unlocks.
                                        Exit Sub
                                    End If
                                    yesToAll = True
                                End If
                                ' Passes the group number so the deletion applies to the whole
                                ' yuso_kosu_syuyaku_no group.
                                service.LogicDelete(frgGrid(rowIdx, "kanri_no"), data, m_startMode, strYusoKosuSyuyakuNo, False)
                            End If

                        End If
                    End If
                Next

                'Commit changes to the database
                data.Commit()

                'センタ連携有の場合、センタ更新連携状態を連携可能とする（失敗しても復元は行う）
                If memberInfo IsNot Nothing _
                   AndAlso Utility.Core.ReplaceNullValueAsString(memberInfo("env_kbn"), String.Empty).Equals("0") Then
                    ' Cleared before the call so the Finally does not repeat it. A failure here
                    ' only shows errMsg and processing continues.
                    renkeiChu = False
                    Dim executeFlg As New CenterServiceAction.ExecuteFlg
                    executeFlg.SYUKKASAKI_RENKEI_MOTO_SEND = True
                    executeFlg.SYUKKASAKI_RENKEI_RECV = True
                    Dim errMsg As String = String.Empty
                    If CenterServiceAction.ExecuteCenterLinkageAction(executeFlg, Z01I01V01.Configuration.SystemContext.LoginUserID, String.Empty, errMsg) = False Then
                        MessageBox.Show(errMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If

                '２重トランザクションを実施するため
                data.BeginTransaction()

                yesToAll = False
                ' The second transaction runs the same three-way split on the same checked rows,
                ' but recovers each row and clears tracking number 1, with no confirmation. If it
                ' fails, the Catch rolls back only this transaction; the deletions already
                ' committed above stay.
                For rowIdx = 1 To frgGrid.Rows.Count - 1
                    If CBool(frgGrid(rowIdx, "選択")) = True Then

                        Dim strAryKanriNo, strYusoKosuSyuyakuNo, strSyuyakuKanriNo As String
                        strAryKanriNo = DBHelper.GetString(frgGrid(rowIdx, "kanri_no"))
                        strSyuyakuKanriNo = DBHelper.GetString(frgGrid(rowIdx, "syuyaku_kanri_no"))
                        strYusoKosuSyuyakuNo = DBHelper.GetString(frgGrid(rowIdx, "yuso_kosu_syuyaku_no"))
                        Dim hikikaemotoFlg As String
                        hikikaemotoFlg = DBHelper.GetString(frgGrid(rowIdx, "hikikaekin_syuyaku_kbn"))
                        If strSyuyakuKanriNo.Trim.Equals(String.Empty) And strYusoKosuSyuyakuNo.Trim.Equals(String.Empty) Then
                            service.Recover(frgGrid(rowIdx, "kanri_no"), data, m_startMode, "")
                            '追跡番号1削除処理
                            service.ClearTsuisekiNo1(frgGrid(rowIdx, "kanri_no"), data, m_startMode, "", Nothing)

                        ElseIf hikikaemotoFlg.Equals("1") = False And Not m_startMode = 1 Then
                            service.Recover(frgGrid(rowIdx, "kanri_no"), data, m_startMode, "")
                            '追跡番号1削除処理
                            service.ClearTsuisekiNo1(frgGrid(rowIdx, "kanri_no"), data, m_startMode, "", Nothing)
                            service.UpdateSyuyakuData(strSyuyakuKanriNo, strYusoKosuSyuyakuNo, m_startMode, True)

                        Else
                            syukkaList = service.GetSyuyakuData("", strYusoKosuSyuyakuNo, "1", m_startMode)
                            If syukkaList.Rows.Count > 0 Then
                                ' The group list just fetched with "1" is also handed to
                                ' ClearTsuisekiNo1 along with the group number.
                                service.Recover(frgGrid(rowIdx, "kanri_no"), data, m_startMode, strYusoKosuSyuyakuNo)
                                '追跡番号1削除処理
                                service.ClearTsuisekiNo1(frgGrid(rowIdx, "kanri_no"), data, m_startMode, strYusoKosuSyuyakuNo, syukkaList)
                            End If

                        End If
                    End If
                Next
                'Commit changes to the database
                data.Commit()

            Catch ex As Exception
                ' Rolls back whichever transaction is open when the exception is raised.
                data.Rollback()
                ' 空のメッセージの例外は、メッセージを表示済みのチェックエラー
                If ex.Message <> String.Empty Then
                    MessageBox.Show(MessageManger.GetMessage("E0742019013", "発送履歴データ"), _
                                    "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Finally
                'センタ更新連携状態を連携中のまま抜ける場合は連携可能に戻す
                If renkeiChu Then
                    ' Reached only when the method leaves after marking the linkage in progress
                    ' and before renkeiChu is cleared after the first commit.
                    Dim executeFlg As New CenterServiceAction.ExecuteFlg
                    executeFlg.SYUKKASAKI_RENKEI_MOTO_SEND = True
                    executeFlg.SYUKKASAKI_RENKEI_RECV = True
                    Dim errMsg As String = String.Empty
                    If CenterServiceAction.ExecuteCenterLinkageAction(executeFlg, Z01I01V01.Configuration.SystemContext.LoginUserID, String.Empty, errMsg) = False Then
                        MessageBox.Show(errMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
                'ロック解除
                lockMesg = String.Empty
                ' Unlocks on every way out of this Try, whether or not a lock was taken.
                flg = Entity.T070XclCtl.UnLockRec(MAIN_PG_ID, Modosi_PG_ID, lockMesg)
                If Not flg Then
                    MessageBox.Show(lockMesg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End Try
        End If

        ' Refreshes the grid only when neither path left through Exit Sub. Every Exit Sub,
        ' including those inside a Try after their Finally has run, skips this refresh.
        Search(False)

    End Sub

#End Region

End Class
