Imports System.IO
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports Xunit

''' <summary>
''' 一覧画面の振る舞い：セル編集、項目チェック、ゴミ箱表示、行の色、Ctrl+C、表示項目変更、詳細パネルの開閉
''' </summary>
Public Class ListBehaviourTests
    Inherits UiTest

#Region "セル編集"
    <Fact>
    Public Sub CellEdit_RefusedEditIsNotKeptAndAcceptedEditMarksTheRow()
        AddShipment("K0001", "T0001")
        Dim frm As DeliveryLabelForm = OpenList()
        Dim grid As FlexGridEx = Ctl(Of FlexGridEx)(frm, "frgGrid")

        ' An invalid zip is refused: the cell reverts to empty and update_kbn stays "0", so the
        ' row is not marked as changed.
        EditCell(grid, 1, "todoke_kokyaku_zip", "12-AB")
        Assert.Equal({"お届け先 郵便番号が正しくありません。"}, Messages)
        Assert.Equal(String.Empty, Str(grid(1, "todoke_kokyaku_zip")))
        Assert.Equal("0", Str(grid(1, "update_kbn")))

        EditCell(grid, 1, "todoke_kokyaku_zip", "100-0001")
        Assert.Single(Messages)
        Assert.Equal("100-0001", grid(1, "todoke_kokyaku_zip"))
        ' An accepted edit sets update_kbn to "1", which marks the row as edited.
        Assert.Equal("1", grid(1, "update_kbn"))
    End Sub

    <Fact>
    Public Sub CellEdit_CharacterClassBeforeByteLength()
        AddShipment("K0001", "T0001")
        Dim frm As DeliveryLabelForm = OpenList()
        Dim grid As FlexGridEx = Ctl(Of FlexGridEx)(frm, "frgGrid")

        ' This value is both invalid and too long, yet only the character message appears, so the
        ' character check runs first.
        EditCell(grid, 1, "tsuiseki_no", "T-0001" & New String("9"c, 20))
        ' Twenty-one digits give the length message; the twenty digits that follow are accepted
        ' and kept.
        EditCell(grid, 1, "tsuiseki_no", New String("9"c, 21))
        EditCell(grid, 1, "tsuiseki_no", New String("9"c, 20))
        Assert.Equal({"追跡番号に使用できない文字が含まれています。", "入力できる桁数を超えています。"}, Messages)
        Assert.Equal(New String("9"c, 20), grid(1, "tsuiseki_no"))
    End Sub

    <Fact>
    Public Sub CellEdit_RecipientNameIsRequiredAcrossBothCells()
        AddShipment("K0001", "T0001", String.Empty)
        Dim frm As DeliveryLabelForm = OpenList()
        Dim grid As FlexGridEx = Ctl(Of FlexGridEx)(frm, "frgGrid")

        ' A lone full-width space counts as empty, and the refused cell reverts.
        EditCell(grid, 1, "todoke_kokyaku2_nm", "　")
        Assert.Equal({"お届け先 名が入力されていません。"}, Messages)
        Assert.Equal(String.Empty, Str(grid(1, "todoke_kokyaku2_nm")))
        ' 全角で 26 文字（52 バイト）は桁数超過
        EditCell(grid, 1, "todoke_kokyaku2_nm", New String("あ"c, 26))
        Assert.Equal("入力できる桁数を超えています。", Messages.Last())
        ' Twenty-five full-width characters (50 bytes) are accepted, so no third message is added.
        EditCell(grid, 1, "todoke_kokyaku2_nm", New String("あ"c, 25))
        Assert.Equal(2, Messages.Count)
    End Sub

    <Fact>
    Public Sub CellEdit_RecipientCodeReportsItsOwnMessage()
        AddShipment("K0001", "T0001")
        Dim frm As DeliveryLabelForm = OpenList()
        Dim grid As FlexGridEx = Ctl(Of FlexGridEx)(frm, "frgGrid")
        ' 表示項目変更で表示にしたのと同じ
        grid.Cols("todoke_kokyaku_key_cd").Visible = True

        EditCell(grid, 1, "todoke_kokyaku_key_cd", "K-1")
        Assert.Equal({"お届け先コードは半角英数字で入力してください。"}, Messages)
        ' The refused code leaves the cell at its original K0001.
        Assert.Equal("K0001", grid(1, "todoke_kokyaku_key_cd"))
    End Sub
#End Region

#Region "項目チェック"
    <Fact>
    Public Sub FieldCheck_LeavingTheLastFieldSearches()
        AddShipment("K0001", "T0001")
        Dim frm As DeliveryLabelForm = OpenList()
        Dim count As Label = Ctl(Of Label)(frm, "lblRowCnt")
        Dim detail As CollapseGroupBox = Ctl(Of CollapseGroupBox)(frm, "grpDetail")
        AddShipment("K0002", "T0002")

        ' With the detail panel collapsed, leaving this field runs a search, which picks up K0002
        ' added after opening.
        Leave(frm, "txtSHOHIN_NM")
        Assert.Equal("表示件数：2", count.Text)

        AddShipment("K0003", "T0003")
        detail.Maxmize()
        Leave(frm, "txtSHOHIN_NM")
        ' Once the panel is maximized, leaving the same field no longer searches, so K0003 is not
        ' counted yet.
        Assert.Equal("表示件数：2", count.Text)
        Leave(frm, "cmbSaki_com_member_id")
        ' In the maximized panel, leaving this field runs the search and the count rises to 3.
        Assert.Equal("表示件数：3", count.Text)
    End Sub

    <Fact>
    Public Sub FieldCheck_RecipientGroupCodeIsLookedUp()
        Exec("DELETE FROM T070GrpDlivryPlcMst")
        Exec("INSERT INTO T070GrpDlivryPlcMst VALUES ('001', '001', 'G01', :p0)", "得意先グループ")
        Try
            Dim frm As DeliveryLabelForm = OpenList()
            Ctl(Of CollapseGroupBox)(frm, "grpDetail").Maxmize()
            Dim code As EditText = Ctl(Of EditText)(frm, "txtTODOKE_GROUP_CD")
            Dim name As Label = Ctl(Of Label)(frm, "lblTODOKE_GROUP_NM")

            code.Text = "G99"
            Leave(frm, "txtTODOKE_GROUP_CD")
            Assert.Equal({"入力されたお届け先グループコードは登録されていません。"}, Messages)
            ' After the lookup fails, focus returns to the code field and the name label stays
            ' empty.
            Assert.Same(code, frm.ActiveControl)
            Assert.Equal(String.Empty, name.Text)

            code.Text = "G01"
            Leave(frm, "txtTODOKE_GROUP_CD")
            Assert.Single(Messages)
            Assert.Equal("得意先グループ", name.Text)
        Finally
            ' The group master is emptied again in Finally because other tests share the database.
            Exec("DELETE FROM T070GrpDlivryPlcMst")
        End Try
    End Sub
#End Region

#Region "ゴミ箱表示"
    <Fact>
    Public Sub TrashView_ListsDeletedRowsReadOnly()
        AddShipment("K0001", "T0001")
        AddShipment("K0002", "T0002")
        SetColumn("T070DpcPlnTrxHer_3", "del_kbn", "K0002", "1")
        Dim frm As DeliveryLabelForm = OpenList()
        Dim grid As FlexGridEx = Ctl(Of FlexGridEx)(frm, "frgGrid")
        Dim gomi As CheckBoxEx = Ctl(Of CheckBoxEx)(frm, "chkGomi")

        ' The protected OnClick toggles the trash checkbox; the view changes only when the search
        ' runs.
        Invoke(gomi, "OnClick", EventArgs.Empty)
        Ctl(Of Button)(frm, "btnSearch").PerformClick()
        AssertTrashView(frm, True)
        Assert.Equal(2, grid.Rows.Count)
        ' K0002 is the only trashed row, so it is the single data row in the trash view.
        Assert.Equal("K0002", grid(1, "kanri_no"))

        Invoke(gomi, "OnClick", EventArgs.Empty)
        Ctl(Of Button)(frm, "btnSearch").PerformClick()
        AssertTrashView(frm, False)
        Assert.Equal("K0001", grid(1, "kanri_no"))
    End Sub

    <Fact>
    Public Sub TrashView_ClearLeavesTheTrashViewAtTheNextSearch()
        Dim frm As DeliveryLabelForm = OpenList()
        Invoke(Ctl(Of CheckBoxEx)(frm, "chkGomi"), "OnClick", EventArgs.Empty)
        Ctl(Of Button)(frm, "btnSearch").PerformClick()
        AssertTrashView(frm, True)

        ' Clear resets the trash checkbox, so the next search returns to the normal view.
        Ctl(Of Button)(frm, "btnClear").PerformClick()
        Ctl(Of Button)(frm, "btnSearch").PerformClick()
        AssertTrashView(frm, False)
    End Sub

    ''' <summary>ゴミ箱表示（色・読取専用・ファンクションバー）か通常表示かを確かめる。</summary>
    Private Shared Sub AssertTrashView(ByVal argForm As Form, ByVal argTrash As Boolean)
        Dim grid As FlexGridEx = Ctl(Of FlexGridEx)(argForm, "frgGrid")
        Assert.Equal(Not argTrash, grid.AllowEditing)
        ' The alternate-row back colour switches between the configured trash and normal colours.
        Assert.Equal(Color.FromName(If(argTrash, SystemContext.SysInfo.GomiColor, SystemContext.SysInfo.NormalColor)), grid.Styles.Alternate.BackColor)
        Assert.Equal(argTrash, Bar(argForm, "元に戻す").Visible)
        Assert.Equal(Not argTrash, Bar(argForm, "更新").Visible)
    End Sub
#End Region

#Region "行の色"
    <Fact>
    Public Sub RowColours_ImportWarningAndErrorAndDefaultsWritten()
        Dim file As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Configuration", "Settings.XML")
        Dim original As String = IO.File.ReadAllText(file)
        Try
            ' Every line containing "<Import" is dropped from the settings, and SystemContext is
            ' reloaded, so the import colours start out missing.
            IO.File.WriteAllLines(file, original.Split({vbCrLf, vbLf}, StringSplitOptions.None).Where(Function(l) Not l.Contains("<Import")))
            SystemContext.Initialize()
            AddShipment("K0001", "T0001")
            AddShipment("K0002", "T0002")
            AddShipment("K0003", "T0003")
            SetColumn("T070DpcPlnTrxHer_1", "input_hojo_kbn", "K0001", "2")
            SetColumn("T070DpcPlnTrxHer_1", "input_hojo_kbn", "K0002", "1")
            Dim frm As DeliveryLabelForm = OpenList()
            Dim grid As FlexGridEx = Ctl(Of FlexGridEx)(frm, "frgGrid")

            Dim saved As String = IO.File.ReadAllText(file)
            ' Opening the list writes the default import colours back into the settings file.
            Assert.Contains("<ImportWarnningColor>Yellow</ImportWarnningColor>", saved)
            Assert.Contains("<ImportErrorColor>Tomato</ImportErrorColor>", saved)
            ' input_hojo_kbn "2" gives the error colour and "1" the warning colour; K0003 has no
            ' colour, shown as empty.
            Assert.Equal({"Tomato", "Yellow", ""}, RowColours(grid))

            ClickCell(grid, 0, grid.Cols("tsuiseki_no").Index)
            ClickCell(grid, 0, grid.Cols("tsuiseki_no").Index)
            ' Two header clicks leave the rows in descending tracking-number order.
            Assert.Equal({"K0003", "K0002", "K0001"}, Enumerable.Range(1, 3).Select(Function(r) CStr(grid(r, "kanri_no"))))
            ' The colours move with their rows, so the colour belongs to the data rather than to
            ' the row position.
            Assert.Equal({"", "Yellow", "Tomato"}, RowColours(grid))
        Finally
            ' The original file is restored and reloaded so that later tests read the unchanged
            ' settings.
            IO.File.WriteAllText(file, original)
            SystemContext.Initialize()
        End Try
    End Sub
#End Region

#Region "Ctrl+C"
    <Fact>
    Public Sub Clipboard_CtrlCCopiesTheCurrentCell()
        AddShipment("K0001", "T0001")
        Dim frm As DeliveryLabelForm = OpenList()
        Dim grid As FlexGridEx = Ctl(Of FlexGridEx)(frm, "frgGrid")
        ' The clipboard is seeded with "-" so that an unchanged clipboard cannot pass the
        ' assertion.
        Clipboard.SetText("-")
        ClickCell(grid, 1, grid.Cols("tsuiseki_no").Index)
        SendKey(grid, Keys.Control Or Keys.C)
        Assert.Equal("T0001", Clipboard.GetText())
    End Sub
#End Region

#Region "表示項目変更"
    <Fact>
    Public Sub ColumnChange_ChosenColumnsAreKeptPerMode()
        Dim frm As DeliveryLabelForm = OpenList("0")
        Dim offered As New List(Of String)
        OnDialog = Sub(dlg)
                       Dim list As CheckedListBox = FindAll(Of CheckedListBox)(dlg).Single()
                       offered.AddRange(list.Items.Cast(Of String)())
                       list.SetItemChecked(list.Items.IndexOf("発送日"), False)
                       FindAll(Of Button)(dlg).Single(Function(b) b.Text = "OK").PerformClick()
                   End Sub
        Press(frm, "表示項目変更")
        Assert.Single(Dialogs)
        Assert.Contains("発送日", offered)
        ' The dialog offers only columns the user may show; 会員ID is not among them.
        Assert.DoesNotContain("会員ID", offered)
        Assert.False(Ctl(Of FlexGridEx)(frm, "frgGrid").Cols("hassou_ymd").Visible)
        frm.Close()

        ' The hidden column persists for mode 0 after reopening, while mode 1 keeps its own
        ' setting.
        Assert.False(Ctl(Of FlexGridEx)(OpenList("0"), "frgGrid").Cols("hassou_ymd").Visible)
        Assert.True(Ctl(Of FlexGridEx)(OpenList("1"), "frgGrid").Cols("hassou_ymd").Visible)
    End Sub
#End Region

#Region "詳細パネルの開閉"
    <Fact>
    Public Sub DetailPanel_StateIsKeptPerMode()
        Dim frm As DeliveryLabelForm = OpenList("0")
        Dim detail As CollapseGroupBox = Ctl(Of CollapseGroupBox)(frm, "grpDetail")
        ' The detail panel opens collapsed (IsPlus True), and one click expands it.
        Assert.True(detail.collapseBox.IsPlus)
        Invoke(detail.collapseBox, "OnClick", EventArgs.Empty)
        Assert.False(detail.collapseBox.IsPlus)
        frm.Close()

        ' The expanded state is remembered for mode 0 only; mode 1 still opens collapsed.
        Assert.False(Ctl(Of CollapseGroupBox)(OpenList("0"), "grpDetail").collapseBox.IsPlus)
        Assert.True(Ctl(Of CollapseGroupBox)(OpenList("1"), "grpDetail").collapseBox.IsPlus)
    End Sub
#End Region

#Region "補助"
    ''' <summary>セルを選んで F2 で編集し、文字を入れて Enter で確定する。</summary>
    Private Shared Sub EditCell(ByVal argGrid As FlexGridEx, ByVal argRow As Integer, ByVal argCol As String, ByVal argText As String)
        ClickCell(argGrid, argRow, argGrid.Cols(argCol).Index)
        SendKey(argGrid, Keys.F2)
        ' F2 opens the grid's edit box, which must be the grid's only TextBox child.
        Dim editor As TextBox = FindAll(Of TextBox)(argGrid).Single()
        editor.Text = argText
        ' Enter commits the edit, and that is when validation and its messages run.
        SendKey(editor, Keys.Enter)
    End Sub

    ''' <summary>項目にフォーカスを置き、次の項目へ移る。</summary>
    Private Shared Sub Leave(ByVal argForm As Form, ByVal argName As String)
        Ctl(Of Control)(argForm, argName).Focus()
        ' Pumping messages after each focus change lets the leave and validation handlers run
        ' before the test goes on.
        Pump()
        ' txtTSUISEKI_NO serves as a neutral focus target; moving to it is what triggers the left
        ' field's handlers.
        Ctl(Of Control)(argForm, "txtTSUISEKI_NO").Focus()
        Pump()
    End Sub

    ''' <summary>データ行ごとの行の背景色名（色なしは空）</summary>
    Private Shared Function RowColours(ByVal argGrid As FlexGridEx) As String()
        ' The range starts at 1 and has Count - 1 entries, which skips the header. For example, 4
        ' grid rows give rows 1 to 3.
        Return Enumerable.Range(1, argGrid.Rows.Count - 1).Select(
            Function(r)
                Dim st As C1.Win.C1FlexGrid.CellStyle = argGrid.GetCellRange(r, 0).Style
                ' A row with no style counts as uncoloured and is reported as an empty string.
                Return If(st Is Nothing, String.Empty, st.BackColor.Name)
            End Function).ToArray()
    End Function

    ''' <summary>Null を空文字にする。</summary>
    Private Shared Function Str(ByVal argValue As Object) As String
        Return jp.pelrora.LabelPrintClient.Z01I01V01.Utility.Core.ReplaceNullValueAsString(argValue, String.Empty)
    End Function
#End Region

End Class
