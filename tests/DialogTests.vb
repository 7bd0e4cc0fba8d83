Imports System.IO
Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports Xunit

''' <summary>
''' ダイアログの仕事：複写、代引まとめ精算取込、お届け先情報登録
''' </summary>
Public Class DialogTests
    Inherits UiTest

    ''' <summary>
    ''' Every import in this class goes through this one temp file, which is rewritten or deleted
    ''' before each import button press.
    ''' </summary>
    Private ReadOnly m_Csv As String = Path.Combine(Path.GetTempPath(), "matome_test.csv")

    Public Sub New()
        ' Clearing the customer master means Customers() sees only rows that the test itself
        ' registers or inserts.
        Exec("DELETE FROM T070CliMst")
    End Sub

#Region "補助"
    ''' <summary>
    ''' モーダル画面の操作を、見張りのタイマー処理の外（画面のメッセージループ）で行う
    ''' （Mono のタイマーは処理中に重ねて動かないため、その中で開く画面に答えられない）。
    ''' </summary>
    Private Sub OnDialogLater(ByVal argAction As Action(Of Form))
        ' BeginInvoke queues the action on the dialog's message loop, so it runs after the watch
        ' timer's handler has returned. A dialog that the action itself opens can then be answered
        ' by the same handler.
        OnDialog = Sub(dlg) dlg.BeginInvoke(argAction, dlg)
    End Sub

    ''' <summary>一覧を開き、指定の行にチェックを付ける。</summary>
    Private Function OpenAndTick(ByVal ParamArray argRows() As Integer) As DeliveryLabelForm
        Dim frm As DeliveryLabelForm = OpenList()
        Dim grid As FlexGridEx = Ctl(Of FlexGridEx)(frm, "frgGrid")
        For Each r As Integer In argRows
            ' Row numbers start at 1 because row 0 is the header; ticks are applied in the order
            ' given.
            ClickCell(grid, r, grid.Cols("選択").Index)
        Next
        Return frm
    End Function

    ''' <summary>取込ファイルを Shift-JIS で書く。</summary>
    Private Sub WriteCsv(ByVal ParamArray argLines() As String)
        ' Lines are joined with CRLF and no trailing newline; an empty array writes an empty file.
        File.WriteAllText(m_Csv, String.Join(vbCrLf, argLines), Encoding.GetEncoding("Shift-JIS"))
    End Sub

    ''' <summary>出荷を利用者 145（追跡番号最新情報取込を使う利用者）のものにして、その利用者で一覧を開く。</summary>
    Private Function OpenAsUser145() As DeliveryLabelForm
        For Each table As String In {"T070DpcPlnTrxHer_1", "T070DpcPlnTrxHer_2", "T070DpcPlnTrxHer_3"}
            ' All three history tables are reassigned so that every shipment stays visible to user
            ' 145.
            Exec("UPDATE " & table & " SET login_user_id = '145'")
        Next
        ' The second argument is the login user the list opens as; the first is the start mode.
        Return OpenList("0", "145")
    End Function

    ''' <summary>代引まとめ精算の取込画面でファイルを順に取り込み、最後に戻るで閉じる。</summary>
    Private Sub ImportFiles(ByVal frm As DeliveryLabelForm, ByVal ParamArray argFiles()() As String)
        OnDialogLater(Sub(dlg)
                       Ctl(Of EditText)(dlg, "txtPath").Text = m_Csv
                       For Each lines As String() In argFiles
                           ' A Nothing entry deletes the file so that the import reports a missing
                           ' file; any other entry is written as the file's content.
                           If lines Is Nothing Then File.Delete(m_Csv) Else WriteCsv(lines)
                           Ctl(Of Button)(dlg, "btnImport").PerformClick()
                       Next
                       ' A failed import may leave the dialog open, so it is cancelled only if
                       ' still visible; otherwise Press would not return.
                       If dlg.Visible Then Ctl(Of Button)(dlg, "btnCancel").PerformClick()
                   End Sub)
        ' The handler is registered before the press because the press opens the modal dialog and
        ' blocks until it closes.
        Press(frm, "ファイル@1取り込み")
    End Sub

    ''' <summary>顧客マスタのお届け先（グループ 001・利用者 144）をキー順に「キー:名前」で返す。</summary>
    Private Shared Function Customers() As String()
        ' rtrim drops trailing spaces from the key, so expected strings can be written without
        ' padding.
        Return Query("SELECT rtrim(kokyaku_key_cd) || ':' || kokyaku1_nm AS c FROM T070CliMst WHERE login_group_id = '001'" &
                     " AND login_user_id = '144' AND kokyaku_kbn = '2' ORDER BY kokyaku_key_cd").
               Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("c"))).ToArray()
    End Function
#End Region

#Region "複写"
    <Fact>
    Public Sub Copy_MakesPlannedShipmentsOnTheCalendarDate()
        AddShipment("K0001", "T0001")
        Dim frm As DeliveryLabelForm = OpenAndTick(1)
        Dim shownDate As String = Nothing
        OnDialogLater(Sub(dlg)
                       ' One handler serves both dialogs: the calendar opened by the date button
                       ' answers OK with the chosen date, and every other dialog is treated as the
                       ' copy dialog.
                       If TypeOf dlg Is SubDateForm Then
                           FindAll(Of MonthCalendar)(dlg).Single().SetDate(New Date(2027, 1, 5))
                           dlg.DialogResult = DialogResult.OK
                           Return
                       End If
                       ' The date is read before the calendar button changes it, so the assertion
                       ' below sees the dialog's default.
                       shownDate = Ctl(Of EditDate)(dlg, "txtHAISOYOTEIDD_YMD").Text
                       Ctl(Of Button)(dlg, "btnHAISOYOTEIDD_YMD").PerformClick()
                       Ctl(Of EditText)(dlg, "txtCopyCnt").Text = "2"
                       Ctl(Of Button)(dlg, "btnCreate").PerformClick()
                   End Sub)
        Press(frm, "複写")

        ' The copy dialog's default date is today in yyyyMMdd form.
        Assert.Equal(Date.Today.ToString("yyyyMMdd"), shownDate)
        Assert.Equal({"発送履歴データの複写が完了しました。"}, Messages)
        Dim copies As DataTable = Query("SELECT h1.kanri_no, h1.haisoyoteidd_ymd, h1.haisoyoteitime_kbn, h1.tsuiseki_no, h3.del_kbn, h3.okuriprint_ymd" &
                                        " FROM T070DpcPlnTrxHer_1 h1 JOIN T070DpcPlnTrxHer_3 h3 ON h1.kanri_no = h3.kanri_no WHERE h1.kanri_no <> 'K0001'")
        Assert.Equal(2, copies.Rows.Count)
        For Each row As DataRow In copies.Rows
            Assert.Equal("20270105", CStr(row("haisoyoteidd_ymd")))
            ' No time radio was chosen in this test, so "02" is the time class the copies get
            ' without a choice.
            Assert.Equal("02", CStr(row("haisoyoteitime_kbn")))
            ' Copies start with no tracking number and no print date, so they must be printed
            ' again.
            Assert.True(IsDBNull(row("tsuiseki_no")) AndAlso IsDBNull(row("okuriprint_ymd")))
            Assert.Equal("0", CStr(row("del_kbn")))
        Next
        ' A copy count of 2 also duplicates the _2 rows: two copies of one shipment give two new
        ' rows per table.
        Assert.Equal(2, Query("SELECT 1 FROM T070DpcPlnTrxHer_2 WHERE kanri_no <> 'K0001'").Rows.Count)
    End Sub

    <Fact>
    Public Sub Copy_ReceiptNumberLabelBlocksTheWholeSelection()
        AddShipment("K0001", "T0001")
        AddShipment("K0002", "T0002")
        Exec("INSERT INTO T070PrtLblCnfMst (comprint_no, comprint_eda_no, RcdAplSttYmd, RcdAplTmtYmd, use_kbn, syuka_kbn, yobi9_kbn, convenience_uketori_kbn)" &
             " VALUES ('CONVENI01', '01', '20000101', '29991231', '1', '0', '0', '1')")
        Try
            SetColumn("T070DpcPlnTrxHer_1", "print_no", "K0002", "CONVENI01")
            ' Only K0002 uses CONVENI01, yet ticking both rows refuses the whole selection before
            ' any dialog opens.
            Press(OpenAndTick(1, 2), "複写")
        Finally
            Exec("DELETE FROM T070PrtLblCnfMst WHERE comprint_no = 'CONVENI01'")
        End Try
        Assert.Equal({"コンビニ後納（受取番号あり）のデータが選択されているため、複写できません。"}, Messages)
        Assert.Empty(Dialogs)
        Assert.Equal(2, Query("SELECT 1 FROM T070DpcPlnTrxHer_1").Rows.Count)
    End Sub

    <Fact>
    Public Sub CopyDialog_TakesADigitCountAndWarnsOfLittleSet()
        AddShipment("K0001", "T0001")
        ' These two columns set to "1" are how this test gets the little-set warning shown after
        ' copying.
        SetColumn("T070DpcPlnTrxHer_2", "yubin_sbt", "K0001", "1")
        SetColumn("T070DpcPlnTrxHer_2", "field_yobi03", "K0001", "1")
        Dim frm As DeliveryLabelForm = OpenAndTick(1)
        Dim openAfterError As Boolean
        ' The event args are kept so their Handled flags can be read after the dialog closes.
        Dim letter As New KeyPressEventArgs("x"c), digit As New KeyPressEventArgs("7"c)
        OnDialogLater(Sub(dlg)
                       ' A letter is rejected (Handled is set) and a digit passes. Both go through
                       ' the protected OnKeyPress, not real typing.
                       Invoke(Ctl(Of EditText)(dlg, "txtCopyCnt"), "OnKeyPress", letter)
                       Invoke(Ctl(Of EditText)(dlg, "txtCopyCnt"), "OnKeyPress", digit)
                       Ctl(Of EditText)(dlg, "txtCopyCnt").Text = String.Empty
                       Ctl(Of Button)(dlg, "btnCreate").PerformClick()
                       ' This is captured between the two create clicks: an empty count shows an
                       ' error and the dialog stays open with no result.
                       openAfterError = dlg.Visible AndAlso dlg.DialogResult = DialogResult.None
                       Ctl(Of RadioButtonEx)(dlg, "rdoHAISOYOTEITIME_KBN_01").Checked = True
                       Ctl(Of EditText)(dlg, "txtCopyCnt").Text = "1"
                       Ctl(Of Button)(dlg, "btnCreate").PerformClick()
                   End Sub)
        Press(frm, "複写")

        Assert.True(letter.Handled AndAlso Not digit.Handled)
        Assert.True(openAfterError)
        Assert.Equal({"コピー部数を入力してください。", "リトルセットのデータが含まれています。複写後、データの内容を確認してください。",
                      "発送履歴データの複写が完了しました。"}, Messages)
        ' Single() checks that a count of 1 made exactly one copy, which takes the chosen time
        ' class "01".
        Assert.Equal("01", CStr(Query("SELECT haisoyoteitime_kbn FROM T070DpcPlnTrxHer_1 WHERE kanri_no <> 'K0001'").Rows.Cast(Of DataRow).Single()(0)))
    End Sub
#End Region

#Region "代引まとめ精算"
    <Fact>
    Public Sub MatomeImport_UpdatesSettlementOfTheListedShipments()
        AddShipment("K0001", "T0001")
        AddShipment("K0002", "T0002")
        Dim frm As DeliveryLabelForm = OpenAsUser145()
        ' The file has a header record "1" with 25 fields, one data record "2" and a trailer "8"
        ' whose count 3 matches the file's three lines. The data fields are a date, kanri_no,
        ' settlement type, goods amount, tax and remittance.
        ImportFiles(frm, {"1,20261220" & New String(","c, 23),
                          "2,20261218,K0001,2,1000,80,1080,,,",
                          "8,3,,,,,,,,"})
        Assert.Equal({"代引まとめ精算情報の更新が完了しました。"}, Messages)
        Dim row As DataRow = Query("SELECT * FROM T070DpcPlnTrxHer_3 WHERE kanri_no = 'K0001'").Rows(0)
        ' A settlement type of 2 in the file is stored as "1", while the amounts 1000, 80 and 1080
        ' are copied as they stand.
        Assert.Equal({"20261220", "20261218", "1", "1000", "80", "1080"},
                     {"matome_nyukin_ymd", "matome_kakikomi_ymd", "matome_kessai_sbt", "matome_shinadai_kingaku",
                      "matome_shinashohizei_kingaku", "matome_sokin_kingaku"}.Select(Function(c) row(c).ToString()))
        ' K0002 is not in the file, so its settlement columns stay null.
        Assert.True(IsDBNull(Query("SELECT matome_nyukin_ymd FROM T070DpcPlnTrxHer_3 WHERE kanri_no = 'K0002'").Rows(0)(0)))
        Dim grid As FlexGridEx = Ctl(Of FlexGridEx)(frm, "frgGrid")
        ' The grid is refreshed after import; the K0001 row is looked up by kanri_no because the
        ' two data rows' order is not fixed.
        Assert.Equal("1080", Enumerable.Range(1, 2).Where(Function(r) CStr(grid(r, "kanri_no")) = "K0001").Select(Function(r) CStr(grid(r, "matome_sokin_kingaku"))).Single())

        ' 決済日データ（43項目）
        Dim fields(42) As String
        ' The 43-field settlement-date record puts kanri_no at index 5, dates at 10 and 30, and
        ' amounts at 13 and 18. Unset entries are Nothing, which String.Join writes as empty
        ' fields.
        fields(5) = "K0002" : fields(10) = "20261221" : fields(30) = "20261222" : fields(13) = "2000" : fields(18) = "1950"
        ImportFiles(frm, {String.Join(",", fields)})
        row = Query("SELECT * FROM T070DpcPlnTrxHer_3 WHERE kanri_no = 'K0002'").Rows(0)
        ' This record type stores settlement type "0" and fills matome_keiri_ymd instead of the
        ' deposit date.
        Assert.Equal({"20261221", "20261222", "0", "2000", "1950"},
                     {"matome_keiri_ymd", "matome_kakikomi_ymd", "matome_kessai_sbt", "matome_shinadai_kingaku",
                      "matome_sokin_kingaku"}.Select(Function(c) row(c).ToString()))
    End Sub

    <Fact>
    Public Sub MatomeImport_RefusesBadFilesAndRollsBackAFailedLine()
        AddShipment("K0001", "T0001")
        Dim frm As DeliveryLabelForm = OpenAsUser145()
        Dim header As String = "1,20261220" & New String(","c, 23)
        ' Five files go through one dialog: missing, empty, trailer count 4 for three lines, a
        ' data line of 7 fields instead of 10, and a second data line whose amount "x" fails the
        ' update.
        ImportFiles(frm, Nothing, {}, {header, "2,20261218,K0001,1,1,2,3,,,", "8,4,,,,,,,,"},
                    {header, "2,20261218,K0001,1,1,2,3", "8,3,,,,,,,,"},
                    {header, "2,20261218,K0001,1,1,2,3,,,", "2,20261218,K0002,1,x,2,3,,,", "8,4,,,,,,,,"})
        Assert.Equal({"指定されたファイルが存在しません。", "データ取込ファイルにデータがありません。", "データ件数が正しくありません。",
                      "データレイアウトが正しくありません。", "更新エラーが発生しました。"}, Messages)
        ' The valid K0001 line in the last file was rolled back with the failed line, so its
        ' remittance is still null.
        Assert.True(IsDBNull(Query("SELECT matome_sokin_kingaku FROM T070DpcPlnTrxHer_3").Rows(0)(0)))
        ' Even the failed update released its lock.
        Assert.Empty(Query("SELECT 1 FROM T070XclCtl").Rows)
    End Sub
#End Region

#Region "お届け先情報登録"
    <Fact>
    Public Sub Otodoke_RegistersRecipientsOfTickedRows()
        AddShipment("K0001", "T0001", "山田　太郎")
        AddShipment("K0002", "T0002", "佐藤　花子")
        AddShipment("K0003", "T0003", "鈴木　一郎")
        Dim frm As DeliveryLabelForm = OpenAndTick(1, 3)
        ' The no-op handler leaves the message boxes to the Answers queue, which supplies their
        ' results in order.
        OnDialog = Sub(dlg) Return
        ' One Yes answers the confirmation. Ticked rows 1 and 3 register two recipients, and the
        ' unticked K0002 is left out.
        Answers.Enqueue(DialogResult.Yes)
        Press(frm, "お届け先情報登録")
        Assert.Equal({"選択されたデータのお届け先情報を顧客マスタに登録します。よろしいですか？", "2件中2件を登録しました。（未登録：0件）"}, Messages)
        Assert.Equal({"K0001:山田　太郎", "K0003:鈴木　一郎"}, Customers())
    End Sub

    <Fact>
    Public Sub Otodoke_UpdatesExistingOnYesAndNumbersRowsWithoutKey()
        AddShipment("K0001", "T0001", "山田　太郎")
        AddShipment("K0002", "T0002", "佐藤　花子")
        ' A null recipient key makes registration generate one, here the 15-digit 000000000000001.
        SetColumn("T070DpcPlnTrxHer_1", "todoke_kokyaku_key_cd", "K0002", Nothing)
        Exec("INSERT INTO T070CliMst (login_group_id, login_user_id, kokyaku_kbn, kokyaku_key_cd, kokyaku1_nm) VALUES ('001', '144', '2', 'K0001', '旧名')")
        Dim frm As DeliveryLabelForm = OpenAndTick(1, 2)
        OnDialog = Sub(dlg) Return
        Answers.Enqueue(DialogResult.Yes)
        ' The first Yes confirms; the second answers the already-registered question and updates
        ' the existing K0001 name.
        Answers.Enqueue(DialogResult.Yes)
        Press(frm, "お届け先情報登録")
        Assert.Equal("2件中2件を登録しました。（未登録：0件）", Messages.Last())
        ' The generated key sorts before K0001, so it comes first.
        Assert.Equal({"000000000000001:佐藤　花子", "K0001:山田　太郎"}, Customers())
    End Sub

    <Fact>
    Public Sub Otodoke_NoLeavesExistingAndTellsNothingWasRegistered()
        AddShipment("K0001", "T0001", "山田　太郎")
        Exec("INSERT INTO T070CliMst (login_group_id, login_user_id, kokyaku_kbn, kokyaku_key_cd, kokyaku1_nm) VALUES ('001', '144', '2', 'K0001', '旧名')")
        Dim frm As DeliveryLabelForm = OpenAndTick(1)
        OnDialog = Sub(dlg) Return
        Answers.Enqueue(DialogResult.Yes)
        ' Answering No registers only new recipients. The only ticked recipient exists already, so
        ' nothing is registered and the old name stays.
        Answers.Enqueue(DialogResult.No)
        Press(frm, "お届け先情報登録")
        Assert.Equal({"選択されたデータのお届け先情報を顧客マスタに登録します。よろしいですか？",
                      "既に登録されているお届け先が含まれています。登録済みのお届け先を更新しますか？（「いいえ」の場合は新しいお届け先のみ登録します）",
                      "お届け先情報は登録されませんでした。"}, Messages)
        Assert.Equal({"K0001:旧名"}, Customers())
    End Sub

    <Fact>
    Public Sub Otodoke_RefusesTheSameRecipientTwice()
        AddShipment("K0001", "T0001")
        AddShipment("K0002", "T0002")
        ' Both ticked rows now carry key K0001, which is refused after the confirmation; hence two
        ' messages and an empty master.
        SetColumn("T070DpcPlnTrxHer_1", "todoke_kokyaku_key_cd", "K0002", "K0001")
        Dim frm As DeliveryLabelForm = OpenAndTick(1, 2)
        OnDialog = Sub(dlg) Return
        Answers.Enqueue(DialogResult.Yes)
        Press(frm, "お届け先情報登録")
        Assert.Equal("お届け先顧客キーが同じデータが複数選択されています。", Messages.Last())
        Assert.Equal(2, Messages.Count)
        Assert.Empty(Customers())
    End Sub
#End Region

End Class
