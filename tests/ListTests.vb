Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports Xunit

''' <summary>
''' 一覧画面：起動、検索、クリア、行の選択
''' </summary>
Public Class ListTests
    Inherits UiTest

    ''' <summary>
    ''' With one shipment added, opening in the default mode is expected to fill the date-kind and
    ''' login-user drop-downs, preselect user "144", and run a first search without Search being
    ''' pressed, so the count label already reads 1 and grid row 1 holds the shipment's tracking
    ''' number.
    ''' </summary>
    <Fact>
    Public Sub Open_InMode0WithDropDownsAndFirstSearch()
        AddShipment("K0001", "T0001")
        Dim frm As DeliveryLabelForm = OpenList()
        Assert.Equal(DeliveryLabelForm.FORM_NM_0, frm.Text)
        Assert.Equal("発送予定日", Ctl(Of DropDown)(frm, "cmbHIDUKE_KBN").Text)
        Dim users As DropDown = Ctl(Of DropDown)(frm, "cmbLOGIN_USER_ID")
        Assert.True(users.Items.Count >= 2)
        Assert.Equal("144", users.Value)
        Assert.Equal("表示件数：1", Ctl(Of Label)(frm, "lblRowCnt").Text)
        Assert.Equal("T0001", Ctl(Of FlexGridEx)(frm, "frgGrid")(1, "tsuiseki_no"))
        ' 見出しが2行のボタンは2行とも見える高さ
        Assert.True(Bar(frm, "配達状況@1照会").Height >= 40)
    End Sub

    ''' <summary>
    ''' Adds an extra postal time-slot code '04' and expects the grid's time-slot column to map it
    ''' to its name; Finally removes the row so the shared database matches what the other tests
    ''' expect.
    ''' </summary>
    <Fact>
    Public Sub Open_TimeSlotColumnNamesCodesNoLongerInUseOfBothLists()
        Exec("INSERT INTO T070CodMst VALUES ('配達時間帯区分（郵便）', '04', '夜間（旧）', '夜間（旧）', 4, '1')")
        Try
            Dim frm As DeliveryLabelForm = OpenList()
            Assert.Equal("夜間（旧）", Ctl(Of FlexGridEx)(frm, "frgGrid").Cols("haitatsushitei_zon_kbn").DataMap("04"))
        Finally
            Exec("DELETE FROM T070CodMst WHERE code_kbn_nm = '配達時間帯区分（郵便）' AND code_no = '04'")
        End Try
    End Sub

    ''' <summary>
    ''' A linkage row whose login_user_id is "144" is expected, when the list opens in mode "0", to
    ''' give the origin drop-down two entries and to disable the destination group list button; its
    ''' period spans the current date, and Finally deletes the row again.
    ''' </summary>
    <Fact>
    Public Sub Open_DestinationUserGetsTheOriginListAndButtons()
        Exec("INSERT INTO T070MemberHndlngPlcLnkageDic (com_member_id, com_pc_id, login_user_id, syu_com_member_id, syu_com_pc_id," &
             " syu_login_user_id, apl_stt_ymd, apl_tmt_ymd) VALUES ('001', '001', '144', '002', '001', '200', 20000101, 29991231)")
        Try
            Dim frm As DeliveryLabelForm = OpenList("0")
            Assert.Equal(2, Ctl(Of ComboBox)(frm, "cmbMoto_commember_id").Items.Count)
            Assert.False(Bar(frm, "お届け先グループ一覧").Enabled)
        Finally
            Exec("DELETE FROM T070MemberHndlngPlcLnkageDic WHERE syu_com_member_id = '002'")
        End Try
    End Sub

    ''' <summary>
    ''' Each InlineData row gives a start mode with its title, its title colour by known-colour
    ''' name, and whether the fare button shows; colours are compared through ToArgb because a named
    ''' Color and one built from ARGB are not equal under Color equality even with the same
    ''' components.
    ''' </summary>
    <Theory>
    <InlineData("1", DeliveryLabelForm.FORM_NM_1, "MediumPurple", True)>
    <InlineData("2", DeliveryLabelForm.FORM_NM_2, "LightSkyBlue", False)>
    Public Sub Open_StartModesSetTitleColourAndFareButton(ByVal argMode As String, ByVal argTitle As String, ByVal argColor As String, ByVal argFare As Boolean)
        Dim frm As DeliveryLabelForm = OpenList(argMode)
        Assert.Equal(argTitle, frm.Text)
        Assert.Equal(Color.FromName(argColor).ToArgb(), Ctl(Of Label)(frm, "lblTitle").BackColor.ToArgb())
        Assert.Equal(argFare, Bar(frm, "運賃一括計算").Visible)
    End Sub

    ''' <summary>
    ''' Two shipments give three grid rows: the header row plus one per shipment, since data rows
    ''' start at index 1.
    ''' </summary>
    <Fact>
    Public Sub Search_FiltersAndReportsNoMatch()
        AddShipment("K0001", "T0001")
        AddShipment("K0002", "T0002")
        Dim frm As DeliveryLabelForm = OpenList()
        Dim grid As FlexGridEx = Ctl(Of FlexGridEx)(frm, "frgGrid")
        Assert.Equal(3, grid.Rows.Count)
        Ctl(Of EditText)(frm, "txtTSUISEKI_NO").Text = "T0002"
        Ctl(Of Button)(frm, "btnSearch").PerformClick()
        Assert.Equal("表示件数：1", Ctl(Of Label)(frm, "lblRowCnt").Text)
        Assert.Equal("K0002", grid(1, "kanri_no"))
        Assert.Empty(Messages)
        ' A row is ticked before the second search so the test can see that a search with no hits
        ' also resets the selected count and disables the trash button.
        ClickCell(grid, 1, grid.Cols("選択").Index)
        Ctl(Of EditText)(frm, "txtTSUISEKI_NO").Text = "T9"
        Ctl(Of Button)(frm, "btnSearch").PerformClick()
        Assert.Equal("表示件数：0", Ctl(Of Label)(frm, "lblRowCnt").Text)
        Assert.Equal("選択件数：0", Ctl(Of Label)(frm, "lblSelectedCnt").Text)
        Assert.False(Bar(frm, "ゴミ箱へ").Enabled)
        ' Only the no-hit search raises a message; the first search was checked above to raise
        ' none.
        Assert.Equal({"該当するデータがありません。"}, Messages)
    End Sub

    ''' <summary>
    ''' Sets one control of each kind in the filter group, then expects Clear to empty the text
    ''' boxes, go back to the first date kind, untick the check box and return the radio pair to
    ''' option 0.
    ''' </summary>
    <Fact>
    Public Sub Clear_ResetsTheFilterGroup()
        Dim frm As DeliveryLabelForm = OpenList()
        Ctl(Of EditText)(frm, "txtTSUISEKI_NO").Text = "T0002"
        Ctl(Of DropDown)(frm, "cmbHIDUKE_KBN").Text = "出荷期限日"
        Ctl(Of MaskedEditText)(frm, "txtKOKYAKU_ZIP").Text = "100-0013"
        Ctl(Of CheckBoxEx)(frm, "chkGomi").Checked = True
        Ctl(Of RadioButtonEx)(frm, "rdoEnablkhikiuke_sagyo_ymd_1").Checked = True
        Ctl(Of Button)(frm, "btnClear").PerformClick()
        Assert.Equal(String.Empty, Ctl(Of EditText)(frm, "txtTSUISEKI_NO").Text)
        Assert.Equal(String.Empty, Ctl(Of MaskedEditText)(frm, "txtKOKYAKU_ZIP").Text)
        Assert.Equal("発送予定日", Ctl(Of DropDown)(frm, "cmbHIDUKE_KBN").Text)
        Assert.False(Ctl(Of CheckBoxEx)(frm, "chkGomi").Checked)
        Assert.True(Ctl(Of RadioButtonEx)(frm, "rdoEnablkhikiuke_sagyo_ymd_0").Checked)
    End Sub

    ''' <summary>
    ''' Walks the tick states in order: one tick, untick back to zero, Ctrl+A for all, then clearing
    ''' chkAll; the buttons follow the selected count, off at zero and on from one.
    ''' </summary>
    <Fact>
    Public Sub Tick_CountsRowsAndEnablesButtons()
        AddShipment("K0001", "T0001")
        AddShipment("K0002", "T0002")
        Dim frm As DeliveryLabelForm = OpenList()
        Dim grid As FlexGridEx = Ctl(Of FlexGridEx)(frm, "frgGrid")
        Dim selected As Label = Ctl(Of Label)(frm, "lblSelectedCnt")
        Assert.False(Bar(frm, "ゴミ箱へ").Enabled)

        ClickCell(grid, 1, grid.Cols("選択").Index)
        Assert.Equal("選択件数：1", selected.Text)
        Assert.True(Bar(frm, "ゴミ箱へ").Enabled)
        Assert.True(Bar(frm, "送り状再印刷").Enabled)
        Assert.True(Bar(frm, "集約処理").Enabled)

        ClickCell(grid, 1, grid.Cols("選択").Index)
        Assert.Equal("選択件数：0", selected.Text)
        Assert.False(Bar(frm, "ゴミ箱へ").Enabled)
        Assert.False(Bar(frm, "集約処理").Enabled)

        ' Ctrl+A is expected both to tick the all check box and to tick both data rows.
        SendKey(frm, Keys.Control Or Keys.A)
        Assert.True(Ctl(Of CheckBox)(frm, "chkAll").Checked)
        Assert.Equal("選択件数：2", selected.Text)
        Assert.True(Bar(frm, "帳票印刷").Enabled)

        ' Unticking chkAll from code clears every row tick as well, so the count drops from 2 to
        ' 0.
        Ctl(Of CheckBox)(frm, "chkAll").Checked = False
        Assert.Equal("選択件数：0", selected.Text)
    End Sub

    ''' <summary>
    ''' The name filter contains an apostrophe; the search must match it as text and return only
    ''' K0001, whose name is "O'Brien".
    ''' </summary>
    <Fact>
    Public Sub Search_TextFiltersKeepQuotesAsText()
        AddShipment("K0001", "T0001", "O'Brien")
        AddShipment("K0002", "T0002")
        Dim frm As DeliveryLabelForm = OpenList()
        Ctl(Of CheckBoxEx)(frm, "chkTodokeKbn").Checked = True
        Ctl(Of EditText)(frm, "txtKOKYAKU_NM").Text = "O'B"
        Ctl(Of Button)(frm, "btnSearch").PerformClick()
        Assert.Equal("表示件数：1", Ctl(Of Label)(frm, "lblRowCnt").Text)
        Assert.Equal("K0001", Ctl(Of FlexGridEx)(frm, "frgGrid")(1, "kanri_no"))
    End Sub

    ''' <summary>
    ''' Renames Settings.XML so Initialize finds no settings file and returns False, and renames it
    ''' back in Finally even if the assert fails.
    ''' </summary>
    <Fact>
    Public Sub Settings_InitializeAnswersFalseWithoutSettingsFile()
        Dim file As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Configuration", "Settings.XML")
        IO.File.Move(file, file & ".bak")
        Try
            Assert.False(jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.Initialize())
        Finally
            IO.File.Move(file & ".bak", file)
        End Try
        ' Initialising again once the file is back leaves the shared system context loaded for the
        ' tests that follow.
        Assert.True(jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.Initialize())
    End Sub

End Class
