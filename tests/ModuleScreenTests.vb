Imports System.IO
Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports Xunit

''' <summary>
''' 他モジュールの画面：帳票印刷、送り状再印刷、集約処理、新規、ファイル取込・出力、メニューへの画面ジャンプ
''' </summary>
Public Class ModuleScreenTests
    Inherits UiTest

    ''' <summary>
    ''' Print pages go under the base directory in the folder named by the settings, so the path can
    ''' only be built once SystemContext is available, in the constructor.
    ''' </summary>
    Private ReadOnly m_PrintFolder As String
    ''' <summary>
    ''' One fixed CSV file in the temp folder serves both the import and the export tests.
    ''' </summary>
    Private ReadOnly m_CsvPath As String = Path.Combine(Path.GetTempPath(), "ModuleScreenTests.csv")

    ''' <summary>
    ''' xUnit builds a new instance for every test, so this clears the print folder and the CSV
    ''' before each one; Pages and the file asserts then see only that test's output.
    ''' </summary>
    Public Sub New()
        m_PrintFolder = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, SystemContext.SysInfo.PrintFolder)
        If Directory.Exists(m_PrintFolder) Then Directory.Delete(m_PrintFolder, True)
        File.Delete(m_CsvPath)
    End Sub

#Region "補助"
    ''' <summary>一覧を開き、管理番号の行にチェックを付ける。</summary>
    Private Function OpenAndTick(ByVal argMode As String, ParamArray argKanriNo() As String) As DeliveryLabelForm
        Dim frm As DeliveryLabelForm = OpenList(argMode)
        Dim grid As FlexGridEx = Ctl(Of FlexGridEx)(frm, "frgGrid")
        ' Data rows start at 1 because row 0 is the header; rows are matched by kanri_no, so which
        ' rows get ticked does not depend on the grid's sort order.
        For i As Integer = 1 To grid.Rows.Count - 1
            If argKanriNo.Contains(CStr(grid(i, "kanri_no"))) Then ClickCell(grid, i, grid.Cols("選択").Index)
        Next
        Return frm
    End Function

    ''' <summary>文書名で始まる印刷ページのファイル</summary>
    Private Function Pages(ByVal argDocumentName As String) As String()
        ' With no print folder yet nothing has printed, so an empty array is returned instead of
        ' letting GetFiles throw.
        If Not Directory.Exists(m_PrintFolder) Then Return {}
        Return Directory.GetFiles(m_PrintFolder, argDocumentName & "_*.png")
    End Function

    ''' <summary>モーダル画面の一覧の管理番号</summary>
    Private Shared Function ListedKanriNo(ByVal argForm As Form) As List(Of String)
        ' Reads the kanri_no cell of every row in the dialog's grdList in grid order, so callers
        ' sort before comparing.
        Return Ctl(Of DataGridView)(argForm, "grdList").Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("kanri_no").Value)).ToList()
    End Function

    ''' <summary>モーダル画面が開いたら、見張りの外で argAction を行う（その中のメッセージボックスにも答えられるように）。</summary>
    Private Sub OnDialogLater(ByVal argAction As Action(Of Form))
        OnDialog = Sub(dlg) dlg.BeginInvoke(argAction, dlg)
    End Sub

    ''' <summary>モーダル画面のボタンを押す。</summary>
    Private Shared Sub Click(ByVal argForm As Form, ByVal argButton As String)
        Ctl(Of Button)(argForm, argButton).PerformClick()
    End Sub
#End Region

    ''' <summary>
    ''' Ticks K0001 and K0003 out of three shipments and expects the print dialog to list exactly
    ''' those two and to write one page.
    ''' </summary>
    <Fact>
    Public Sub Print_ReportOfTickedShipments()
        AddShipment("K0001", "T0001")
        AddShipment("K0002", "T0002")
        AddShipment("K0003", "T0003")
        Dim listed As List(Of String) = Nothing
        OnDialogLater(Sub(dlg)
                       listed = ListedKanriNo(dlg)
                       Click(dlg, "btnPrint")
                   End Sub)
        Press(OpenAndTick(Nothing, "K0001", "K0003"), "帳票印刷")
        ' Sorted first, because the dialog's row order is not part of the check.
        Assert.Equal({"K0001", "K0003"}, listed.OrderBy(Function(k) k))
        Assert.Single(Pages(l01P01V01.Frm420107l01P01V01.REPORT_NM))
    End Sub

    ''' <summary>
    ''' The two management numbers differ only in their last digit, and each change below also
    ''' alters only the last character, so a page that cut any of these values short would come out
    ''' unchanged and fail NotEqual.
    ''' </summary>
    <Fact>
    Public Sub Print_EveryValuePrintsWholeAndTheListShowsTheWholeNumber()
        Const KANRI_NO As String = "K0000000000000000000001"
        For Each kanriNo As String In {KANRI_NO, "K0000000000000000000002"}
            AddShipment(kanriNo, "112233445566")
            SetColumn("T070DpcPlnTrxHer_1", "todoke_kokyaku_zip", kanriNo, "160-0023")
            SetColumn("T070DpcPlnTrxHer_1", "todoke_kokyaku_tel", kanriNo, "03-1111-2222")
        Next
        Dim printed As Byte() = PrintReport(KANRI_NO)
        ' 末尾の1桁だけが違う値は、違うページになる
        Assert.NotEqual(printed, PrintReport("K0000000000000000000002"))
        ' Each change is applied on top of the earlier ones and compared with the page printed
        ' just before it, so each column is shown to reach the page on its own.
        For Each changed As String() In {({"tsuiseki_no", "112233445567"}), ({"todoke_kokyaku_zip", "160-0024"}), ({"todoke_kokyaku_tel", "03-1111-2223"})}
            SetColumn("T070DpcPlnTrxHer_1", changed(0), KANRI_NO, changed(1))
            Dim changedPage As Byte() = PrintReport(KANRI_NO)
            Assert.NotEqual(printed, changedPage)
            printed = changedPage
        Next
    End Sub

    ''' <summary>管理番号の帳票印刷画面で印刷したページ（画面の管理番号列が値の全体を表示することも確かめる）</summary>
    Private Function PrintReport(ByVal argKanriNo As String) As Byte()
        ' Clearing the folder first leaves only this call's output, so Single below fails if the
        ' print wrote no page or more than one.
        If Directory.Exists(m_PrintFolder) Then Directory.Delete(m_PrintFolder, True)
        Using frm As New l01P01V01.Frm420107l01P01V01(New List(Of String) From {argKanriNo}, "test")
            frm.Show()
            Pump()
            Dim grid As DataGridView = Ctl(Of DataGridView)(frm, "grdList")
            ' The column must be wider than the value rendered in the grid's font; a value
            ' measuring 180 pixels needs a column of at least 181, so the whole number is visible.
            Assert.True(grid.Columns("kanri_no").Width > TextRenderer.MeasureText(argKanriNo, grid.Font).Width)
            Click(frm, "btnPrint")
        End Using
        Return File.ReadAllBytes(Pages(l01P01V01.Frm420107l01P01V01.REPORT_NM).Single())
    End Function

    ''' <summary>
    ''' The shipments have empty tracking numbers because reprinting is refused for rows that
    ''' already have one, as the next test shows.
    ''' </summary>
    <Fact>
    Public Sub RePrint_PrintsOneLabelPerTickedRowAndSearchesAgain()
        AddShipment("K0001", "")
        AddShipment("K0002", "")
        AddShipment("K0003", "")
        Dim shown As String = Nothing
        OnDialogLater(Sub(dlg)
                       shown = Ctl(Of Label)(dlg, "lblReport").Text
                       Click(dlg, "btnPrint")
                   End Sub)
        Dim frm As DeliveryLabelForm = OpenAndTick(Nothing, "K0001", "K0002")
        Press(frm, "送り状再印刷")
        ' The dialog label names the label kind and the number of ticked rows, 2 here, and one
        ' YUPACK01 page is written per row.
        Assert.Equal("ゆうパック（元払い）　2枚", shown)
        Assert.Equal(2, Pages("YUPACK01").Length)
        Assert.Equal({"印刷処理が終了しました。"}, Messages)
        ' After printing the list is searched again, which clears every tick, so the count is 0
        ' and row 1's tick cell reads False.
        Assert.Equal("選択件数：0", Ctl(Of Label)(frm, "lblSelectedCnt").Text)
        Assert.False(CBool(Ctl(Of FlexGridEx)(frm, "frgGrid")(1, "選択")))
    End Sub

    ''' <summary>
    ''' Each case changes one column of K0002 so the pair can't be reprinted together: a different
    ''' label kind, an existing tracking number, or a postal type that is refused; only the message
    ''' is expected and no dialog opens.
    ''' </summary>
    <Theory>
    <InlineData("T070DpcPlnTrxHer_1", "print_no", "YUPACK02", "送り状種別の異なるデータが選択されています。同じ送り状種別のデータを選択してください。")>
    <InlineData("T070DpcPlnTrxHer_1", "tsuiseki_no", "T0002", "追跡番号が取得済みのデータが選択されているため、再印刷できません。")>
    <InlineData("T070DpcPlnTrxHer_2", "yubin_sbt", "5", "ゆうメールのデータは再印刷できません。")>
    Public Sub RePrint_RefusesRowsItCannotPrint(ByVal argTable As String, ByVal argColumn As String, ByVal argValue As String, ByVal argMessage As String)
        AddShipment("K0001", "")
        AddShipment("K0002", "")
        SetColumn(argTable, argColumn, "K0002", argValue)
        Press(OpenAndTick(Nothing, "K0001", "K0002"), "送り状再印刷")
        Assert.Equal({argMessage}, Messages)
        Assert.Empty(Dialogs)
    End Sub

    ''' <summary>
    ''' K0001 to K0003 share the grouping number G1 and K0004 has none; ticking K0001 and K0002
    ''' should bring in K0003 as their partner, list no row twice, and print one history page.
    ''' </summary>
    <Fact>
    Public Sub SyuyakuSyori_PrintsTickedRowsWithTheirPartnersOnce()
        For Each kanriNo As String In {"K0001", "K0002", "K0003", "K0004"}
            AddShipment(kanriNo, "")
        Next
        For Each kanriNo As String In {"K0001", "K0002", "K0003"}
            SetColumn("T070DpcPlnTrxHer_1", "syuyaku_kanri_no", kanriNo, "G1")
        Next
        Dim listed As List(Of String) = Nothing
        OnDialogLater(Sub(dlg)
                       listed = ListedKanriNo(dlg)
                       Click(dlg, "btnPrint")
                   End Sub)
        Press(OpenAndTick(Nothing, "K0001", "K0002"), "集約処理")
        Assert.Equal(3, listed.Count)
        Assert.Equal({"K0001", "K0002", "K0003"}, listed.OrderBy(Function(k) k))
        Assert.Single(Pages(H06P01V01.ShipmentHistoryPrintForm.REPORT_NM))
    End Sub

    <Fact>
    Public Sub NewYuPack_SavesAPlannedShipmentOfTheModesInputKind()
        ' Collects the guide text of each input box whose caption label does not overlap it
        ' vertically.
        Dim misplaced As New List(Of String)
        OnDialogLater(Sub(dlg)
                       ' 見出しは入力欄と同じ行に立つ
                       For Each box As EditText In FindAll(Of EditText)(dlg)
                           ' Single throws unless exactly one label carries the box's guide text,
                           ' so a missing or duplicated caption also fails the test.
                           Dim caption As Label = FindAll(Of Label)(dlg).Single(Function(l) l.Text = box.GuideText)
                           ' Two ranges fail to overlap only when one lies wholly above or below
                           ' the other: a caption from 10 to 30 beside a box from 30 to 50 counts
                           ' as misplaced, because its Bottom of 30 is not greater than the box
                           ' Top of 30.
                           If caption.Top >= box.Bottom OrElse caption.Bottom <= box.Top Then misplaced.Add(box.GuideText)
                       Next
                       ' The first save has no destination name and is expected to be refused with
                       ' a message; the name is then filled in and the second save stores the
                       ' shipment.
                       Click(dlg, "btnSave")
                       Ctl(Of EditText)(dlg, "todoke_kokyaku1_nm").Text = "佐藤　一郎"
                       Click(dlg, "btnSave")
                   End Sub)
        Press(OpenList("1"), "ゆうパック@1新規")
        Assert.Empty(misplaced)
        Assert.Equal({"お届け先名を入力してください。"}, Messages)
        ' The saved row is found by destination name through the :p0 parameter and joined to its
        ' third header row by kanri_no.
        Dim saved As DataTable = Query("SELECT h1.input_kbn, h3.del_kbn FROM T070DpcPlnTrxHer_1 h1 JOIN T070DpcPlnTrxHer_3 h3 ON h3.kanri_no = h1.kanri_no WHERE h1.todoke_kokyaku1_nm = :p0", "佐藤　一郎")
        ' Single also proves exactly one row was saved; in mode 1 its input kind is expected to be
        ' "5", and the row is stored as not deleted.
        Assert.Equal("5", saved.Rows.Cast(Of DataRow).Single()("input_kbn"))
        Assert.Equal("0", saved.Rows(0)("del_kbn"))
    End Sub

    ''' <summary>
    ''' In mode 2, with no branch linkage row, the new-shipment button is refused with a message
    ''' before any dialog opens.
    ''' </summary>
    <Fact>
    Public Sub NewYuPack_InMode2NeedsBranchLinkage()
        Press(OpenList("2"), "ゆうパック@1新規")
        Assert.Equal({"連携する支店・営業所が登録されていません。"}, Messages)
        Assert.Empty(Dialogs)
    End Sub

    ''' <summary>
    ''' The postal entry screen needs only the destination name to save; the stored input kind is
    ''' expected to be "2", against "5" in the mode-1 case above.
    ''' </summary>
    <Fact>
    Public Sub NewYubin_SavesAPlannedShipmentOfTheSettingsInputKind()
        OnDialogLater(Sub(dlg)
                       Ctl(Of EditText)(dlg, "todoke_kokyaku1_nm").Text = "鈴木　花子"
                       Click(dlg, "btnSave")
                   End Sub)
        Press(OpenList(), "郵便@1新規")
        Assert.Equal("2", Query("SELECT input_kbn FROM T070DpcPlnTrxHer_1 WHERE todoke_kokyaku1_nm = :p0", "鈴木　花子").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub FileInput_ImportsTheExportLayoutAsNewPlannedShipments()
        ' The header line is the exporter's FILE_COLUMNS, so the import sees its own layout; the
        ' quoted name holds a comma to check that a quoted field is read as one value; the file is
        ' Shift_JIS, the same encoding the export test reads back.
        File.WriteAllText(m_CsvPath, String.Join(",", Z01T01V02.Frm420107Z01T01V02_F01.FILE_COLUMNS) & vbCrLf &
                          "K9,T9,20261224,100-0001,東京都千代田区,,,""高橋,次郎"",03-0000-0000,山田商会,YUPACK01,0" & vbCrLf,
                          Encoding.GetEncoding("shift_jis"))
        OnDialogLater(Sub(dlg)
                       Ctl(Of TextBox)(dlg, "txtFilePath").Text = m_CsvPath
                       Click(dlg, "btnExecute")
                   End Sub)
        Press(OpenList("1"), "ファイル取り込み")
        Assert.Equal({"ファイル取込が終了しました。"}, Messages)
        ' Single also checks that exactly one shipment exists after the import.
        Dim row As DataRow = Query("SELECT h1.*, h3.torikomi_ymd FROM T070DpcPlnTrxHer_1 h1 JOIN T070DpcPlnTrxHer_3 h3 ON h3.kanri_no = h1.kanri_no").Rows.Cast(Of DataRow).Single()
        ' A missing tracking number reads as "" either way: DBNull through ToString, Nothing
        ' through the If.
        Assert.Equal({"高橋,次郎", "20261224", "5", ""}, {row("todoke_kokyaku1_nm"), row("haisoyoteidd_ymd"), row("input_kbn"), If(row("tsuiseki_no"), String.Empty).ToString})
        ' The file's kanri_no K9 is not kept; the imported shipment gets a new management number.
        Assert.NotEqual("K9", row("kanri_no"))
        Assert.False(IsDBNull(row("torikomi_ymd")))
    End Sub

    ''' <summary>
    ''' The False case has a two-column header that is not the export layout; the True case has the
    ''' right header and one good line followed by a line whose quote is never closed. Both must
    ''' give the same layout message and leave the table empty, so even the good line is not saved.
    ''' </summary>
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub FileInput_RefusesAnotherLayoutAndAnUnreadableLine(ByVal argUnreadable As Boolean)
        File.WriteAllText(m_CsvPath, If(argUnreadable,
                                        String.Join(",", Z01T01V02.Frm420107Z01T01V02_F01.FILE_COLUMNS) & vbCrLf &
                                        "K9,T9,20261224,100-0001,東京都千代田区,,,高橋,03-0000-0000,山田商会,YUPACK01,0" & vbCrLf & "K8,""T8,x" & vbCrLf,
                                        "kanri_no,todoke_kokyaku1_nm" & vbCrLf & "K9,高橋" & vbCrLf), Encoding.GetEncoding("shift_jis"))
        OnDialogLater(Sub(dlg)
                       Ctl(Of TextBox)(dlg, "txtFilePath").Text = m_CsvPath
                       Click(dlg, "btnExecute")
                       ' The dialog is closed here so that the modal call inside Press returns
                       ' after the refused import.
                       dlg.Close()
                   End Sub)
        Press(OpenList(), "ファイル取り込み")
        Assert.Equal({"データレイアウトが正しくありません。"}, Messages)
        Assert.Equal(0, Query("SELECT * FROM T070DpcPlnTrxHer_1").Rows.Count)
    End Sub

    ''' <summary>
    ''' Of two shipments only K0002 is ticked, so the file holds the header line and one data line.
    ''' </summary>
    <Fact>
    Public Sub FileOutput_WritesTheTickedShipments()
        AddShipment("K0001", "T0001")
        AddShipment("K0002", "T0002", "高橋　次郎")
        OnDialogLater(Sub(dlg)
                       Ctl(Of TextBox)(dlg, "txtFilePath").Text = m_CsvPath
                       Click(dlg, "btnExecute")
                   End Sub)
        Press(OpenAndTick(Nothing, "K0002"), "ファイル出力")
        Assert.Equal({"ファイル出力が終了しました。"}, Messages)
        Dim lines() As String = File.ReadAllLines(m_CsvPath, Encoding.GetEncoding("shift_jis"))
        Assert.Equal(2, lines.Length)
        ' Every field is written in double quotes, beginning with kanri_no, tsuiseki_no and a
        ' date.
        Assert.StartsWith("""K0002"",""T0002"",""20261216"",", lines(1))
        Assert.Contains("""高橋　次郎""", lines(1))
    End Sub

    ''' <summary>
    ''' Each caption is expected to close the list and leave retResult as the target screen id, a
    ''' comma and the start mode, e.g. "420107M01P01V01,1" for 発送用紙 in mode 1.
    ''' </summary>
    <Theory>
    <InlineData("発送用紙", "420107M01P01V01")>
    <InlineData("顧客一覧", "420107M03P01V01")>
    <InlineData("商品一覧", "420107M02P01V01")>
    <InlineData("摘要一覧", "420107M04P01V01")>
    <InlineData("お届け先グループ一覧", "420107M12P01V01")>
    Public Sub MenuJump_ClosesWithScreenAndMode(ByVal argCaption As String, ByVal argScreenId As String)
        Dim frm As DeliveryLabelForm = OpenList("1")
        Press(frm, argCaption)
        Assert.Equal(argScreenId & ",1", frm.retResult)
        Assert.False(frm.Visible)
    End Sub

End Class
