' Sets up the shipping-history search form for one of three start modes (0, 1 and 2). The
' constructor reads the mode, loads the monitoring flag and, in mode 0 only, decides whether the
' logged-in member/PC/user triple is a shipping-destination user. Initialize then registers the
' search controls, sets the program name, title and grid. InitializeForm runs after that: it fills
' the dropdowns, filters the origin and destination member lists by that user flag and mode, sets
' button states, starts the monitoring timer and runs the first search. The toggle methods keep
' the detail panel's expanded state separately for each start mode.
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Forms
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports Byd.Connection

Partial Public Class DeliveryLabelForm
    Inherits BaseForm

    '-- 2014/03/26 ADD START ----------------------

    '-- 2014/03/26 ADD END   ----------------------

    Private m_startMode As Integer = 0

    '-- 2012/02/09 ADD START ----------------------
    '-- 2012/02/09 ADD END   ----------------------

    '2013/6/25 課題_No6 START----------------------------------------
    'ゴミ箱へボタンを押されたかどうか
    '2013/6/25 課題_No6 END----------------------------------------

    '2013/5/16 出荷先かどうかの判別用(R-PS連携追加時に追加) START ----------------------
    '2013/5/16 出荷先かどうかの判別用(R-PS連携追加時に追加) END ----------------------

    '2014/07/23 ハイパーリンク START ----------------------
    '2014/07/23 ハイパーリンク END ----------------------

    '2014/09/01 追加（基本機能） 監視起動対応 START ----------------------
    '2014/09/01 追加（基本機能） 監視起動対応 END   ----------------------

    '------- 2015/02/04 修正（課題管理票-451対応） START -------------
    '------- 2015/02/04 修正（課題管理票-451対応） END   -------------

    '------- 2015/09/29 運賃一括計算 START -------------
    '------- 2015/09/29 運賃一括計算 END  -------------

    '----- 2016/05/09 検証票No.127622　START -----
    '----- 2016/05/09 検証票No.127622　END -----

    '2013/5/27 配達指定コードの合致処理(R-PS連携追加時に追加) START ----------------------
    '配達指定名称コードの辞書オブジェクトを用意する
    '2013/5/27 配達指定コードの合致処理(R-PS連携追加時に追加) END ----------------------

    Public Sub New(ByVal argStartMode As String)
        ' If SystemContext.Initialize fails, the constructor returns before the start mode is
        ' read, so m_startMode keeps its default of 0 and SyukaSakiUser is not evaluated.
        MyBase.New()

        ' この呼び出しは Windows フォーム デザイナで必要です。
        Call InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        If SystemContext.Initialize = False Then
            Return
        End If

        ' 起動モードは必須
        m_startMode = CType(argStartMode, Integer)

        '------- 2014/09/01 修正（基本機能） START -------
        Dim worktb As DataTable
        Dim workRW As DataRow

        ' Whether monitoring start-up applies; InitializeForm reads this later to decide if the
        ' polling timer may run.
        m_Kanshi = T070MemberHndlngPlcLnkageDic.CheckRecordAll()

        '画面の起動モードが発送履歴出荷もとの場合
        If m_startMode = 0 Then
            '出荷先ユーザ判定

            ' 2014/03/18 upd start ---------------------------------
            worktb = T070MemberHndlngPlcLnkageDic.GetSakiMemberUserList()
            ' Each VALUE_MEMBER is a comma-joined "member,pc,user" key. A row matches only when
            ' all three parts equal the trimmed context values; for example "A01,P1,U9" matches
            ' member A01, PC P1 and user U9.
            For Each workRW In worktb.Rows
                Dim com_value As String = Utility.Core.ReplaceNullValueAsString(workRW("VALUE_MEMBER"), String.Empty)
                If com_value.Split(CChar(","))(0).Equals(SystemContext.ComMemberID.Trim) Then
                    ' The nested checks split the value again at each level. The second and third
                    ' parts are read only after the earlier parts have matched, so a row needs
                    ' three parts only once its leading parts match.
                    If com_value.Split(CChar(","))(1).Equals(SystemContext.ComPcID.Trim) Then
                        If com_value.Split(CChar(","))(2).Equals(SystemContext.LoginUserID.Trim) Then
                            SyukaSakiUser = True
                            ' The first matching row is enough. Exit Sub leaves the constructor,
                            ' which is safe here because no work follows the loop.
                            Exit Sub
                        End If
                    End If
                End If
            Next


            ' 2014/03/18 upd end ------------------------------------
        End If
        '------- 2014/09/01 修正（基本機能） END -------

    End Sub

    ''' <summary>
    ''' コントロールを初期化します。
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub Initialize()
        ' The base class runs first, then the logic and entity objects are created, because
        ' InitializeForm later depends on the service created here for its dropdown data.
        MyBase.Initialize()
        fnc = New ShippingHistoryLogic(Me)
        service = New UnchinPrintEntity()
        ' Controls are registered with m_Controls in this order. The base form uses this list for
        ' its shared control handling, such as clearing values by group.
        m_Controls.Add(cmbPRINT_NO)                 '.送り状種別
        m_Controls.Add(cmbHIDUKE_KBN)               '.日付区分（ドロップダウンリスト）
        m_Controls.Add(txtYMD_FR)                   '.期間（From）
        m_Controls.Add(txtYMD_TO)                   '.期間（To）
        m_Controls.Add(cmbLOGIN_USER_ID)            '.ユーザID （ドロップダウンリスト）
        m_Controls.Add(chkTodokeKbn)                '.お届け先区分
        m_Controls.Add(chklIraiKbn)                 '.依頼主区分
        m_Controls.Add(chkSyukasakiKbn)             '.出荷先区分
        m_Controls.Add(txtTSUISEKI_NO)              '.追跡番号
        m_Controls.Add(txtTel)                      '.電話番号
        m_Controls.Add(txtOKYAKUSAMA_KANRI_NO)      '.お客様管理番号
        m_Controls.Add(txtKOKYAKU_NM)           '.お客様名
        m_Controls.Add(txtSHOHIN_NM)                '.品名
        m_Controls.Add(chkGomi)                     '.ごみ箱
        m_Controls.Add(txtKOKYAKU_ADR)              '.顧客住所
        m_Controls.Add(txtKOKYAKU_ZIP)            '.顧客郵便番号
        m_Controls.Add(txtMAIL_ADR)                 '.メールアドレス
        m_Controls.Add(txtJYUCHU_NO)                '.受注番号
        m_Controls.Add(rdoEnablkhikiuke_sagyo_ymd_0)   '.適用切り替え
        m_Controls.Add(rdoEnablkhikiuke_sagyo_ymd_1)   '.適用切り替え
        m_Controls.Add(rdoEnablkhikiuke_sagyo_ymd_2)   '.適用切り替え
        m_Controls.Add(rdoEnablehaikan_sagyo_ymd_0)   '.適用切り替え
        m_Controls.Add(rdoEnablehaikan_sagyo_ymd_1)   '.適用切り替え
        m_Controls.Add(rdoEnablehaikan_sagyo_ymd_2)   '.適用切り替え
        m_Controls.Add(rdoEnabledaibikisokin_sagyo_ymd_0)   '.適用切り替え
        m_Controls.Add(rdoEnabledaibikisokin_sagyo_ymd_1)   '.適用切り替え
        m_Controls.Add(rdoEnabledaibikisokin_sagyo_ymd_2)   '.適用切り替え
        m_Controls.Add(chkYUBIN_SBT0)
        m_Controls.Add(chkMOTOCHAKU_SBT0)
        m_Controls.Add(chkMOTOCHAKU_SBT1)
        m_Controls.Add(chkMOTOCHAKU_SBT2)
        m_Controls.Add(chkKAKITOME_SECURITY_SBT2_0)           '.書留・セキュリティ便区分（"書留の種類"）
        m_Controls.Add(chkKAKITOME_SECURITY_SBT2_1)           '.書留・セキュリティ便区分（"書留の種類"）
        m_Controls.Add(chkHOREI_SBT0)
        m_Controls.Add(chkHOREI_SBT1)
        m_Controls.Add(chkHOREI_SBT2)
        m_Controls.Add(txtHAITATSUSHITEI_YMD1)      '.配達指定日
        m_Controls.Add(cmbHAITATSUSHITEI_ZON_KBN1)  '.配達指定帯
        m_Controls.Add(txtSHIWAKE_NO_FR)            '.仕分番号(FROM)
        m_Controls.Add(txtSHIWAKE_NO_TO)            '.仕分番号(TO)
        m_Controls.Add(chkYUBIN_SBT1)               '.郵便区分（"取扱区分"）
        m_Controls.Add(chkYUBIN_SBT2)               '.郵便区分（"取扱区分"）
        m_Controls.Add(chkYUBIN_SBT3)               '.郵便区分（"取扱区分"）
        m_Controls.Add(chkYUBIN_SBT4)               '.郵便区分（"取扱区分"）
        m_Controls.Add(chkYUBIN_SBT5)               '.郵便区分（"取扱区分"）
        m_Controls.Add(chkYUBIN_SBT6)               '.郵便区分（"取扱区分"）
        m_Controls.Add(chkYUBIN_SBT7)               '.郵便区分（"取扱区分"）
        m_Controls.Add(chkYUBIN_SBT8)               '.郵便区分（"取扱区分"）
        m_Controls.Add(chkYUBIN_SBT9)               '.郵便区分（"取扱区分"）
        m_Controls.Add(chkDAIBIKI_SBT0)             '.代引区分（"代引有無"）
        m_Controls.Add(chkDAIBIKI_SBT1)             '.代引区分（"代引有無"）
        m_Controls.Add(chkKAKITOME_SECURITY_SBT0)   '.書留・セキュリティ便区分（"保険"）
        m_Controls.Add(chkKAKITOME_SECURITY_SBT1)   '.書留・セキュリティ便区分（"保険"）
        m_Controls.Add(chkKAKITOME_SECURITY_SBT2)   '.書留・セキュリティ便区分（"保険"）
        m_Controls.Add(chkKAKITOME_SECURITY_SBT3)   '.書留・セキュリティ便区分（"保険"）
        m_Controls.Add(chkHAITATSUSHITEI_SBT0)      '.配達指定区分（"配達"）
        m_Controls.Add(chkHAITATSUSHITEI_SBT1)      '.配達指定区分（"配達"）
        m_Controls.Add(chkHAITATSUSHITEI_SBT2)      '.配達指定区分（"配達"）
        m_Controls.Add(chkHAITATSUSHITEI_SBT3)      '.配達指定区分（"配達"）
        m_Controls.Add(chkHAITATSUSHITEI_SBT4)      '.配達指定区分（"配達"）
        m_Controls.Add(txtHAITATSUSHITEI_YMD2)      '.配達指定区分（"配達指定日（補足）"）
        m_Controls.Add(cmbHAITATSUSHITEI_ZON_KBN2)  '.配達指定区分（"配達指定区分（補足）"）
        m_Controls.Add(txtTODOKE_GROUP_CD)          '.届け先グループコード
        m_Controls.Add(txtKOSHIN_YMD)               '.更新日
        m_Controls.Add(cmbMoto_commember_id)        '.出荷元団体
        m_Controls.Add(cmbSaki_com_member_id)       '.出荷先団体
        m_Controls.Add(frgGrid)                     '.フレックスグリット

        '-- 2014/03/26 UPT START -        クライアント割り当て機能　改修----✳のタイミング変更
        ' 画面のモードによりプログラム名を設定する。
        Select Case m_startMode
            ' Start modes other than 0, 1 and 2 match no case here, so ProgramName and the title
            ' are left unset.
            Case 0
                ProgramName = FORM_NM_0
                '-- 2016/01/05 ADD START 検証課題514対応 ----------------------------------------------------------------------------------------------------------------
                Me.Text = FORM_NM_0
                '-- 2016/01/05 ADD END   検証課題514対応 ----------------------------------------------------------------------------------------------------------------
            Case 1
                ' Modes 1 and 2 also get a distinct title colour (purple or light blue), so the
                ' user can see which mode is open. Mode 0 keeps the default colour.
                ProgramName = FORM_NM_1

                '----- Ver2.0 修正[1-99] -----
                Me.Text = FORM_NM_1

                SetTitleColor(Color.MediumPurple)
            Case 2
                ProgramName = FORM_NM_2

                ' 2014/03/18 upd start ---------------------------------
                Me.Text = FORM_NM_2
                ' 2014/03/18 upd end ------------------------------------

                SetTitleColor(Color.LightSkyBlue)

        End Select
        '-- 2014/03/26 UPT END -

        '-- 2011/01/06 upd start --
        FormID = FORM_ID_0
        '-- 2011/01/06 upd end --

        ' デザイナの Initialize に記載していた処理（グリッド定義）を移動
        InitializeGrid()
    End Sub

    ''' <summary>
    ''' フォームを初期化します。
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeForm()
        MyBase.InitializeForm()

        Dim worktb As DataTable
        Dim workRW As DataRow
        Dim workRW2 As DataRow

        ' In this date-kind list the value and the displayed text are the same string.
        ' ClearControlsValue later selects the first entry, 発送予定日, by its text.
        Dim cmbItems As New DropDownItems

        cmbItems.Add(("発送予定日"), "発送予定日")
        cmbItems.Add(("取込処理日付"), "取込処理日付")
        cmbItems.Add(("出荷期限日"), "出荷期限日")
        cmbItems.Add(("到着期限日"), "到着期限日")

        cmbLOGIN_USER_ID.SetItems(service.GetUserDropDownItems())
        cmbHIDUKE_KBN.SetItems(cmbItems)
        ' The invoice-type choices are filtered by start mode, so each mode offers its own print
        ' numbers.
        cmbPRINT_NO.SetItems(service.SelectPrintNoDropDownItems(m_startMode)) '2010/06/01 選択条件にスタートモードを追加

        cmbHAITATSUSHITEI_ZON_KBN1.SetItems_SysCodSort(False, String.Empty)
        cmbHAITATSUSHITEI_ZON_KBN2.SetItems()

        '------- 2015/02/04 「出荷元団体」の選択肢を出荷先ユーザのみ表示するため修正（課題管理票-451対応） START -------
        cmbMoto_commember_id.ValueMember = "VALUE_MEMBER"     '.値メンバ
        cmbMoto_commember_id.DisplayMember = "DISPLAY_MEMBER" '.表示メンバ
        worktb = T070MemberHndlngPlcLnkageDic.GetMotoMemberUserList(True)

        '出荷先ユーザ判定

        '-- 2014/03/18 upd start ---------------------------------
        If SyukaSakiUser Then
            Dim dr As DataRow
            Dim drs As DataRow()
            ' The filter builds the same "member,pc,user" key that the constructor matched. For
            ' example, member A01, PC P1 and user U9 give "A01,P1,U9".
            Dim rowfilter As String = SystemContext.ComMemberID.Trim & "," & SystemContext.ComPcID.Trim & "," & SystemContext.LoginUserID.Trim
            ' Select returns a separate array of rows, so removing those rows from the table
            ' inside the loop does not disturb the iteration.
            drs = worktb.Select("VALUE_MEMBER = '" + rowfilter + "'")
            ' For a shipping-destination user, the origin list keeps every member except the
            ' user's own key.
            For Each dr In drs
                worktb.Rows.Remove(dr)
            Next
            worktb.AcceptChanges()
        ElseIf m_startMode = 1 Then
            Dim dr As DataRow
            Dim drs As DataRow()
            Dim rowfilter As String = SystemContext.ComMemberID.Trim & "," & SystemContext.ComPcID.Trim & "," & SystemContext.LoginUserID.Trim
            drs = worktb.Select("VALUE_MEMBER <> '" + rowfilter + "'")
            For Each dr In drs
                worktb.Rows.Remove(dr)
            Next
            worktb.AcceptChanges()
        Else
            worktb.Rows.Clear()
            worktb.AcceptChanges()
        End If

        ' After filtering, a blank row is inserted at index 0 so the combo can show no selection.
        ' An emptied list therefore holds only this blank row.
        workRW2 = worktb.NewRow()
        workRW2("VALUE_MEMBER") = String.Empty
        workRW2("DISPLAY_MEMBER") = String.Empty
        worktb.Rows.InsertAt(workRW2, 0)
        cmbMoto_commember_id.DataSource = worktb


        '------- 2015/02/04 「出荷元団体」の選択肢を出荷先ユーザのみ表示するため修正（課題管理票-451対応） END   -------

        cmbSaki_com_member_id.ValueMember = "VALUE_MEMBER"     '.値メンバ
        cmbSaki_com_member_id.DisplayMember = "DISPLAY_MEMBER" '.表示メンバ
        ' The destination list uses the same key format. Its branch order is reversed: mode 1 is
        ' tested before SyukaSakiUser.
        worktb = T070MemberHndlngPlcLnkageDic.GetSakiMemberUserList()
        ' The blank row is created here but added only after filtering. Because it is not yet in
        ' the table, the Clear below cannot remove it.
        workRW = worktb.NewRow()
        workRW("VALUE_MEMBER") = String.Empty
        workRW("DISPLAY_MEMBER") = String.Empty

        '2013/6/10 一覧の初期表示の出荷先団体の表示について（依頼No:67） START

        If m_startMode = 1 Then
            Dim dr As DataRow
            Dim drs As DataRow()
            Dim rowfilter As String = SystemContext.ComMemberID.Trim & "," & SystemContext.ComPcID.Trim & "," & SystemContext.LoginUserID.Trim
            drs = worktb.Select("VALUE_MEMBER = '" + rowfilter + "'")
            For Each dr In drs
                worktb.Rows.Remove(dr)
            Next
            worktb.AcceptChanges()
        ElseIf SyukaSakiUser Then
            Dim dr As DataRow
            Dim drs As DataRow()
            Dim rowfilter As String = SystemContext.ComMemberID.Trim & "," & SystemContext.ComPcID.Trim & "," & SystemContext.LoginUserID.Trim
            drs = worktb.Select("VALUE_MEMBER <> '" + rowfilter + "'")
            For Each dr In drs
                worktb.Rows.Remove(dr)
            Next
            worktb.AcceptChanges()
        Else
            worktb.Rows.Clear()
            worktb.AcceptChanges()
        End If

        worktb.Rows.InsertAt(workRW, 0)
        cmbSaki_com_member_id.DataSource = worktb

        '2013/6/10 一覧の初期表示の出荷先団体の表示について（依頼No:67） END

        '起動モードが発送履歴の場合ボタンの押下制御
        SetButtonEnable("元に戻す", False)
        SetButtonEnable("ゴミ箱へ", False)
        SetButtonEnable("更新", True)

        SetButtonEnable("メーラー連携", False)

        SetButtonEnable("配達状況@1照会", False)
        SetButtonEnable("仮引受送信", False)
        SetButtonEnable("帳票印刷", False)
        SetButtonEnable("複写", False)

        '------- 2015/09/29 運賃一括計算 START -------
        SetButtonEnable("運賃一括計算", False)
        '------- 2015/09/29 運賃一括計算 END  -------

        '------- 2015/02/04 起動モード「出荷先発行」の時でも「運賃一括計算」が使用できるボタンに変更（課題管理票-451対応） START -------
        If m_startMode = 2 Then
            SetButtonVisible("運賃一括計算", False)
        End If
        '------- 2015/02/04 起動モード「出荷先発行」の時でも「運賃一括計算」が使用できるボタンに変更（課題管理票-451対応） END -------

        '------- 2015/02/04 修正（課題管理票-451対応） START -------
        m_UnchinKahi = UnchinPrintEntity.CheckUnchinKahiAll(m_startMode)
        '------- 2015/02/04 修正（課題管理票-451対応） END   -------

        SetButtonEnable("送り状再印刷", False)
        SetButtonEnable("お届け先情報登録", False)

        '出荷先ユーザの場合、ボタン使用不可
        If SyukaSakiUser Then
            SetButtonEnable("お届け先グループ一覧", False)
            SetButtonEnable("複写", False)
            SetButtonEnable("ファイル取り込み", False)
            SetButtonEnable("集約処理", False)
            SetButtonEnable("運賃一括計算", False)
        End If

        '2012/02/09 追跡番号最新情報取込対応 mod start -------------------------
        workRW2 = T070UsrLinMst.FindByPrimaryKey()
        If workRW2 IsNot Nothing Then
            tsuiseki_no_torikomi_flg = DBHelper.GetString(workRW2("tsuiseki_no_torikomi_flg"))
        End If

        ' The tracking-number import button is enabled only when the user flag is "1" and the
        ' member option check also returns true.
        If tsuiseki_no_torikomi_flg.Equals("1") AndAlso _
            T070MemberFarDic.GetOptfixDatKbn Then
            SetButtonEnable("ファイル@1取り込み", True)
        Else
            SetButtonEnable("ファイル@1取り込み", False)
        End If
        '2012/02/09 追跡番号最新情報取込対応 mod end ---------------------------

        '2014/09/01 追加（基本機能） 監視起動対応 START ----------------------
        Timer1.Enabled = False
        Dim KanshiFlg As Boolean = False
        ' Monitoring runs only when the environment code is "0" and the constructor found
        ' monitoring records.
        If SystemContext.MemberDic.env_kbn.Equals("0") AndAlso _
            m_Kanshi = True Then
            KanshiFlg = True
        End If
        If KanshiFlg = True Then
            '----- 2014/10/06 修正　検証項目No75対応 START -----
            Dim loadTime As DateTime = SubKanshiMsgForm.LoadTime
            ' An unset LoadTime is its default value (0001/01/01 0:00:00).
            If loadTime = DateTime.MinValue Then
                Dim nowTime As DateTime = Now
                ' The shared load time is cut down to the start of the current hour. For example,
                ' 14:37:52 becomes 14:00:00. This is done only on first use, so later forms reuse
                ' the stored time.
                loadTime = New DateTime(nowTime.Year, nowTime.Month, nowTime.Day, nowTime.Hour, 0, 0)
                SubKanshiMsgForm.LoadTime = loadTime
                Dim kanshiRW As DataRow = T070SigStgMst.FindByPrimaryKey("70", "0")
                ' The polling interval comes from CONSTANT01 of setting row ("70","0"). A null
                ' value becomes 1.
                SubKanshiMsgForm.KanshiInterval = Utility.Core.ReplaceNullValueAsInteger(kanshiRW("CONSTANT01"), 1)
            End If
            '----- 2014/10/06 修正　検証項目No75対応 END   -----
            If SubKanshiMsgForm.KanshiInterval.Equals(0) Then

            Else
                ' An interval of 0 leaves the timer disabled, so a zero setting turns monitoring
                ' off even when it is otherwise allowed.
                Timer1.Enabled = True
            End If
        End If
        '2014/09/01 追加（基本機能） 監視起動対応 END   ----------------------

        '-- 2010/07/09 カタログ情報取込対応 START ----------------------
        '選択カラムのチェックボックスと全選択チェックボックスの紐づけ
        frgGrid.AllCheckBox = chkAll
        '-- 2010/07/09 カタログ情報取込対応 END   ----------------------
        '前回項目初期化
        ClearControlsValue()
        'フォーカス設定
        cmbPRINT_NO.SetFocus()
        '前回検索値表示
        Search(False)
        ' The monitoring message form is refreshed last, after the initial search.
        SubKanshiMsgForm.RefreshForm()

    End Sub

    ''' <summary>
    ''' トグル表示状態を設定します。
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub SetToggleStatus()
        ' The toggle key is the form code followed by the start mode. For example, mode 1 gives
        ' "420107M01P02V011", so each mode remembers its own panel state. A stored True means the
        ' detail panel opens maximised.
        If T070WrkToggleState.GetToggleState("420107M01P02V01" & m_startMode.ToString, "grpDetail") = True Then
            grpDetail.Maxmize()
        Else
            grpDetail.Minimize()
        End If
    End Sub
    ''' <summary>
    ''' トグル表示状態を保存します。
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub SaveToggleStatus()
        ' A collapse box showing plus means the panel is collapsed, so False is saved. Otherwise
        ' True is saved. This matches how SetToggleStatus reads the value.
        If grpDetail.collapseBox.IsPlus = True Then
            T070WrkToggleState.SaveToggleState("420107M01P02V01" & m_startMode.ToString, "grpDetail", False)
        Else
            T070WrkToggleState.SaveToggleState("420107M01P02V01" & m_startMode.ToString, "grpDetail", True)
        End If
    End Sub

    ''' <summary>
    ''' 該当するグループ内のコントロールの値を初期化します。
    ''' </summary>
    ''' <param name="argGroup">初期化するグループキー</param>
    ''' <remarks></remarks>
    Protected Overrides Sub ClearControlsValue(ByVal argGroup As GroupKey)
        MyBase.ClearControlsValue(argGroup)

        ' For every group, each of the three apply-switch radio sets is reset to its first option
        ' after the base class clears the group.
        rdoEnablkhikiuke_sagyo_ymd_0.Checked = True
        rdoEnablehaikan_sagyo_ymd_0.Checked = True
        rdoEnabledaibikisokin_sagyo_ymd_0.Checked = True
        ' Only the detail-search group also resets the date kind to its first entry, selects the
        ' current login user, and clears the group name label that sits outside the registered
        ' controls.
        If argGroup = GroupKey.DetailSearch Then
            cmbHIDUKE_KBN.Text = "発送予定日"
            cmbLOGIN_USER_ID.Value = SystemContext.LoginUserID.Trim
            lblTODOKE_GROUP_NM.Text = String.Empty
        End If
    End Sub

End Class
