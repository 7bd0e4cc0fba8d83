' Partial form logic for a delivery-label grid: it colours rows by their import type and warns on
' load about return-mail rows. It also validates the checked rows and hands them to print,
' reprint, copy, bulk recipient-registration, bundled-settlement and file-input dialogs. Each
' action reads the "選択" check column of frgGrid, and the row loops start at 1, skipping row 0.
' Reprint, copy and bundled settlement end by calling Search so the grid is reloaded, and sorting
' recolours every row through SetGridRowColor. Reprint and copy stop at the first failed check,
' before any dialog opens.
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01T01V02

Partial Public Class DeliveryLabelForm
    Inherits Z01I01V01.Forms.BaseForm

#Region "Gridの背景色をセットする"
    ''' <summary>
    ''' Recolours every data row from row 1 up; OffMode True clears all row styles instead of
    ''' applying colours.
    ''' </summary>
    Private Sub SetGridRowColor(ByVal OffMode As Boolean)

        ' Redraw is switched off only if it was on, and switched back on only in that case, so a
        ' caller that has already suspended drawing keeps it suspended.
        Dim flg As Boolean = frgGrid.Redraw
        If flg Then
            frgGrid.Redraw = False
        End If
        ' Each per-row call also saves and restores Redraw, but because it is already off here
        ' those inner calls leave it off until the loop ends.
        For i As Integer = 1 To frgGrid.Rows.Count - 1
            '１行単位で背景色をセットする
            SetGridRowColor(i, OffMode)
        Next
        If flg Then
            frgGrid.Redraw = True
        End If
    End Sub
#End Region

#Region "１行単位で背景色をセットする"
    ''' <param name="row">処理対象の行番号</param>
    Private Sub SetGridRowColor(ByVal row As Integer, ByVal OffMode As Boolean)

        ' Applies the warning or error style to one whole row from its input_hojo_kbn value, or
        ' clears it; the colour settings are checked and the styles are added on every call.
        Dim ps_ErrStyle As C1.Win.C1FlexGrid.CellStyle
        Dim ps_WarStyle As C1.Win.C1FlexGrid.CellStyle
        Dim fileName As String
        Dim impShukka As String
        Dim flg As Boolean

        Dim rg As New C1.Win.C1FlexGrid.CellRange
        'ユーザー設定ファイル名を取得
        fileName = "Configuration\Settings.XML"

        'ユーザー設定に関する不具合対応（現状、色が崩れてしまう不具合があるため）
        If (SystemContext.SysInfo.ImportWarnningColor Is Nothing) Then
            ' A missing colour setting is filled with a default and written straight to the
            ' settings file. A later null check, the Equals call below, would otherwise fail on
            ' Nothing.
            SystemContext.SysInfo.ImportWarnningColor = System.Drawing.Color.Yellow.Name()
            SystemContext.SaveSettings(SystemContext.SysInfo, fileName)
        End If
        ' Same default-and-save step for the error colour; the two settings are checked and saved
        ' independently, so both may be written in one call.
        If (SystemContext.SysInfo.ImportErrorColor Is Nothing) Then
            SystemContext.SysInfo.ImportErrorColor = System.Drawing.Color.Tomato.Name()
            SystemContext.SaveSettings(SystemContext.SysInfo, fileName)
        End If

        'スタイル=Null
        ps_WarStyle = Nothing

        '警告色が設定されている時はスタイルをセットする
        If Not SystemContext.SysInfo.ImportWarnningColor.Equals(String.Empty) Then
            ' An empty colour string leaves ps_WarStyle as Nothing, so a warning row then gets no
            ' style at all rather than a default colour.
            ps_WarStyle = Me.frgGrid.Styles.Add("WarnningData")
            ' The stored value is a colour name, as produced by Color.Name above, and it is turned
            ' back into a colour with FromName.
            ps_WarStyle.BackColor = System.Drawing.Color.FromName(SystemContext.SysInfo.ImportWarnningColor)
        End If
        'スタイル=Null
        ps_ErrStyle = Nothing
        'エラー色が設定されている時はスタイルをセットする
        If Not SystemContext.SysInfo.ImportErrorColor.Equals(String.Empty) Then
            ps_ErrStyle = Me.frgGrid.Styles.Add("ErrorData")
            ps_ErrStyle.BackColor = System.Drawing.Color.FromName(SystemContext.SysInfo.ImportErrorColor)
        End If


        'Redraw設定を保持
        flg = Me.frgGrid.Redraw
        ' Redraw is suspended around the style change for this row and restored afterwards only if
        ' it was on when the method began.
        If flg Then
            Me.frgGrid.Redraw = False
        End If

        '取込種類
        impShukka = Utility.Core.ReplaceNullValueAsString(frgGrid.Rows(row).Item("input_hojo_kbn"), String.Empty)

        ' In off mode the row is cleared whatever its import type is; the styles created above are
        ' not used.
        If OffMode Then
            rg = frgGrid.GetCellRange(row, 0, row, frgGrid.Cols.Count - 1)
            rg.Style = Nothing
        Else

            ' A null input_hojo_kbn becomes an empty string and falls to Case Else, so the row is
            ' cleared. For example, "2" styles columns 0 to Cols.Count-1 with ErrorData.
            Select Case impShukka
                Case "1"
                    '警告背景色
                    rg = frgGrid.GetCellRange(row, 0, row, frgGrid.Cols.Count - 1)
                    rg.Style = ps_WarStyle

                Case "2"
                    'エラー背景色
                    rg = frgGrid.GetCellRange(row, 0, row, frgGrid.Cols.Count - 1)
                    rg.Style = ps_ErrStyle

                Case Else
                    '背景色クリア
                    rg = frgGrid.GetCellRange(row, 0, row, frgGrid.Cols.Count - 1)
                    rg.Style = Nothing
            End Select

        End If


        'Redraw設定を参照
        If flg Then
            Me.frgGrid.Redraw = True
        End If

    End Sub
#End Region

    ''' <summary>
    ''' When the form is shown in start mode 0 and the current member's env_kbn is "0", this loads
    ''' the data for the search condition and shows an error if any row matches the filter.
    ''' </summary>
    Private Sub DeliveryLabelForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        '発送先ユーザーチェック
        Dim currentComInfo As DataRow = T070MemberDic.GetCurrentComMemberInfo()
        '返送処理
        If m_startMode = 0 Then
            If Not currentComInfo Is Nothing Then
                If Utility.Core.ReplaceNullValueAsString(currentComInfo("env_kbn"), String.Empty).Equals("0") Then
                    ' The grid's own data is not used here; the check runs on a fresh query built
                    ' from SetCondition and m_startMode.
                    Dim dtData As DataTable = service.GetT070DpcPlnTrxHerData(Me.SetCondition, m_startMode)
                    If dtData IsNot Nothing Then
                        Dim filter_jyoken As String = Nothing
                        ' The filter string is built so that all four conditions must hold:
                        ' yubin_sbt 0, okuriprint_ymd set, yoyakumake_ymd not set and
                        ' tsuiseki_no_ymd set.
                        filter_jyoken &= "yubin_sbt = 0 "         '返送便
                        filter_jyoken &= "AND okuriprint_ymd IS NOT NULL "    '送状印刷
                        filter_jyoken &= "AND yoyakumake_ymd IS NULL "        '予約票
                        filter_jyoken &= "AND tsuiseki_no_ymd IS NOT NULL "
                        If dtData.Rows.Count >= 1 Then
                            Dim rowData() As DataRow = dtData.Select(filter_jyoken)
                            ' The message appears once, however many rows match, and nothing else
                            ' is blocked.
                            If rowData.Count >= 1 Then
                                MessageBox.Show(Utility.MessageManger.GetMessage("E0742019118"), _
                                               "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

#Region "ソート後に色付けをやり直す"
    ''' <summary>
    ''' After a user sort, the row colours are applied again from each row's current input_hojo_kbn.
    ''' </summary>
    Private Sub frgGrid_AfterSort(sender As Object, e As C1.Win.C1FlexGrid.SortColEventArgs) Handles frgGrid.AfterSort
        '誤自動認識リストを表示中の場合は対象外
        If chkGomi.Checked Then Return
        ' False means colour mode, not clear mode.
        SetGridRowColor(False)
    End Sub
#End Region

#Region "印刷"
    ''' <summary>
    ''' Collects the kanri_no of every checked row and opens the print dialog modally with them;
    ''' with no rows checked nothing happens and no message is shown.
    ''' </summary>
    Public Sub Print()

        Dim lstSelectedItem As New List(Of String)
        For i As Integer = 1 To Me.frgGrid.Rows.Count - 1
            ' CType to Boolean requires the check cell to hold a value that converts to Boolean.
            If CType(Me.frgGrid(i, "選択"), Boolean) = True Then
                lstSelectedItem.Add(CType(Me.frgGrid(i, "kanri_no"), String))
            End If
        Next

        ' No re-search follows this dialog, unlike reprint and copy.
        If lstSelectedItem.Count > 0 Then
            Dim printForm As l01P01V01.Frm420107l01P01V01 = New l01P01V01.Frm420107l01P01V01(lstSelectedItem, MAIN_PG_ID)
            printForm.ShowDialog()
        End If
    End Sub
#End Region

#Region "再印刷"
    ''' <summary>
    ''' Checks the selected rows, copies them into a clone table with their grid row index, adjusts
    ''' the motochaku_sbt and daibiki_sbt fields, prints when in start mode 0, then re-searches.
    ''' </summary>
    Public Sub RePrint()
        Try

            '取込種類＝「3」は再印刷にてデータ取得可能
            If Not Me.frgGrid.DataSource Is Nothing AndAlso _
                Me.frgGrid.DataSource IsNot Nothing AndAlso TypeOf Me.frgGrid.DataSource Is DataTable Then
                ' The CBool count over the bound table treats a null 選択 value as "0", which
                ' converts to False.
                Dim dtSource As DataTable = CType(Me.frgGrid.DataSource, DataTable)
                'grid用テーブルから印刷区分で検索
                If dtSource.AsEnumerable().Count(Function(x) CBool(Utility.Core.ReplaceNullValueAsString(x("選択"), "0"))) = 0 Then
                    Dim msg As String = Utility.MessageManger.GetMessage("E0742019009", "印刷対象データ")
                    MessageBox.Show(msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return
                End If
            Else
                ' A data source that is missing or not a DataTable is reported with the same "no
                ' data to print" message as an empty selection.
                Dim msg As String = Utility.MessageManger.GetMessage("E0742019009", "印刷対象データ")
                MessageBox.Show(msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return

            End If

            Dim dtPrint As DataTable = CType(Me.frgGrid.DataSource, DataTable)
            ' Clone copies only the schema, so dtPrintClone starts empty. A seq_no column added
            ' here becomes the last column.
            Dim dtPrintClone As DataTable = dtPrint.Clone()
            If Not dtPrintClone.Columns.Contains("seq_no") Then
                dtPrintClone.Columns.Add("seq_no", GetType(Int32))
                dtPrintClone.AcceptChanges()
            End If

            Dim objList As New List(Of Object)(dtPrintClone.Columns.Count)
            Dim objListOutstockNo As New List(Of Object)(dtPrintClone.Columns.Count)

            Dim prtype As String = String.Empty
            Dim print_no As String = String.Empty
            Dim chk_yubin_sbt As String = String.Empty
            Dim chk_tsuiseki_no As String = String.Empty
            Dim chk_daibiki_sbt As String = String.Empty
            Dim chk_kakitome_security_sbt As String = String.Empty
            Dim chk_field_yobi03 As String = String.Empty
            Dim jyuryo As Int64

            objListOutstockNo.Clear()

            ' This loop starts at 0, unlike the other loops in this file, and reads the check cell
            ' as a string compared with "True".
            For i As Integer = 0 To Me.frgGrid.Rows.Count - 1

                If Me.frgGrid(i, "選択").ToString().Equals("True") Then

                    Dim rowInfo As DataRow

                    'コンビニ後納・発送分類コード名称
                    If print_no.Equals(String.Empty) Then
                        ' The first selected row fixes print_no, and prtype is that value's
                        ' display text from the column DataMap; every later selected row must
                        ' carry the same print_no.
                        print_no = Utility.Core.ReplaceNullValueAsString(Me.frgGrid(i, "print_no"), String.Empty)
                        prtype = Utility.Core.ReplaceNullValueAsString(Me.frgGrid.Cols("print_no").DataMap(print_no), String.Empty)
                    Else
                        If Not print_no.Equals(Utility.Core.ReplaceNullValueAsString(Me.frgGrid(i, "print_no"), String.Empty)) Then
                            Dim msg As String = Utility.MessageManger.GetMessage("E0742019080")
                            MessageBox.Show(msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return
                        End If
                    End If

                    Dim currentKanriNo As String = Utility.Core.ReplaceNullValueAsString(Me.frgGrid(i, "kanri_no"), String.Empty)

                    ' The source row is found by kanri_no in the bound table, taking the first
                    ' match if duplicates exist.
                    rowInfo = dtPrint.AsEnumerable.FirstOrDefault(Function(x) currentKanriNo.Equals(Utility.Core.ReplaceNullValueAsString(x("kanri_no"), String.Empty)))

                    'あればlistに追加
                    If rowInfo IsNot Nothing Then
                        objList.Clear()
                        objList.AddRange(rowInfo.ItemArray)
                        ' The grid row index is added after the source values; when seq_no was
                        ' added above, this extra value fills it.
                        objList.Add(i)
                        dtPrintClone.Rows.Add(objList.ToArray())
                    End If

                    '追跡連携番号
                    If (Not SyukaSakiUser AndAlso tsuiseki_no_torikomi_flg.Equals("0")) Then
                        '取込画面設定「追跡連携番号取得」=する
                        If (Not Utility.Core.ReplaceNullValueAsString(Me.frgGrid(i, "tsuiseki_no"), String.Empty).Equals(String.Empty)) Then
                            Dim msg As String = Utility.MessageManger.GetMessage("E0742019081")
                            MessageBox.Show(msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return
                        End If

                    End If

                    '郵便種別
                    chk_yubin_sbt = Utility.Core.ReplaceNullValueAsString(Me.frgGrid(i, "yubin_sbt"), String.Empty)
                    '追跡連携番号
                    chk_tsuiseki_no = Utility.Core.ReplaceNullValueAsString(Me.frgGrid(i, "tsuiseki_no"), String.Empty)
                    '代引種別
                    chk_daibiki_sbt = Utility.Core.ReplaceNullValueAsString(Me.frgGrid(i, "daibiki_sbt"), String.Empty)
                    '書留等機能セキュリティ種類
                    chk_kakitome_security_sbt = Utility.Core.ReplaceNullValueAsString(Me.frgGrid(i, "kakitome_security_sbt"), String.Empty)
                    'ゆうパック(予備項目)
                    chk_field_yobi03 = Utility.Core.ReplaceNullValueAsString(Me.frgGrid(i, "field_yobi03"), String.Empty)
                    '重量
                    jyuryo = Utility.Core.ReplaceNullValueAsLong(Me.frgGrid(i, "shohin_jyuryo_amn"), 0)

                    'ゆうメールの場合
                    If chk_yubin_sbt = "5" Then
                        'エラー
                        MessageBox.Show(Utility.MessageManger.GetMessage("E0742019110"), _
                                        "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ' Each Return inside the loop abandons the whole reprint, so nothing is
                        ' printed and Search is not run.
                        Return
                    End If

                    '郵便種別=ゆうパックの場合
                    If chk_yubin_sbt = "1" And Not chk_tsuiseki_no = String.Empty And chk_daibiki_sbt = "0" And chk_kakitome_security_sbt = "0" Then

                        'エラー
                        MessageBox.Show(Utility.MessageManger.GetMessage("E0742019111"), _
                                        "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return

                    End If

                    'ゆうパックの場合
                    If chk_yubin_sbt = "1" Then
                        'リトルセット、または重量が1001g超の場合
                        If chk_field_yobi03 = "1" OrElse _
                            jyuryo > 1001 Then
                            MessageBox.Show(Utility.MessageManger.GetMessage("E0742019117"), _
                                           "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return
                        End If
                    End If

                    Dim syuyaku_kanri_no As String = Utility.Core.ReplaceNullValueAsString(Me.frgGrid(i, "syuyaku_kanri_no"), String.Empty)
                    ' When syuyaku_kanri_no is empty, yuso_kosu_syuyaku_no is used instead, and a
                    ' value is added to objListOutstockNo only if it is not empty.
                    If syuyaku_kanri_no.Equals(String.Empty) Then
                        syuyaku_kanri_no = Utility.Core.ReplaceNullValueAsString(Me.frgGrid(i, "yuso_kosu_syuyaku_no"), String.Empty)
                    End If

                    If Not syuyaku_kanri_no.Equals(String.Empty) Then
                        objListOutstockNo.Add(syuyaku_kanri_no)
                    End If

                End If
            Next

            dtPrintClone.AcceptChanges()

            ' This is reached when checked rows exist but none of their kanri_no values were found
            ' in the bound table.
            If dtPrintClone.Rows.Count <= 0 Then
                Dim msg As String = Utility.MessageManger.GetMessage("E0742019009", "印刷対象データ")
                MessageBox.Show(msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If

            'まとめ印字専用レコード対応
            For rowIdx As Integer = 0 To dtPrintClone.Rows.Count - 1
                ' Trimmed motochaku_sbt drives a mapping: "0" sets both fields to "0", "1" sets
                ' motochaku_sbt "1" and daibiki_sbt "0", and "2" sets motochaku_sbt "0" and
                ' daibiki_sbt "1". Any other value leaves both fields unchanged.
                Dim matomeInji As String = Utility.Core.ReplaceNullValueAsString(dtPrintClone.Rows(rowIdx)("motochaku_sbt"), String.Empty).Trim
                Select Case (matomeInji)
                    Case "0"
                        '切出し時、通常レコード指定で切り出している 
                        dtPrintClone.Rows(rowIdx)("motochaku_sbt") = "0"
                        dtPrintClone.Rows(rowIdx)("daibiki_sbt") = "0"
                    Case "1"
                        dtPrintClone.Rows(rowIdx)("motochaku_sbt") = "1"
                        dtPrintClone.Rows(rowIdx)("daibiki_sbt") = "0"
                    Case "2"
                        dtPrintClone.Rows(rowIdx)("motochaku_sbt") = "0"
                        dtPrintClone.Rows(rowIdx)("daibiki_sbt") = "1"
                End Select
            Next

            dtPrintClone.AcceptChanges()

            Dim printForm As P01P01V02.Frm420107P01P01V02
            Dim printResult As String = String.Empty

            ' The print dialog opens only in start mode 0; in other modes the method goes straight
            ' to the re-search.
            If (Me.m_startMode = 0) Then
                printForm = New P01P01V02.Frm420107P01P01V02
                printForm.ComPrintNo = print_no
                printForm.ReportName = prtype
                printForm.PrintData = dtPrintClone
                printForm.IfError = True
                'IF検証側で入力チェックをスキップさせる為　添え字 rePrint は　""かnull以外
                printForm.RePrint = True
                printForm.ShowDialog()
                ' retResult is read before Dispose; only the value "IF" brings up the information
                ' message.
                printResult = printForm.retResult
                printForm.Dispose()
                printForm = Nothing

                '再印刷の時は検索データが更新されないため、ここでメッセージを表示する
                If (printResult = "IF") Then
                    MessageBox.Show(Utility.MessageManger.GetMessage("I0742010205", "印刷処理"), "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

            '検索を実行して再検索を行う
            Search(False)

        Catch ex As Exception
            ' Exceptions are logged and shown to the user. The re-search is skipped.
            WriteErrLog.WriteErrLog(ex, True)
        End Try
    End Sub
#End Region

#Region "送り先情報の一括登録"
    ''' <summary>
    ''' Gathers the kanri_no of the checked rows into a two-column table, asks for confirmation and
    ''' opens a waiting form. If that form returns OK, it reports the insert and update counts.
    ''' </summary>
    Public Sub OtodokeInformationInsert()
        Try
            '*******************************
            '更新対象をグリッドから取得
            '*******************************

            Dim otodokeInsertUpdateTable As New DataTable

            Dim dataCount As Integer = 0
            Dim message As String = String.Empty

            ' Both columns are untyped, so sort_seq holds the running counter 0, 1, 2… in
            ' selection order and value01 holds kanri_no.
            otodokeInsertUpdateTable.Columns.Add("sort_seq")
            otodokeInsertUpdateTable.Columns.Add("value01")

            'ｸﾞﾘｯﾄﾞ項目読取
            For i As Integer = 1 To Me.frgGrid.Rows.Count - 1
                '選択されていれば更新対象
                If CType(Me.frgGrid(i, "選択"), Boolean) Then
                    otodokeInsertUpdateTable.Rows.Add(dataCount, CType(Me.frgGrid(i, "kanri_no"), String))
                    dataCount += 1
                End If
            Next
            '更新
            otodokeInsertUpdateTable.AcceptChanges()

            If otodokeInsertUpdateTable.Rows.Count <= 0 Then
                message = Utility.MessageManger.GetMessage("E0742019009", "顧客データ")
                MessageBox.Show(message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            'メッセージボックス 送り先情報を登録しますか
            If System.Windows.Forms.MessageBox.Show(Utility.MessageManger.GetMessage("I0742010044"), "確認", _
                                      MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes Then
                ' Any answer other than Yes ends the method with no change.
                Exit Sub
            End If

            ' Name is set before ShowDialog; the counts reported afterwards come from the
            ' m_Kokyaku fields, which this method reads but never sets.
            Dim frm As New Z01I01V01.WaitingForm(Me)
            frm.Name = "OtodokeInformationInsert"
            If frm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

                Dim jisseki_kensu As Integer

                Dim sousei_kensu As Integer
                Dim sousei_success_kensu As Integer
                Dim sousei_ng_kensu As Integer

                Dim sousei_mishori As Integer

                '処理対象件数
                jisseki_kensu = otodokeInsertUpdateTable.Rows.Count
                ' jisseki_kensu is the number of selected rows, while sousei_kensu is the total of
                ' inserts and updates reported in the fields.
                sousei_kensu = m_KokyakuInsertCount + m_KokyakuUpdateCount
                '成功件数
                sousei_success_kensu = m_KokyakuInsertSuccess + m_KokyakuUpdateSuccess
                'エラー件数
                sousei_ng_kensu = m_KokyakuInsertError + m_KokyakuUpdateError
                '未処理
                sousei_mishori = jisseki_kensu - (sousei_success_kensu + m_KokyakuInsertError + m_KokyakuUpdateError)

                ' Three message variants follow. Example for the insert-only case: 10 selected, 7
                ' insert successes, 1 insert error and no updates give unprocessed = 10 - (7 + 1)
                ' = 2, so the message gets 7, 10 and 2.
                If m_KokyakuInsertCount > 0 And m_KokyakuUpdateCount > 0 Then
                    '登録と更新が実行されていればそれぞれ件数を表示
                    message = Utility.MessageManger.GetMessage("I0742010045", sousei_success_kensu.ToString, _
                                                                  sousei_kensu.ToString, sousei_ng_kensu.ToString)
                    System.Windows.Forms.MessageBox.Show(message, "情報", System.Windows.Forms.MessageBoxButtons.OK, _
                                  System.Windows.Forms.MessageBoxIcon.Information)
                ElseIf m_KokyakuUpdateCount > 0 Then
                    '更新のみ実行されていれば更新件数を表示
                    message = Utility.MessageManger.GetMessage("I0742010045", m_KokyakuUpdateSuccess.ToString, m_KokyakuUpdateCount.ToString, _
                                                                  m_KokyakuUpdateError.ToString)
                    System.Windows.Forms.MessageBox.Show(message, "情報", System.Windows.Forms.MessageBoxButtons.OK, _
                                  System.Windows.Forms.MessageBoxIcon.Information)
                ElseIf m_KokyakuInsertCount > 0 Then
                    '登録のみ実行されていれば登録件数を表示
                    message = Utility.MessageManger.GetMessage("I0742010045", m_KokyakuInsertSuccess.ToString, jisseki_kensu.ToString, sousei_mishori.ToString)
                    System.Windows.Forms.MessageBox.Show(message, "情報", System.Windows.Forms.MessageBoxButtons.OK, _
                                   System.Windows.Forms.MessageBoxIcon.Information)
                Else
                    '送り先情報が更新されていない旨を表示
                    message = Utility.MessageManger.GetMessage("E0742019113")
                    ' Reached when both counts are 0; the error-text message is shown with a
                    ' question icon under a "警告" caption.
                    MessageBox.Show(message, "警告", MessageBoxButtons.OK, MessageBoxIcon.Question)
                End If

            End If

        Catch ex As Exception
            WriteErrLog.WriteErrLog(ex)
        End Try
    End Sub
#End Region

#Region "コピー"
    ''' <summary>
    ''' Copies the checked rows through a modal sub-form and then re-searches. It is refused if any
    ''' selected row's print_no is marked with convenience_uketori_kbn "1" in the label
    ''' configuration.
    ''' </summary>
    Public Sub Copy()
        Dim checkFlgUkeNum As Boolean = False
        Dim checkFlgYubinType_YubinSkbn4 As Boolean = False
        Dim lstSelectedItem As New List(Of String)
        Dim field_yobi03 As String
        Dim copyForm As Sub420107M01P02V01_4
        Dim yubin_sbt As String
        For i As Integer = 1 To Me.frgGrid.Rows.Count - 1
            If CType(Me.frgGrid(i, "選択"), Boolean) = True Then
                Dim printNo As String = Utility.Core.ReplaceNullValueAsString(Me.frgGrid(i, "print_no"), String.Empty)
                ' AndAlso skips the configuration lookup for an empty print_no, so rows without
                ' one never set the flag.
                If Not printNo.Equals(String.Empty) AndAlso ( _
                T070PrtLblCnfMst.GetPrtLblCnfConvenienceList(printNo).Item("convenience_uketori_kbn").Equals("1")) Then
                    checkFlgUkeNum = True
                End If
                '送状種類=ゆうパックかつリトルセットの場合
                yubin_sbt = Utility.Core.ReplaceNullValueAsString(Me.frgGrid(i, "yubin_sbt"), String.Empty)
                field_yobi03 = Utility.Core.ReplaceNullValueAsString(Me.frgGrid(i, "field_yobi03"), String.Empty)
                ' If any selected row has yubin_sbt "1" and field_yobi03 "1", the flag is set for
                ' all of them and passed to the copy form as a single value.
                If yubin_sbt.Equals("1") AndAlso field_yobi03.Equals("1") Then
                    checkFlgYubinType_YubinSkbn4 = True
                End If
                lstSelectedItem.Add(CType(Me.frgGrid(i, "kanri_no"), String))
            End If
        Next

        ' The check runs after the whole loop, so one flagged row blocks the copy of every
        ' selected row.
        If checkFlgUkeNum Then
            '「コンビニ後納・発送分類コード」が「1:受取番号あり」だった場合 
            Dim message As String = Utility.MessageManger.GetMessage("E0742019101")
            MessageBox.Show(message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If lstSelectedItem.Count > 0 Then
            copyForm = New Sub420107M01P02V01_4(lstSelectedItem, m_startMode, checkFlgYubinType_YubinSkbn4)
            copyForm.ShowDialog()
            ' Search(True) runs whenever the copy form closes, however it was closed.
            Search(True)
        End If
    End Sub
#End Region

#Region "まとめ精算"
    ''' <summary>
    ''' Opens the bundled-settlement dialog and re-searches only when the count read through the
    ''' dialog's class name afterwards is above zero.
    ''' </summary>
    Public Sub ImportMatomeSeisan()
        Dim sub05 As Sub420107M01P02V01_5 = New Sub420107M01P02V01_5()
        sub05.ShowDialog()
        If (Sub420107M01P02V01_5.matome_count > 0) Then
            Search(True)
        End If
    End Sub
#End Region

#Region "ファイル入力"
    ''' <summary>
    ''' Opens the file-input dialog with fixed arguments "1" and "2" and the program ID. StartMode
    ''' is set before it is shown, and no re-search follows.
    ''' </summary>
    Public Sub FileInput()
        Dim frm As Frm420107Z01T01V02_F01 = New Frm420107Z01T01V02_F01("1", "2", MAIN_PG_ID)
        'STARTモード
        frm.StartMode = Me.m_startMode
        frm.ShowDialog()
    End Sub
#End Region

End Class
