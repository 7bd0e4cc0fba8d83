' Searches planned shipment rows and shows them in the grid on this form, and handles the clear,
' search, close and Ctrl+A events. Search asks SetCondition for a one-row DataTable of filter
' values read from the screen controls. It passes that table with m_startMode to the service,
' binds the result to frgGrid, adds the hyperlinks and colors the rows. SetCondition uses
' GetControlValue for the chkGomi flag. When the gomiFlg field is set, the next Search first
' switches the grid between its chkGomi look (read-only) and its normal look (editable).
Imports C1.Win.C1FlexGrid
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Forms
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls

''' <summary>
'''出荷予定一覧
''' </summary>
Partial Public Class DeliveryLabelForm
    Inherits BaseForm

    ''' <summary>
    ''' クリアボタン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnClear_Click(sender As System.Object, e As System.EventArgs) Handles btnClear.Click
        ' Passes the Shuka group key, so the reset is limited to the controls registered under
        ' that group.
        ClearControlsValue(GroupKey.Shuka)
    End Sub

    ''' <summary>
    ''' 検索ボタン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSearch_Click(sender As System.Object, e As System.EventArgs) Handles btnSearch.Click
        ' An explicit search passes True, so an empty result shows the information message. A
        ' caller that passes False gets the same empty grid without the message.
        Search(True)
    End Sub

    ''' <summary>
    ''' 検索
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Search(Optional argShowMsg As Boolean = True)

        ' gomiFlg is set outside this method. While it is set, the grid style is brought in line
        ' with chkGomi before the query, and the flag is cleared afterwards so later searches skip
        ' this block.
        If gomiFlg Then
            ' VB evaluates And before Or, so this reads as (checked And color is normal) Or
            ' (unchecked And color is not normal). It is true only when the grid's current look
            ' disagrees with the checkbox, so the button and gomiSearchFlg change only on a real
            ' mode switch.
            If (chkGomi.Checked And Me.frgGrid.Styles.Alternate.BackColor = System.Drawing.Color.FromName(SystemContext.SysInfo.NormalColor) Or chkGomi.Checked = False And Me.frgGrid.Styles.Alternate.BackColor <> System.Drawing.Color.FromName(SystemContext.SysInfo.NormalColor)) Then
                ChangeGomiButton(chkGomi.Checked)
                gomiSearchFlg = chkGomi.Checked
            End If
            If chkGomi.Checked Then
                ' The alternate-row color is the marker that the condition above compares against,
                ' so it must be set here for the next mode check to work.
                Me.frgGrid.Styles.Alternate.BackColor = System.Drawing.Color.FromName(SystemContext.SysInfo.GomiColor)
                Me.frgGrid.SetGridReadOnly()
            Else
                Me.frgGrid.Styles.Alternate.BackColor = System.Drawing.Color.FromName(SystemContext.SysInfo.NormalColor)
                Me.frgGrid.UnSetGridReadOnly()
            End If

            ' An empty table is bound at once so that rows left over from the other mode are
            ' cleared before the new query runs.
            frgGrid.DataSource = New DataTable
            gomiFlg = False
        End If

        ' The condition table must be built before the query because its del_kbn value is read
        ' again below to choose the row coloring.
        Dim dtCondition As DataTable = SetCondition()

        ' Turning auto-generation off keeps the columns already defined on the grid instead of
        ' rebuilding them from the result table's schema.
        frgGrid.AutoGenerateColumns = False

        Dim dt As DataTable = service.GetT070DpcPlnTrxHerData(dtCondition, m_startMode)
        ' The count is formatted with thousands separators, so 12345 rows show as 12,345.
        lblRowCnt.Text = String.Format("表示件数：{0}", dt.Rows.Count.ToString("#,##0"))

        If dt.Rows.Count = 0 Then
            If argShowMsg Then
                MessageBox.Show(MessageManger.GetMessage("I0742010202"), "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ' The empty result is still bound so the grid is cleared of earlier rows before the
            ' early return.
            frgGrid.DataSource = dt
            Exit Sub
        End If

        frgGrid.DataSource = dt

        ' The hyperlinks and row colors are applied after binding because they work on the bound
        ' rows.
        frgGrid_SetHyperLink()

        Dim del As Boolean = False
        ' del is True only when the condition row exists and del_kbn is exactly "1", which is what
        ' GetControlValue returns for a ticked chkGomi. An empty value or "0" leaves del False.
        If Not dtCondition.Rows.Count() <= 0 AndAlso Not String.IsNullOrEmpty(dtCondition(0)("del_kbn").ToString()) AndAlso dtCondition(0)("del_kbn").ToString().Equals("1") Then
            del = True
        End If
        SetGridRowColor(del)

        ' Passing -1 for every bound clears the selection, so no cell is highlighted after a
        ' search.
        frgGrid.Select(-1, -1, -1, -1)

    End Sub

    ''' <summary>
    ''' 検索条件をセット
    ''' </summary>
    ''' <remarks></remarks>
    Private Function SetCondition() As DataTable


        ' Builds a single-row table in which each column is one named filter. Any column that is
        ' never assigned stays DBNull, and DBNull.ToString gives an empty string.
        Dim tbl As New DataTable
        Dim dr As DataRow = Nothing

        Dim allchk As Boolean = False

        ' When none of the three party checkboxes is ticked, the phone, name, address and zip
        ' filters apply to the pickup location, the requester and the recipient together.
        If chkTodokeKbn.Checked = False And chklIraiKbn.Checked = False And chkSyukasakiKbn.Checked = False Then
            allchk = True
        End If

        ' All columns are strings, so dates, codes and flags travel as text, and a filter left
        ' blank stays DBNull.
        tbl.Columns.Add("print_no", GetType(String))
        tbl.Columns.Add("haisoyoteidd_ymd_fr", GetType(String))
        tbl.Columns.Add("haisoyoteidd_ymd_to", GetType(String))
        tbl.Columns.Add("syukka_kigen_ymd_fr", GetType(String))
        tbl.Columns.Add("syukka_kigen_ymd_to", GetType(String))
        tbl.Columns.Add("tochaku_kigen_ymd_fr", GetType(String))
        tbl.Columns.Add("tochaku_kigen_ymd_to", GetType(String))
        tbl.Columns.Add("toroku_ymd_fr", GetType(String))
        tbl.Columns.Add("toroku_ymd_to", GetType(String))
        tbl.Columns.Add("login_user_id", GetType(String))
        tbl.Columns.Add("tsuiseki_no", GetType(String))
        tbl.Columns.Add("okyakusama_kanri_no", GetType(String))
        tbl.Columns.Add("shohin_nm", GetType(String))

        tbl.Columns.Add("syuka_kokyaku_tel", GetType(String))
        tbl.Columns.Add("syuka_kokyaku_nm", GetType(String))
        tbl.Columns.Add("goirai_kokyaku_tel", GetType(String))
        tbl.Columns.Add("goirai_kokyaku_nm", GetType(String))
        tbl.Columns.Add("todoke_kokyaku_tel", GetType(String))
        tbl.Columns.Add("todoke_kokyaku_nm", GetType(String))
        tbl.Columns.Add("del_kbn", GetType(String))
        tbl.Columns.Add("todoke_kokyaku_adr", GetType(String))
        tbl.Columns.Add("goirai_kokyaku_adr", GetType(String))
        tbl.Columns.Add("syuka_kokyaku_adr", GetType(String))
        tbl.Columns.Add("todoke_kokyaku_zip", GetType(String))
        tbl.Columns.Add("goirai_kokyaku_zip", GetType(String))
        tbl.Columns.Add("syuka_kokyaku_zip", GetType(String))
        tbl.Columns.Add("todoke_mail_adr", GetType(String))
        tbl.Columns.Add("goirai_mail_adr", GetType(String))
        tbl.Columns.Add("jyuchu_no", GetType(String))
        tbl.Columns.Add("Enablekhikiukemake_ymd", GetType(String))
        tbl.Columns.Add("Enablkhikiuke_sagyo_ymd", GetType(String))
        tbl.Columns.Add("Enablehaikan_sagyo_ymd", GetType(String))
        tbl.Columns.Add("Enabledaibikisokin_sagyo_ymd", GetType(String))
        tbl.Columns.Add("motochaku_sbt", GetType(String))
        tbl.Columns.Add("horei_sbt", GetType(String))

        tbl.Columns.Add("haitatsushitei_ymd1", GetType(String))
        tbl.Columns.Add("haitatsushitei_zon_kbn1", GetType(String))

        tbl.Columns.Add("shiwake_no_fr", GetType(String))
        tbl.Columns.Add("shiwake_no_to", GetType(String))

        tbl.Columns.Add("yubin_sbt_0", GetType(String))
        tbl.Columns.Add("yubin_sbt", GetType(String))
        tbl.Columns.Add("daibiki_sbt", GetType(String))

        tbl.Columns.Add("kakitome_security_sbt", GetType(String))
        tbl.Columns.Add("kakitome_security_sbt2_0", GetType(String))

        tbl.Columns.Add("haitatsushitei_sbt", GetType(String))

        tbl.Columns.Add("haitatsushitei_ymd2", GetType(String))
        tbl.Columns.Add("haitatsushitei_zon_kbn2", GetType(String))

        tbl.Columns.Add("todoke_group_cd", GetType(String))

        tbl.Columns.Add("koshin_ymd", GetType(String))

        tbl.Columns.Add("moto_commember_id", GetType(String))
        tbl.Columns.Add("moto_pc_id", GetType(String))
        tbl.Columns.Add("moto_login_user_id", GetType(String))
        tbl.Columns.Add("moto_login_user_nm", GetType(String))
        tbl.Columns.Add("saki_com_member_id", GetType(String))
        tbl.Columns.Add("saki_com_pc_id", GetType(String))
        tbl.Columns.Add("saki_login_user_id", GetType(String))
        tbl.Columns.Add("saki_login_user_nm", GetType(String))

        dr = tbl.NewRow()

        dr("print_no") = cmbPRINT_NO.Value
        ' The date range goes into a different column pair depending on the combo's display text.
        ' Any other text leaves all date columns unset.
        If cmbHIDUKE_KBN.Text = "発送予定日" Then
            ' Removing the slashes leaves only the digits of the entered date.
            dr("haisoyoteidd_ymd_fr") = txtYMD_FR.Text.Replace("/", String.Empty)
            dr("haisoyoteidd_ymd_to") = txtYMD_TO.Text.Replace("/", String.Empty)
        ElseIf cmbHIDUKE_KBN.Text = "取込処理日付" Then
            ' The registration-date range is the only date pair stored with its slashes kept.
            dr("toroku_ymd_fr") = txtYMD_FR.Text
            dr("toroku_ymd_to") = txtYMD_TO.Text
        ElseIf cmbHIDUKE_KBN.Text = "出荷期限日" Then
            dr("syukka_kigen_ymd_fr") = txtYMD_FR.Text.Replace("/", String.Empty)
            dr("syukka_kigen_ymd_to") = txtYMD_TO.Text.Replace("/", String.Empty)
        ElseIf cmbHIDUKE_KBN.Text = "到着期限日" Then
            dr("tochaku_kigen_ymd_fr") = txtYMD_FR.Text.Replace("/", String.Empty)
            dr("tochaku_kigen_ymd_to") = txtYMD_TO.Text.Replace("/", String.Empty)
        End If
        dr("login_user_id") = cmbLOGIN_USER_ID.Value
        dr("tsuiseki_no") = txtTSUISEKI_NO.Text
        dr("okyakusama_kanri_no") = txtOKYAKUSAMA_KANRI_NO.Text
        dr("shohin_nm") = txtSHOHIN_NM.Text
        ' Each party gets the shared phone and name text only when its checkbox is ticked, or when
        ' allchk is set because none are ticked.
        If chkSyukasakiKbn.Checked Or allchk Then
            dr("syuka_kokyaku_tel") = txtTel.Text
            dr("syuka_kokyaku_nm") = txtKOKYAKU_NM.Text
        End If
        If chklIraiKbn.Checked Or allchk Then
            dr("goirai_kokyaku_tel") = txtTel.Text
            dr("goirai_kokyaku_nm") = txtKOKYAKU_NM.Text
        End If
        If chkTodokeKbn.Checked Or allchk Then
            dr("todoke_kokyaku_tel") = txtTel.Text
            dr("todoke_kokyaku_nm") = txtKOKYAKU_NM.Text
        End If
        ' GetControlValue turns the checkbox into "1" or "0", and Search reads this value back to
        ' pick the row coloring.
        dr("del_kbn") = GetControlValue(chkGomi)
        If chkSyukasakiKbn.Checked Or allchk Then
            dr("syuka_kokyaku_adr") = txtKOKYAKU_ADR.Text
            dr("syuka_kokyaku_zip") = txtKOKYAKU_ZIP.Text.Replace("-", String.Empty) '記号除外
        End If

        If chklIraiKbn.Checked Or allchk Then
            dr("goirai_kokyaku_adr") = txtKOKYAKU_ADR.Text
            dr("goirai_kokyaku_zip") = txtKOKYAKU_ZIP.Text.Replace("-", String.Empty) '記号除外
            ' The mail address filter exists only for the requester and the recipient. The pickup
            ' location has no mail column.
            dr("goirai_mail_adr") = txtMAIL_ADR.Text
        End If

        If chkTodokeKbn.Checked Or allchk Then
            dr("todoke_kokyaku_adr") = txtKOKYAKU_ADR.Text
            dr("todoke_kokyaku_zip") = txtKOKYAKU_ZIP.Text.Replace("-", String.Empty) '記号除外
            dr("todoke_mail_adr") = txtMAIL_ADR.Text
        End If
        dr("jyuchu_no") = txtJYUCHU_NO.Text
        dr("Enablekhikiukemake_ymd") = String.Empty
        ' When neither radio button is checked, the column stays DBNull, so the filter is left
        ' blank. The same holds for the next two radio pairs.
        If rdoEnablkhikiuke_sagyo_ymd_2.Checked = True Then
            dr("Enablkhikiuke_sagyo_ymd") = "0"
        ElseIf rdoEnablkhikiuke_sagyo_ymd_1.Checked = True Then
            dr("Enablkhikiuke_sagyo_ymd") = "1"
        End If

        If rdoEnablehaikan_sagyo_ymd_2.Checked = True Then
            dr("Enablehaikan_sagyo_ymd") = "0"
        ElseIf rdoEnablehaikan_sagyo_ymd_1.Checked = True Then
            dr("Enablehaikan_sagyo_ymd") = "1"
        End If

        If rdoEnabledaibikisokin_sagyo_ymd_2.Checked = True Then
            dr("Enabledaibikisokin_sagyo_ymd") = "0"
        ElseIf rdoEnabledaibikisokin_sagyo_ymd_1.Checked = True Then
            dr("Enabledaibikisokin_sagyo_ymd") = "1"
        End If

        '元着払い区分(0,1,2)
        If chkMOTOCHAKU_SBT0.Checked = True Then dr("motochaku_sbt") = "0"
        ' The code 0 is written first and later codes are appended after a comma. Ticking all
        ' three gives 0,1,2. IIf tests the text of the current value, which is empty while the
        ' column is still DBNull.
        If chkMOTOCHAKU_SBT1.Checked = True Then dr("motochaku_sbt") = IIf(String.IsNullOrEmpty(dr("motochaku_sbt").ToString) = True, "1", dr("motochaku_sbt").ToString + ",1")
        If chkMOTOCHAKU_SBT2.Checked = True Then dr("motochaku_sbt") = IIf(String.IsNullOrEmpty(dr("motochaku_sbt").ToString) = True, "2", dr("motochaku_sbt").ToString + ",2")

        '保冷ｱﾗｰﾄ区分(0,1,2)
        If chkHOREI_SBT0.Checked = True Then dr("horei_sbt") = "0"
        If chkHOREI_SBT1.Checked = True Then
            ' Unlike motochaku_sbt, this value and the ones below are joined with
            ' quote-comma-quote. With 0 and 2 ticked, the value becomes 0','2.
            dr("horei_sbt") = IIf(String.IsNullOrEmpty(dr("horei_sbt").ToString) = True, "1", dr("horei_sbt").ToString + "','1")
        End If
        If chkHOREI_SBT2.Checked = True Then
            dr("horei_sbt") = IIf(String.IsNullOrEmpty(dr("horei_sbt").ToString) = True, "2", dr("horei_sbt").ToString + "','2")
        End If
        '配達希望指定日1
        If txtHAITATSUSHITEI_YMD1.Text.Trim.Length > 0 Then
            ' Only the slashes are removed. A blank field, after trimming, leaves the column
            ' unset.
            dr("haitatsushitei_ymd1") = txtHAITATSUSHITEI_YMD1.Text.Replace("/", String.Empty)
        End If
        If cmbHAITATSUSHITEI_ZON_KBN1.Text.Length > 0 Then
            ' The combo's Value is stored rather than its display text. The check on Text.Length
            ' keeps the column unset when nothing is chosen.
            dr("haitatsushitei_zon_kbn1") = cmbHAITATSUSHITEI_ZON_KBN1.Value
        End If

        '仕分No(FROM-TO)
        If txtSHIWAKE_NO_FR.Text.Trim.Length > 0 Then
            dr("shiwake_no_fr") = txtSHIWAKE_NO_FR.Text
        End If
        If txtSHIWAKE_NO_TO.Text.Trim.Length > 0 Then
            dr("shiwake_no_to") = txtSHIWAKE_NO_TO.Text
        End If

        'ゆうびん区分(0,1,2,3,4,5,6,7,8,9)
        If chkYUBIN_SBT0.Checked = True Then dr("yubin_sbt_0") = "0"
        If chkYUBIN_SBT1.Checked = True Then
            dr("yubin_sbt") = IIf(String.IsNullOrEmpty(dr("yubin_sbt").ToString) = True, "1", dr("yubin_sbt").ToString + "','1")
        End If
        If chkYUBIN_SBT2.Checked = True Then
            dr("yubin_sbt") = IIf(String.IsNullOrEmpty(dr("yubin_sbt").ToString) = True, "2", dr("yubin_sbt").ToString + "','2")
        End If
        If chkYUBIN_SBT3.Checked = True Then
            dr("yubin_sbt") = IIf(String.IsNullOrEmpty(dr("yubin_sbt").ToString) = True, "3", dr("yubin_sbt").ToString + "','3")
        End If
        If chkYUBIN_SBT4.Checked = True Then
            dr("yubin_sbt") = IIf(String.IsNullOrEmpty(dr("yubin_sbt").ToString) = True, "4", dr("yubin_sbt").ToString + "','4")
        End If
        If chkYUBIN_SBT5.Checked = True Then
            dr("yubin_sbt") = IIf(String.IsNullOrEmpty(dr("yubin_sbt").ToString) = True, "5", dr("yubin_sbt").ToString + "','5")
        End If
        If chkYUBIN_SBT6.Checked = True Then
            dr("yubin_sbt") = IIf(String.IsNullOrEmpty(dr("yubin_sbt").ToString) = True, "6", dr("yubin_sbt").ToString + "','6")
        End If
        If chkYUBIN_SBT7.Checked = True Then
            dr("yubin_sbt") = IIf(String.IsNullOrEmpty(dr("yubin_sbt").ToString) = True, "7", dr("yubin_sbt").ToString + "','7")
        End If
        If chkYUBIN_SBT8.Checked = True Then
            dr("yubin_sbt") = IIf(String.IsNullOrEmpty(dr("yubin_sbt").ToString) = True, "8", dr("yubin_sbt").ToString + "','8")
        End If
        If chkYUBIN_SBT9.Checked = True Then
            dr("yubin_sbt") = IIf(String.IsNullOrEmpty(dr("yubin_sbt").ToString) = True, "9", dr("yubin_sbt").ToString + "','9")
        End If
        '代引区分(0,1)
        If chkDAIBIKI_SBT0.Checked = True Then dr("daibiki_sbt") = "0"
        If chkDAIBIKI_SBT1.Checked = True Then
            dr("daibiki_sbt") = IIf(String.IsNullOrEmpty(dr("daibiki_sbt").ToString) = True, "1", dr("daibiki_sbt").ToString + "','1")
        End If
        '書留・セキュリティ区分(0,1,2,3)
        If chkKAKITOME_SECURITY_SBT0.Checked = True Then dr("kakitome_security_sbt") = "0"
        If chkKAKITOME_SECURITY_SBT1.Checked = True Then
            dr("kakitome_security_sbt") = IIf(String.IsNullOrEmpty(dr("kakitome_security_sbt").ToString) = True, "1", dr("kakitome_security_sbt").ToString + "','1")
        End If
        If chkKAKITOME_SECURITY_SBT2.Checked = True Then
            dr("kakitome_security_sbt") = IIf(String.IsNullOrEmpty(dr("kakitome_security_sbt").ToString) = True, "2", dr("kakitome_security_sbt").ToString + "','2")
        End If
        If chkKAKITOME_SECURITY_SBT3.Checked = True Then
            dr("kakitome_security_sbt") = IIf(String.IsNullOrEmpty(dr("kakitome_security_sbt").ToString) = True, "3", dr("kakitome_security_sbt").ToString + "','3")
        End If
        '書き留めセキュリティ区分(0,2)

        If chkKAKITOME_SECURITY_SBT2_0.Checked = True Then dr("kakitome_security_sbt2_0") = "0"

        If chkKAKITOME_SECURITY_SBT2_1.Checked = True Then
            ' This second pair of checkboxes shares one column. The second box adds code 2, so
            ' ticking both gives 0','2.
            dr("kakitome_security_sbt2_0") = IIf(String.IsNullOrEmpty(dr("kakitome_security_sbt2_0").ToString) = True, "2", dr("kakitome_security_sbt2_0").ToString + "','2")
        End If

        '配達指定区分(0,1,6,7,8)
        If chkHAITATSUSHITEI_SBT0.Checked = True Then dr("haitatsushitei_sbt") = "0"

        If chkHAITATSUSHITEI_SBT1.Checked = True Then
            dr("haitatsushitei_sbt") = IIf(String.IsNullOrEmpty(dr("haitatsushitei_sbt").ToString) = True, "1", dr("haitatsushitei_sbt").ToString + "','1")
        End If

        If chkHAITATSUSHITEI_SBT2.Checked = True Then
            ' Checkboxes 2, 3 and 4 stand for codes 6, 7 and 8, not 2, 3 and 4. Ticking boxes 1
            ' and 3 gives 1','7.
            dr("haitatsushitei_sbt") = IIf(String.IsNullOrEmpty(dr("haitatsushitei_sbt").ToString) = True, "6", dr("haitatsushitei_sbt").ToString + "','6")
        End If

        If chkHAITATSUSHITEI_SBT3.Checked = True Then
            dr("haitatsushitei_sbt") = IIf(String.IsNullOrEmpty(dr("haitatsushitei_sbt").ToString) = True, "7", dr("haitatsushitei_sbt").ToString + "','7")
        End If

        If chkHAITATSUSHITEI_SBT4.Checked = True Then
            dr("haitatsushitei_sbt") = IIf(String.IsNullOrEmpty(dr("haitatsushitei_sbt").ToString) = True, "8", dr("haitatsushitei_sbt").ToString + "','8")
        End If

        '配達希望指定日2
        If txtHAITATSUSHITEI_YMD2.Text.Trim.Length > 0 Then
            dr("haitatsushitei_ymd2") = txtHAITATSUSHITEI_YMD2.Text.Replace("/", String.Empty)
        End If
        If cmbHAITATSUSHITEI_ZON_KBN2.Text.Length > 0 Then
            dr("haitatsushitei_zon_kbn2") = cmbHAITATSUSHITEI_ZON_KBN2.Value
        End If
        '配達グループコード
        If txtTODOKE_GROUP_CD.Text.Trim.Length > 0 Then
            dr("todoke_group_cd") = txtTODOKE_GROUP_CD.Text
        End If

        '更新(登録)年月日
        If txtKOSHIN_YMD.Text.Trim.Length > 0 Then
            dr("koshin_ymd") = txtKOSHIN_YMD.Text
        End If

        Dim m_commember_id As String() '分割結果を受ける配列
        Dim s_commember_id As String() '分割結果を受ける配列
        '元会員ID(3つに分解)
        If cmbMoto_commember_id.Text.Length > 0 Then
            ' The SelectedValue is expected to be at least three comma-separated parts: member ID,
            ' PC ID and login user ID. With fewer parts, the index reads below throw
            ' IndexOutOfRangeException.
            m_commember_id = cmbMoto_commember_id.SelectedValue.ToString().Split(","c)
            dr("moto_commember_id") = m_commember_id(0)
            dr("moto_pc_id") = m_commember_id(1)
            dr("moto_login_user_id") = m_commember_id(2)
        End If

        '先会員ID(3つに分解)
        If cmbSaki_com_member_id.Text.Length > 0 Then
            ' This splits the destination side in the same way as the source side, with the same
            ' three-part requirement.
            s_commember_id = cmbSaki_com_member_id.SelectedValue.ToString().Split(","c)
            dr("saki_com_member_id") = s_commember_id(0)
            dr("saki_com_pc_id") = s_commember_id(1)
            dr("saki_login_user_id") = s_commember_id(2)
        End If
        ' The row is added only after all filters are set, so the table returned always holds
        ' exactly one row.
        tbl.Rows.Add(dr)

        Return tbl

    End Function

    ''' <summary>
    ''' コントロール値取得
    ''' </summary>
    ''' <param name="control"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetControlValue(ByVal control As IControlEx) As String
        ' Types are compared exactly with GetType.Equals, so a subclass of any of these controls
        ' matches no branch and gets an empty string.
        If control.GetType.Equals(GetType(EditText)) Then
            ' 文字
            Return CType(control, EditText).Text
        ElseIf control.GetType.Equals(GetType(EditNumber)) Then
            ' 数値
            Return CType(control, EditNumber).Text
        ElseIf control.GetType.Equals(GetType(EditDate)) Then
            ' 西暦
            Return CType(control, EditDate).Text
        ElseIf control.GetType.Equals(GetType(DropDown)) Then
            ' ドロップダウン
            If CType(control, DropDown).SelectedValue Is Nothing Then
                ' A dropdown with nothing selected gives an empty string instead of failing on
                ' ToString.
                Return ""
            End If
            Return CType(control, DropDown).SelectedValue.ToString()
        ElseIf control.GetType.Equals(GetType(CheckBoxEx)) Then
            ' チェックボックス
            If CType(control, CheckBoxEx).Checked Then
                ' A checkbox always maps to "1" or "0", never to an empty string, so del_kbn
                ' always has a value.
                Return "1"
            Else
                Return "0"
            End If
        End If
        Return ""
    End Function

#Region "キーイベント"
    ''' <summary>
    ''' フォームクローズ時
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DeliveryLabelForm_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The timer is switched off so that its Tick handler stops firing once the form has
        ' closed.
        Timer1.Enabled = False
    End Sub

    ''' <summary>
    ''' Ctrl+A key press
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DeliveryLabelForm_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Only the Control bit of KeyData is tested, so Ctrl+Shift+A also ticks chkAll. The key
        ' never unticks it.
        If e.KeyCode = Keys.A AndAlso (e.KeyData And Keys.Control) = Keys.Control Then
            chkAll.Checked = True
        End If
    End Sub
#End Region
End Class
