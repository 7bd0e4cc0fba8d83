' Runs a progress dialog that sends one notification mail per management number, one record per
' timer tick. The constructor loads a single mail template row that every send reuses. Each tick
' calls SendDVMail, which reads the record at the progress bar's current value and builds the To,
' CC and BCC addresses, the subject and the body from the template, the record and the login user.
' It then saves the message in Outlook when Outlook is usable and is the default mail client, and
' otherwise composes and sends it through the MAPI ActiveX controls. The bar's value is the only
' cursor into the list, so it must rise only after a successful send.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports AxMSMAPI
Imports jp.pelrora.LabelPrintClient.Z01I01V01

''' <summary>
''' The dialog result tells the caller how the batch ended: OK after every record was processed, and
''' Cancel after a send failure or the cancel button.
''' </summary>
Public Class Sub420107M01P02V01_2

    ''' <summary>
    '''  Serviceクラスフィールド
    ''' </summary>
    Private service As New UnchinPrintEntity

    ''' <summary>
    ''' Management numbers in processing order. SendDVMail indexes this list with progressBar.Value,
    ''' so the list and the bar's Maximum must keep the same count.
    ''' </summary>
    Private lstKANRI_NO As List(Of String)

    ''' <summary>
    ''' Template row loaded once in the constructor and read by every SendDVMail call, so template
    ''' changes made during a batch are not picked up.
    ''' </summary>
    Private drMstMailText As DataRow = Nothing

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New(ByVal argKANRI_NOList As List(Of String))

        InitializeComponent()

        '管理NO一覧セット
        lstKANRI_NO = argKANRI_NOList

        '生成用データ件数表示
        Me.lblCreateCnt.Text = lstKANRI_NO.Count.ToString

        '生成完了データ件数表示
        Me.lblFinishCnt.Text = "0"

        'プログレスバー:最大値設定
        Me.progressBar.Maximum = lstKANRI_NO.Count

        'メール雛形設定データ取得
        drMstMailText = service.GetMstMailText()

        '取得できなかったら無効
        If drMstMailText Is Nothing Then
            'ループタイマー判定無効
            Me.tmrLoop.Enabled = False

            ' The exception leaves the constructor, so the caller gets no usable form. The timer
            ' is stopped first so it cannot tick against the missing template.
            Throw New ApplicationException("メール雛形設定データ無し")
        End If
    End Sub

    ''' <summary>
    ''' 未処理データがある場合、メール生成データを生成する。
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベント</param>
    Private Sub tmrLoop_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrLoop.Tick

        ' 生成したメールデータ件数チェック
        If Me.progressBar.Maximum = Me.progressBar.Value Then
            'ループタイマー判定無効
            Me.tmrLoop.Enabled = False

            'DialogResult OK
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            ' An empty list gives Maximum 0 and Value 0, so the first tick ends with OK and sends
            ' nothing. With three records, ticks read indexes 0, 1 and 2, and the fourth tick sees
            ' Value 3 and closes.
            Return
        End If

        ' Exactly one record is handled per tick at a 1000 ms interval, so N records take at least
        ' N seconds. Value is raised only after SendDVMail returns, so the same record is never
        ' read twice. A status other than 1 is an error, handled like an exception.
        Try
            'DVメール送信処理
            If Me.SendDVMail() <> 1 Then
                ' SendDVMail returns -1 for a compose or send error and -2 for a failed MAPI
                ' sign-on; both land in the Catch below.
                Throw New ApplicationException("メール送信エラー")
            End If

            'メール生成完了数インクリメント
            Me.progressBar.Value = Me.progressBar.Value + 1

            '件数ラベル更新
            lblFinishCnt.Text = Me.progressBar.Value.ToString

        Catch ex As Exception
            'ループタイマー判定無効
            Me.tmrLoop.Enabled = False

            'エラーログ出力
            WriteErrLog.WriteErrLog(ex, False)

            'エラーメッセージ表示
            ' The first failure stops the whole batch. Records after the failing one are not
            ' processed.
            MessageBox.Show(MessageManger.GetMessage("E0742019049", New String() {}), "エラー", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error, System.Windows.Forms.MessageBoxDefaultButton.Button1)

            'プログレスバー最大値表示
            Me.progressBar.Value = Me.progressBar.Maximum

            'DialogResult Cancel
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            ' Filling the bar before setting Cancel means that any later tick would take the
            ' completion branch rather than read past the failing record. Setting DialogResult
            ' closes the form when it is shown as a dialog.
            Return
        End Try

    End Sub

    ''' <summary>
    ''' キャンセルボタンクリックイベント
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベント</param>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        'ループタイマー判定無効
        Me.tmrLoop.Enabled = False

        'Cancel
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' メール送信
    ''' </summary>
    Public Function SendDVMail() As Integer

        'DVメール送信BL呼び出し（送信）
        '***********************************************************
        Dim MessagesControl As New AxMSMAPI.AxMAPIMessages
        ' Both MAPI controls are created on every call and are used only in the non-Outlook
        ' branch.
        Dim SessionControl As New AxMSMAPI.AxMAPISession
        Dim intRecipIndex As Integer
        Dim strMailMessageTo As String = ""
        Dim strMailMessageCc As String = ""
        Dim strMailMessageBcc As String = ""
        Dim strMailSubject As String = ""
        Dim strMailBody As String = ""
        Dim drT070DpcPlnTrxHer As DataRow = Nothing '配達計画管理ヘッダーデータ
        Dim dataUsrLoginMst As DataRow
        Dim drT070SigStgMst As DataRow
        Dim fukuhyouGouUrl As String
        Dim fukuhyouGouUrlParam As String
        Dim drT070CodMst As DataRow
        ' The record is chosen by progressBar.Value, so a direct call after the bar is full would
        ' index past the end of the list.
        drT070DpcPlnTrxHer = service.GetT070DpcPlnTrxHerData(lstKANRI_NO(Me.progressBar.Value))

        'ログインユーザ情報の取得
        dataUsrLoginMst = Entity.T070UsrLinMst.FindByPrimaryKey()

        fukuhyouGouUrl = String.Empty
        fukuhyouGouUrlParam = String.Empty
        ' The tracking URL comes from the settings row with these keys: constant01 joined to
        ' constant02 is the base, and constant03 is the parameter name. If the row is missing,
        ' both stay empty and no URL line is added to the body.
        drT070SigStgMst = Entity.T070SigStgMst.FindByPrimaryKey("67", "1")
        If drT070SigStgMst IsNot Nothing Then
            fukuhyouGouUrl = Utility.Core.ReplaceNullValueAsString(drT070SigStgMst("constant01"), String.Empty) & Utility.Core.ReplaceNullValueAsString(drT070SigStgMst("constant02"), String.Empty)
            fukuhyouGouUrlParam = Utility.Core.ReplaceNullValueAsString(drT070SigStgMst("constant03"), String.Empty)
        End If


        '宛先To
        Select Case Utility.Core.ReplaceNullValueAsString(drMstMailText.Item("mail_address_to"), String.Empty)
            Case "0"
                strMailMessageTo = Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("todoke_mail1_adr"), String.Empty)
            Case "1"
                strMailMessageTo = Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("goirai_mail1_adr"), String.Empty)
            Case "2"
                strMailMessageTo = Utility.Core.ReplaceNullValueAsString(dataUsrLoginMst("e_mail"), String.Empty)
            Case Else
                strMailMessageTo = String.Empty
        End Select
        ' The fixed free address is always added. Mode "1" with goirai "a@x" and free "b@y" gives
        ' "a@x;b@y". An empty free part still leaves the separator, as in "a@x;", and an empty
        ' mode address gives only the free part.
        If strMailMessageTo = String.Empty Then
            strMailMessageTo = Utility.Core.ReplaceNullValueAsString(drMstMailText.Item("mail_address_to_free"), String.Empty)
        Else
            strMailMessageTo += ";" & Utility.Core.ReplaceNullValueAsString(drMstMailText.Item("mail_address_to_free"), String.Empty)
        End If

        '宛先CC
        Select Case Utility.Core.ReplaceNullValueAsString(drMstMailText.Item("mail_address_cc"), String.Empty)
            ' CC follows the same mode mapping and free-address joining as To, using the cc
            ' template columns.
            Case "0"
                strMailMessageCc = Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("todoke_mail1_adr"), String.Empty)
            Case "1"
                strMailMessageCc = Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("goirai_mail1_adr"), String.Empty)
            Case "2"
                strMailMessageCc = Utility.Core.ReplaceNullValueAsString(dataUsrLoginMst("e_mail"), String.Empty)
            Case Else
                strMailMessageCc = String.Empty
        End Select
        If strMailMessageCc = String.Empty Then
            strMailMessageCc = Utility.Core.ReplaceNullValueAsString(drMstMailText.Item("mail_address_cc_free"), String.Empty)
        Else
            strMailMessageCc += ";" & Utility.Core.ReplaceNullValueAsString(drMstMailText.Item("mail_address_cc_free"), String.Empty)
        End If

        '宛先BCC
        Select Case Utility.Core.ReplaceNullValueAsString(drMstMailText.Item("mail_address_bcc"), String.Empty)
            ' BCC follows the same mode mapping and free-address joining as To, using the bcc
            ' template columns.
            Case "0"
                strMailMessageBcc = Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("todoke_mail1_adr"), String.Empty)
            Case "1"
                strMailMessageBcc = Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("goirai_mail1_adr"), String.Empty)
            Case "2"
                strMailMessageBcc = Utility.Core.ReplaceNullValueAsString(dataUsrLoginMst("e_mail"), String.Empty)
            Case Else
                strMailMessageBcc = String.Empty
        End Select
        If strMailMessageBcc = String.Empty Then
            strMailMessageBcc = Utility.Core.ReplaceNullValueAsString(drMstMailText.Item("mail_address_bcc_free"), String.Empty)
        Else
            strMailMessageBcc += ";" & Utility.Core.ReplaceNullValueAsString(drMstMailText.Item("mail_address_bcc_free"), String.Empty)
        End If

        '件名
        Select Case Utility.Core.ReplaceNullValueAsString(drMstMailText.Item("mail_subject_direct_sbt"), String.Empty)
            Case "0"
                strMailSubject = Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("todoke_kokyaku1_nm"), String.Empty)
            Case "1"
                strMailSubject = Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("goirai_kokyaku1_nm"), String.Empty)
            Case "2"
                strMailSubject = Utility.Core.ReplaceNullValueAsString(dataUsrLoginMst("login_user_name"), String.Empty)
            Case Else
                strMailSubject = String.Empty
        End Select
        ' The honorific is looked up in the code master under the 敬称区分 category and is added only
        ' when a name was found, so an empty name never produces a bare honorific.
        If strMailSubject <> String.Empty Then
            '敬称
            drT070CodMst = Entity.T070CodMst.FindByPrimaryKey("敬称区分", Utility.Core.ReplaceNullValueAsString(drMstMailText.Item("mail_subject_keisho"), String.Empty))
            If drT070CodMst IsNot Nothing Then
                strMailSubject += Utility.Core.ReplaceNullValueAsString(drT070CodMst("code_nm"), String.Empty)
            End If
        End If
        ' memo1 wraps the front and memo2 the back. With memo1 "A", name "N", honorific "H" and
        ' memo2 "B" the subject is "ANHB". These parts are added even when the name is empty.
        strMailSubject = Utility.Core.ReplaceNullValueAsString(drMstMailText.Item("mail_subject_memo1"), String.Empty) & strMailSubject
        strMailSubject = strMailSubject & Utility.Core.ReplaceNullValueAsString(drMstMailText.Item("mail_subject_memo2"), String.Empty)

        '本文
        Select Case Utility.Core.ReplaceNullValueAsString(drMstMailText.Item("mail_body_direct_sbt"), String.Empty)
            ' The body's name line uses the same three modes and the same honorific rule as the
            ' subject, with its own body columns.
            Case "0"
                strMailBody = Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("todoke_kokyaku1_nm"), String.Empty)
            Case "1"
                strMailBody = Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("goirai_kokyaku1_nm"), String.Empty)
            Case "2"
                strMailBody = Utility.Core.ReplaceNullValueAsString(dataUsrLoginMst("login_user_name"), String.Empty)
            Case Else
                strMailBody = String.Empty
        End Select
        If strMailBody <> String.Empty Then
            '敬称
            drT070CodMst = Entity.T070CodMst.FindByPrimaryKey("敬称区分", Utility.Core.ReplaceNullValueAsString(drMstMailText.Item("mail_body_keisho"), String.Empty))
            If drT070CodMst IsNot Nothing Then
                strMailBody += Utility.Core.ReplaceNullValueAsString(drT070CodMst("code_nm"), String.Empty)
            End If
        End If
        ' In VB "\r\n" is the four characters backslash, r, backslash, n, not a line break. Both
        ' mail paths below replace them with vbCrLf.
        strMailBody = Utility.Core.ReplaceNullValueAsString(drMstMailText.Item("mail_body_prefix"), String.Empty) & "\r\n" & strMailBody
        ' The body starts as prefix, marker, name line, marker, main text; the next marker ends
        ' the text before the item lines.
        strMailBody = strMailBody & "\r\n" & Utility.Core.ReplaceNullValueAsString(drMstMailText.Item("mail_body_text"), String.Empty)

        strMailBody = strMailBody & "\r\n"

        Dim strLabel As String = String.Empty
        Dim strCode As String = String.Empty
        Dim intIndex As Integer
        ' Up to ten optional item lines follow; PadLeft makes the column suffixes 01 through 10,
        ' for example MAIL_BODY_TEXT01 and MAIL_BODY_COMBO01.
        For intIndex = 1 To 10
            strLabel = Utility.Core.ReplaceNullValueAsString(drMstMailText.Item("MAIL_BODY_TEXT" & intIndex.ToString.PadLeft(2, "0"c)), String.Empty)
            strCode = Utility.Core.ReplaceNullValueAsString(drMstMailText.Item("MAIL_BODY_COMBO" & intIndex.ToString.PadLeft(2, "0"c)), String.Empty).Trim()
            If String.IsNullOrEmpty(strLabel & strCode) = False Then
                If String.IsNullOrEmpty(strLabel) = False Then
                    strMailBody = strMailBody & strLabel & "　：　"
                End If
                If String.IsNullOrEmpty(strCode) = False Then
                    Select Case strCode
                        Case "1"
                            ' Codes "1" and "3" are eight-character date strings that FormatDate
                            ' splits with slashes; any other length is written unchanged.
                            strMailBody = strMailBody & FormatDate(Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("haisoyoteidd_ymd"), String.Empty))
                        Case "2"
                            ' Code "2" writes the code master name for the record's time category;
                            ' an unknown code adds nothing after the label.
                            drT070CodMst = T070CodMst.FindByPrimaryKey("発送予定時間区分", Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer.Item("haisoyoteitime_kbn"), String.Empty))
                            If drT070CodMst IsNot Nothing Then
                                strMailBody += Core.ReplaceNullValueAsString(drT070CodMst.Item("code_nm"), String.Empty)
                            End If
                        Case "3"
                            strMailBody = strMailBody & FormatDate(Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("hassou_ymd"), String.Empty))
                        Case "4"
                            strMailBody = strMailBody & Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("tsuiseki_no"), String.Empty)
                            ' Code "4" writes the tracking number, and when a base URL exists it
                            ' adds a second line. With base "U", parameter "p" and number "123"
                            ' that line is "U&p1=123".
                            If fukuhyouGouUrl.Equals(String.Empty) = False Then
                                strMailBody = strMailBody & "\r\n"
                                strMailBody = strMailBody & fukuhyouGouUrl
                                strMailBody = strMailBody & "&" & fukuhyouGouUrlParam & "1=" & Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("tsuiseki_no"), String.Empty)
                            End If
                        Case "5"
                            strMailBody = strMailBody & Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("okyakusama_kanri_no"), String.Empty)
                        Case "6"
                            strMailBody = strMailBody & Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("todoke_kokyaku_zip"), String.Empty)
                        Case "7"
                            strMailBody = strMailBody & Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("todoke_kokyaku_adr1"), String.Empty)
                        Case "8"
                            strMailBody = strMailBody & Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("todoke_kokyaku1_nm"), String.Empty)
                        Case "9"
                            strMailBody = strMailBody & Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("todoke_kokyaku_tel"), String.Empty)
                        Case "10"
                            strMailBody = strMailBody & Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("todoke_mail1_adr"), String.Empty)
                        Case "11"
                            strMailBody = strMailBody & Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("todoke_kyokudome_shiten_nm"), String.Empty)
                        Case "12"
                            strMailBody = strMailBody & Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("todoke_kyokudome_adr"), String.Empty)
                        Case "13"
                            strMailBody = strMailBody & Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("todoke_kyokudome_shiten_nm"), String.Empty)
                        Case "14"
                            strMailBody = strMailBody & Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("goirai_kokyaku_zip"), String.Empty)
                        Case "15"
                            strMailBody = strMailBody & Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("goirai_kokyaku_adr1"), String.Empty)
                        Case "16"
                            strMailBody = strMailBody & Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("goirai_kokyaku1_nm"), String.Empty)
                        Case "17"
                            strMailBody = strMailBody & Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("goirai_kokyaku_tel"), String.Empty)
                        Case "18"
                            strMailBody = strMailBody & Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("goirai_mail1_adr"), String.Empty)
                        Case "19"
                            strMailBody = strMailBody & Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("goirai_mail2_adr"), String.Empty)
                        Case "20"
                            ' Code "20" picks the code master category by yubin_sbt: "0" uses the
                            ' size category, "9" uses the thickness category, and any other value
                            ' writes nothing. Both look up the record's size_kbn.
                            Select Case Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("yubin_sbt"), String.Empty)
                                Case "0"
                                    drT070CodMst = T070CodMst.FindByPrimaryKey("商品サイズ区分", Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer.Item("size_kbn"), String.Empty))
                                    If drT070CodMst IsNot Nothing Then
                                        strMailBody += Core.ReplaceNullValueAsString(drT070CodMst.Item("code_nm"), String.Empty)
                                    End If
                                Case "9"
                                    drT070CodMst = T070CodMst.FindByPrimaryKey("商品厚さ区分", Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer.Item("size_kbn"), String.Empty))
                                    If drT070CodMst IsNot Nothing Then
                                        strMailBody += Core.ReplaceNullValueAsString(drT070CodMst.Item("code_nm"), String.Empty)
                                    End If
                            End Select
                        Case "21"
                            ' Codes "21" to "42" are amounts converted to decimal and written with
                            ' thousands separators and no decimals, so 1234567 becomes
                            ' "1,234,567".
                            strMailBody = strMailBody & Utility.Core.ConvertToDecimal(Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("shohin_jyuryo_amn"), String.Empty)).ToString("#,##0")
                        Case "22"
                            strMailBody = strMailBody & Utility.Core.ConvertToDecimal(Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("unchin_amn"), String.Empty)).ToString("#,##0")
                        Case "23"
                            strMailBody = strMailBody & Utility.Core.ConvertToDecimal(Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("fukurounchin_amn"), String.Empty)).ToString("#,##0")
                        Case "24"
                            strMailBody = strMailBody & Utility.Core.ConvertToDecimal(Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("kihonryokin_amn"), String.Empty)).ToString("#,##0")
                        Case "25"
                            strMailBody = strMailBody & Utility.Core.ConvertToDecimal(Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("warimashi_amn"), String.Empty)).ToString("#,##0")
                        Case "26"
                            strMailBody = strMailBody & Utility.Core.ConvertToDecimal(Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("sokutatsushitei_amn"), String.Empty)).ToString("#,##0")
                        Case "27"
                            strMailBody = strMailBody & Utility.Core.ConvertToDecimal(Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("horei_amn"), String.Empty)).ToString("#,##0")
                        Case "28"
                            strMailBody = strMailBody & Utility.Core.ConvertToDecimal(Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("waribiki_amn"), String.Empty)).ToString("#,##0")
                        Case "29"
                            strMailBody = strMailBody & Utility.Core.ConvertToDecimal(Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("yuubinsyokei_amn"), String.Empty)).ToString("#,##0")
                        Case "30"
                            strMailBody = strMailBody & Utility.Core.ConvertToDecimal(Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("kakitome_amn"), String.Empty)).ToString("#,##0")
                        Case "31"
                            strMailBody = strMailBody & Utility.Core.ConvertToDecimal(Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("shizai_amn"), String.Empty)).ToString("#,##0")
                        Case "32"
                            strMailBody = strMailBody & Utility.Core.ConvertToDecimal(Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("daibiki_hikikae_amn"), String.Empty)).ToString("#,##0")
                        Case "33"
                            strMailBody = strMailBody & Utility.Core.ConvertToDecimal(Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("chosei_amn"), String.Empty)).ToString("#,##0")
                        Case "34"
                            strMailBody = strMailBody & Utility.Core.ConvertToDecimal(Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("sonota_amn"), String.Empty)).ToString("#,##0")
                        Case "35"
                            strMailBody = strMailBody & Utility.Core.ConvertToDecimal(Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("unchinshohizei_amn"), String.Empty)).ToString("#,##0")
                        Case "36"
                            strMailBody = strMailBody & Utility.Core.ConvertToDecimal(Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("ryosyu_amn"), String.Empty)).ToString("#,##0")
                        Case "37"
                            strMailBody = strMailBody & Utility.Core.ConvertToDecimal(Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("daibiki_shinadai_kingaku"), String.Empty)).ToString("#,##0")
                        Case "38"
                            strMailBody = strMailBody & Utility.Core.ConvertToDecimal(Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("daibiki_shinashohizei_kingaku"), String.Empty)).ToString("#,##0")
                        Case "39"
                            strMailBody = strMailBody & Utility.Core.ConvertToDecimal(Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("daibiki_shinakazei_kingaku"), String.Empty)).ToString("#,##0")
                        Case "40"
                            strMailBody = strMailBody & Utility.Core.ConvertToDecimal(Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("daibiki_shinainshizei_kingaku"), String.Empty)).ToString("#,##0")
                        Case "41"
                            strMailBody = strMailBody & Utility.Core.ConvertToDecimal(Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("daibiki_shinasokin_amn"), String.Empty)).ToString("#,##0")
                        Case "42"
                            strMailBody = strMailBody & Utility.Core.ConvertToDecimal(Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("daibiki_shinasokin_kingaku"), String.Empty)).ToString("#,##0")


                        ' Codes "46" to "55" write the free remark columns 01 to 10 in order.
                        ' Codes with no case here, such as "43" to "45", write nothing after the
                        ' label.
                        Case "46"
                            strMailBody = strMailBody & Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("free_biko01"), String.Empty)
                        Case "47"
                            strMailBody = strMailBody & Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("free_biko02"), String.Empty)
                        Case "48"
                            strMailBody = strMailBody & Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("free_biko03"), String.Empty)
                        Case "49"
                            strMailBody = strMailBody & Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("free_biko04"), String.Empty)
                        Case "50"
                            strMailBody = strMailBody & Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("free_biko05"), String.Empty)
                        Case "51"
                            strMailBody = strMailBody & Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("free_biko06"), String.Empty)
                        Case "52"
                            strMailBody = strMailBody & Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("free_biko07"), String.Empty)
                        Case "53"
                            strMailBody = strMailBody & Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("free_biko08"), String.Empty)
                        Case "54"
                            strMailBody = strMailBody & Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("free_biko09"), String.Empty)
                        Case "55"
                            strMailBody = strMailBody & Utility.Core.ReplaceNullValueAsString(drT070DpcPlnTrxHer("free_biko10"), String.Empty)
                    End Select
                End If

                ' The marker is added after every slot that had a label or a code, even when its
                ' value came out empty.
                strMailBody = strMailBody & "\r\n"
            End If
        Next
        ' A blank line separates the item lines from the suffix text.
        strMailBody = strMailBody & "\r\n"

        ' The suffix is appended after the replacements, so any marker text it holds is converted
        ' later along with the rest of the body.
        strMailBody = strMailBody & Utility.Core.ReplaceNullValueAsString(drMstMailText.Item("mail_body_suffix"), String.Empty)

        'Outlookが利用可能で既定のメールクライアントの場合はOutlookを利用する
        If CheckOutlook() = True _
                AndAlso GetDefMailClient() = "Microsoft Outlook" Then

            '改行設定の置換
            strMailBody = strMailBody.Replace("\r\n", vbCrLf)

            ' The marker is replaced before this point because Outlook takes the body as plain
            ' text. Errors in this branch are not caught here and reach the Catch in tmrLoop_Tick.
            Dim objAppl As New Microsoft.Office.Interop.Outlook.ApplicationClass()
            Dim objNS As Microsoft.Office.Interop.Outlook.NameSpace = objAppl.GetNamespace("MAPI")
            objNS.Logon()
            ' Logon is called with no arguments, which uses the current profile. The mail item is
            ' created from the application object, not from the namespace.
            Dim newMailItem As Microsoft.Office.Interop.Outlook.MailItem = CType(objAppl.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem), Microsoft.Office.Interop.Outlook.MailItem)
            'メールプロパティ設定
            With newMailItem
                .To = strMailMessageTo
                .CC = strMailMessageCc
                .BCC = strMailMessageBcc
                .Subject = strMailSubject
                .Body = strMailBody
                ' The item is saved in Outlook; no send call is made in this branch.
                .Save()
            End With

            objNS.Logoff()
            ' Each COM reference is released explicitly so the Outlook objects are freed promptly
            ' rather than waiting for finalization.
            System.Runtime.InteropServices.Marshal.ReleaseComObject(objNS)
            objNS = Nothing
            System.Runtime.InteropServices.Marshal.ReleaseComObject(objAppl)
            objAppl = Nothing
            System.Runtime.InteropServices.Marshal.ReleaseComObject(newMailItem)
            newMailItem = Nothing
        Else
            ' This property is set before On Error Resume Next, so a failure here is still raised
            ' as an exception.
            SessionControl.DownLoadMail = False
            ' From here any runtime error moves on to the next statement. A failure in Compose or
            ' Send is kept in Err and reported as -1 after the sign-off.
            On Error Resume Next

            'イベントログインコマンド
            SessionControl.SignOn()

            ' A sign-on failure returns -2 at once, before any compose step.
            If Err.Number <> 0 Then
                '再度DVメール送信画面にてログインを行ってください。
                SendDVMail = -2
                Exit Function
            End If

            'イベントセッションID
            MessagesControl.SessionID = SessionControl.SessionID

            'メッセージのコンポーズ
            MessagesControl.Compose()

            'カウンター
            intRecipIndex = -1
            ' Recipient indexes are numbered from 0, skipping empty fields. With To and BCC set
            ' and CC empty, To gets index 0 and BCC gets index 1. Each entry gets the whole
            ' semicolon-joined string as its display name.
            If strMailMessageTo <> "" Then
                intRecipIndex = intRecipIndex + 1
                MessagesControl.RecipIndex = intRecipIndex
                MessagesControl.RecipType = CShort(1) 'MAPI_TO
                MessagesControl.RecipDisplayName = strMailMessageTo
            End If

            If strMailMessageCc <> "" Then
                intRecipIndex = intRecipIndex + 1
                MessagesControl.RecipIndex = intRecipIndex
                MessagesControl.RecipType = CShort(2) 'MAPI_CC
                MessagesControl.RecipDisplayName = strMailMessageCc
            End If

            If strMailMessageBcc <> "" Then
                intRecipIndex = intRecipIndex + 1
                MessagesControl.RecipIndex = intRecipIndex
                MessagesControl.RecipType = CShort(3) 'MAPI_BCC
                MessagesControl.RecipDisplayName = strMailMessageBcc
            End If

            '件名
            MessagesControl.MsgSubject = strMailSubject

            '本文
            MessagesControl.MsgNoteText = strMailBody.Replace("\r\n", vbCrLf)

            'メッセージ送信
            MessagesControl.Send(True)

            ' Passing True to Send asks the MAPI control to show its send dialog.
            MessagesControl = Nothing

            'イベントログオフ
            SessionControl.SignOff()
            '***********************************************************

            SessionControl = Nothing

            'コンポーズ・送信のエラー
            If Err.Number <> 0 Then
                ' Err keeps the first error raised after sign-on, so a failure in Compose, Send or
                ' SignOff all lead to -1.
                SendDVMail = -1
                Exit Function
            End If
        End If

        ' Both branches reach this point only without a reported error, and the tick treats 1 as
        ' the only success value.
        SendDVMail = 1

    End Function

    ''' <summary>
    ''' 日付形式に整形
    ''' </summary>
    Private Function FormatDate(ByVal argValue As String) As String
        ' Only an exact length of 8 is reformatted, so "12345678" becomes "1234/56/78"; empty or
        ' partial values pass through unchanged.
        If argValue.Length <> 8 Then
            Return argValue
        End If
        Return argValue.Substring(0, 4) & "/" & argValue.Substring(4, 2) & "/" & argValue.Substring(6, 2)
    End Function

    ''' <summary>
    ''' OutLook利用可能かチェックを行う。
    ''' </summary>
    ''' <returns>Ture：マシンにOutLookがインストールされ利用可能である。
    ''' False：マシンにOutLookがインストールされていない、もしくは利用不能。</returns>
    Private Function CheckOutlook() As Boolean
        ' Outlook counts as usable if its COM application object can be created; any exception
        ' during creation counts as unusable. The object is released at once because only creation
        ' is tested.
        Try
            Dim objAppl As New Microsoft.Office.Interop.Outlook.ApplicationClass()
            System.Runtime.InteropServices.Marshal.ReleaseComObject(objAppl)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' デフォルトメールクライアントの取得を行う。
    ''' </summary>
    Private Function GetDefMailClient() As String
        ' Reads the default value of HKLM\SOFTWARE\Clients\Mail. The caller compares the result
        ' exactly, case included, with "Microsoft Outlook".
        Dim regKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Clients\Mail")
        If regKey Is Nothing Then
            Return String.Empty
        End If

        'デフォルトメールクライアントの取得
        Dim objValue As Object = regKey.GetValue("")
        Dim strClientName As String = String.Empty
        ' A missing default value gives an empty name, which the caller treats as "not Outlook",
        ' sending the mail through MAPI.
        If objValue IsNot Nothing Then
            strClientName = objValue.ToString()
        End If

        regKey.Close()

        Return strClientName
    End Function
End Class
