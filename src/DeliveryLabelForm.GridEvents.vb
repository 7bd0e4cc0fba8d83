' Drives the delivery-label list grid on this form. It switches the toolbar buttons on or off from
' the selected-row count and the current member's settings, copies the current cell on Ctrl+C, and
' shows a hand cursor over filled tracking-number text. A click on that text opens a browser URL
' and refreshes the row's delivery status from the tracking service. AfterEdit and AfterSelChange
' apply the same button rules, and the click handler acts only after MouseMove has set the Hand
' cursor. The click takes a record lock on the row's kanri_no around the service call and releases
' it in Finally, while CheckItem validates the group code and can start Search.
Imports con = jp.pelrora.LabelPrintClient.Z01I01V01.Utility.Constants
Imports msg = jp.pelrora.LabelPrintClient.Z01I01V01.Utility.MessageConstants
Imports mm = jp.pelrora.LabelPrintClient.Z01I01V01.Utility.MessageManger
Imports util = jp.pelrora.LabelPrintClient.Z01I01V01.Utility.Core
Imports appF = jp.pelrora.LabelPrintClient.Z01I01V01.Utility.AppFramework
Imports Frm420107Z01T01V02 = jp.pelrora.LabelPrintClient.Z01T01V02.Forms.Frm420107Z01T01V02
Imports cst = jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070Constants
Imports msgcst = jp.pelrora.LabelPrintClient.Z01I01V01.Utility.MessageConstants
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility.Core
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Forms
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.M01T02V01
Imports jp.pelrora.LabelPrintClient.Z01T01V02
Imports jp.pelrora.LabelPrintClient.H02P01V01
Imports jp.pelrora.LabelPrintClient.Z02I01V01
Imports C1.Win.C1FlexGrid

Partial Public Class DeliveryLabelForm
    Inherits Z01I01V01.Forms.BaseForm

    '<- 20180122
    '<- 20180122

    ''' <summary>
    ''' グリッドのセル更新後
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frgGrid_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles frgGrid.AfterEdit

        'フラグ更新
        frgGrid(e.Row, "update_kbn") = "1"

        'ゴミ検索中の処理分岐なし

        If chkGomi.Checked Then

        End If
        'ゴミ検索中の削除処理分岐なし

        If e.Col = 1 Then

            '選択件数を表示
            Dim selectedCnt As Integer = Me.frgGrid.GetSelectCount()
            ' Every edit marks update_kbn, but only edits in column 1 get this far and recount.
            ' The count is shown with "#,##0", so 1234 selected rows display as "1,234".
            Me.lblSelectedCnt.Text = String.Format("選択件数：{0}", selectedCnt.ToString("#,##0"))

            '選択件数でアクティベートを切り替える
            If selectedCnt > 0 Then

                ' "元に戻す" is only switched on here, and only while chkGomi is checked; when it is
                ' unchecked this branch leaves the button as it was.
                If chkGomi.Checked Then
                    SetButtonEnable("元に戻す", True)
                End If

                ' These four buttons depend only on there being at least one selected row.
                SetButtonEnable("ゴミ箱へ", True)
                SetButtonEnable("ファイル出力", True)
                SetButtonEnable("メーラー連携", True)
                SetButtonEnable("帳票印刷", True)

                'データロガー連携処理追加
                'データロガー機能が使用可能であれば
                Dim comInfo As DataRow = Z01I01V01.Entity.T070MemberDic.GetCurrentComMemberInfo()
                ' With no current member row, neither "配達状況@1照会" nor "仮引受送信" is touched, so both
                ' keep whatever state they had before this edit.
                If Not comInfo Is Nothing Then
                    '環境区分が本番環境
                    If ReplaceNullValueAsString(comInfo.Item("env_kbn"), String.Empty) = "0" Then
                        'データロガー使用区分が使用するの場合
                        '　または開始モードがデータロガー連携時の場合
                        If (ReplaceNullValueAsString(comInfo.Item("acd_status_lbk_xst"), String.Empty) = "0") _
                         Or (Me.m_startMode = 1) Or (Me.SyukaSakiUser = True) Then
                            ' The VB Or operator evaluates all three terms. Any one is enough:
                            ' env_kbn "0" with acd_status_lbk_xst "0", or start mode 1, or a
                            ' SyukaSakiUser.
                            SetButtonEnable("配達状況@1照会", True)
                        Else
                            SetButtonEnable("配達状況@1照会", False)

                        End If

                        '仮引受処理追加
                        If Z01I01V01.Entity.T070MemberFarDic.GetOptfixDatKbn() Then

                            ' This is only ever switched on here; when GetOptfixDatKbn is False
                            ' the button keeps its earlier state.
                            SetButtonEnable("仮引受送信", True)

                        End If
                    End If
                End If

                'データロガー連携処理追加
                If Me.tsuiseki_no_torikomi_flg.Equals("1") Then
                    ' A tsuiseki_no_torikomi_flg of "1" blocks "複写" even with rows selected.
                    SetButtonEnable("複写", False)
                Else
                    SetButtonEnable("複写", True)
                End If

                ' Reprint is offered only in start mode 0; any other mode turns it off.
                If Me.m_startMode = 0 Then
                    SetButtonEnable("送り状再印刷", True)
                Else
                    SetButtonEnable("送り状再印刷", False)
                End If

                '運賃一括計算処理追加 start
                If m_UnchinKahi Then
                    ' m_UnchinKahi alone decides whether batch fare calculation is offered.
                    SetButtonEnable("運賃一括計算", True)
                Else
                    SetButtonEnable("運賃一括計算", False)
                End If
                '運賃一括計算処理追加 end

                ' -->Add start 2013/02/08
                SetButtonEnable("お届け先情報登録", True)
                ' <--Add end 2013/02/08
                SetButtonEnable("集約処理", True)

            Else
                ' -->Add start 2013/02/08
                SetButtonEnable("元に戻す", False)
                ' <--Add end 2013/02/08
                SetButtonEnable("ゴミ箱へ", False)
                ' With nothing selected, every selection-driven button is switched off, including
                ' "元に戻す" whatever the chkGomi state.
                SetButtonEnable("ファイル出力", False)
                SetButtonEnable("メーラー連携", False)
                SetButtonEnable("帳票印刷", False)
                '-->Add 20180220
                SetButtonEnable("配達状況@1照会", False)
                '<--Add 20180220

                'データロガー連携処理追加
                '仮引受処理追加
                SetButtonEnable("仮引受送信", False)

                'データロガー連携処理追加
                SetButtonEnable("複写", False)

                SetButtonEnable("送り状再印刷", False)

                '運賃一括計算処理追加 start
                SetButtonEnable("運賃一括計算", False)
                '運賃一括計算処理追加 end

                ' -->Add start 2013/02/08
                SetButtonEnable("お届け先情報登録", False)
                ' <--Add end 2013/02/08
                SetButtonEnable("集約処理", False)

            End If

            ' This block runs after the selection rules, so for a SyukaSakiUser it overrides them:
            ' "複写" and "運賃一括計算" end up off even with rows selected. It only runs for column-1
            ' edits.
            If SyukaSakiUser Then

                ' "お届け先グループ一覧" and "ファイル取り込み" are only ever switched off in this file, never back
                ' on.
                SetButtonEnable("お届け先グループ一覧", False)
                SetButtonEnable("複写", False)
                SetButtonEnable("ファイル取り込み", False)
                '運賃一括計算処理追加 start
                SetButtonEnable("運賃一括計算", False)
                '運賃一括計算処理追加 end

            End If

        End If

    End Sub

    ''' <summary>
    ''' グリッド選択変更
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Private Sub frgGrid_AfterSelChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles frgGrid.AfterSelChange

        '選択件数を表示
        Me.lblSelectedCnt.Text = String.Format("選択件数：{0}", Me.frgGrid.GetSelectCount().ToString("#,##0"))

        '選択件数でアクティベートを切り替える
        If Me.frgGrid.GetSelectCount > 0 Then

            ' This block mirrors the one in frgGrid_AfterEdit. Change both blocks together.
            If chkGomi.Checked Then
                ' Only switched on while chkGomi is checked; otherwise its earlier state stays.
                SetButtonEnable("元に戻す", True)
            End If

            ' These four depend only on a non-zero selection count. GetSelectCount is called twice
            ' above, once for the label and once for the test.
            SetButtonEnable("ゴミ箱へ", True)
            SetButtonEnable("ファイル出力", True)
            SetButtonEnable("メーラー連携", True)
            SetButtonEnable("帳票印刷", True)

            'データロガー連携処理追加
            'データロガー機能が使用可能であれば
            Dim comInfo As DataRow = Z01I01V01.Entity.T070MemberDic.GetCurrentComMemberInfo()
            ' A missing member row leaves "配達状況@1照会" and "仮引受送信" unchanged.
            If Not comInfo Is Nothing Then
                '環境区分が本番環境
                If ReplaceNullValueAsString(comInfo.Item("env_kbn"), String.Empty) = "0" Then

                    'データロガー使用区分が使用するの場合
                    '　または開始モードがデータロガー連携時の場合
                    If (ReplaceNullValueAsString(comInfo.Item("acd_status_lbk_xst"), String.Empty) = "0") _
                     Or (Me.m_startMode = 1) Or (Me.SyukaSakiUser = True) Then
                        ' Enabled when any of the three conditions holds; the environment check
                        ' must pass first.
                        SetButtonEnable("配達状況@1照会", True)
                    Else
                        SetButtonEnable("配達状況@1照会", False)

                    End If

                    '仮引受処理追加
                    If Z01I01V01.Entity.T070MemberFarDic.GetOptfixDatKbn() Then
                        ' Switched on only; a False result leaves the button as it was.
                        SetButtonEnable("仮引受送信", True)
                    End If
                End If
            End If

            'データロガー連携処理追加
            If Me.tsuiseki_no_torikomi_flg.Equals("1") Then
                ' The "1" flag value disables copying regardless of the selection.
                SetButtonEnable("複写", False)
            Else
                SetButtonEnable("複写", True)
            End If

            ' Reprint is tied to start mode 0.
            If Me.m_startMode = 0 Then
                SetButtonEnable("送り状再印刷", True)
            Else
                SetButtonEnable("送り状再印刷", False)
            End If

            ' Enabled for any non-empty selection; their order relative to the fare button has no
            ' effect.
            SetButtonEnable("お届け先情報登録", True)
            SetButtonEnable("集約処理", True)

            '運賃一括計算処理追加 start
            If m_UnchinKahi Then
                ' Fare calculation follows m_UnchinKahi; the SyukaSakiUser block below can still
                ' turn it off.
                SetButtonEnable("運賃一括計算", True)
            Else
                SetButtonEnable("運賃一括計算", False)
            End If
            '運賃一括計算処理追加 end

        Else
            ' An empty selection turns every selection-driven button off.
            SetButtonEnable("元に戻す", False)
            SetButtonEnable("ゴミ箱へ", False)
            SetButtonEnable("ファイル出力", False)
            SetButtonEnable("メーラー連携", False)
            SetButtonEnable("帳票印刷", False)

            'データロガー連携処理追加
            '配達状況@1照会ボタンは使用不可
            SetButtonEnable("配達状況@1照会", False)

            'データロガー連携処理追加
            '仮引受処理追加
            SetButtonEnable("仮引受送信", False)

            'データロガー連携処理追加
            SetButtonEnable("複写", False)

            ' These stay off until a later selection change or a column-1 edit with rows selected.
            SetButtonEnable("送り状再印刷", False)
            SetButtonEnable("お届け先情報登録", False)

            SetButtonEnable("集約処理", False)

            '運賃一括計算処理追加 start
            SetButtonEnable("運賃一括計算", False)
            '運賃一括計算処理追加 end

        End If

        ' Unlike the AfterEdit copy, this override runs on every selection change, including when
        ' nothing is selected.
        If SyukaSakiUser Then

            ' For a SyukaSakiUser these two import and group buttons are never re-enabled by the
            ' grid handlers.
            SetButtonEnable("お届け先グループ一覧", False)
            SetButtonEnable("複写", False)

            ' Placed last so it wins over the selection-based setting above.
            SetButtonEnable("ファイル取り込み", False)

            '運賃一括計算処理追加 start
            SetButtonEnable("運賃一括計算", False)
            '運賃一括計算処理追加 end
        End If

    End Sub

    ''' <summary>
    ''' グリッドのダブルクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    '-->デグレチェック新規追加 2018/04/02
    Private Sub frgGrid_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles frgGrid.MouseDoubleClick

        'ヘッダーダブルクリックは無視
        If Me.frgGrid.HitTest(e.X, e.Y).Row = 0 Then
            ' HitTest row 0 is the header row, so double clicks there do nothing.
            Return
        End If

        'デグレチェック 2018/04/02
        If Me.frgGrid.RowSel <= 0 Then
            ' A RowSel of 0 or less means no data row is selected.
            Return
        End If
        ' While gomiSearchFlg is set, double clicks on data rows are ignored.
        If gomiSearchFlg Then
            Return
        End If
        ' The selected row must be bound to a DataRowView; the cast reads its underlying DataRow.
        Dim targetRow As DataRow = CType(Me.frgGrid.Rows(Me.frgGrid.RowSel).DataSource, DataRowView).Row

    End Sub

    '<- 20180122
    Private Sub frgGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles frgGrid.KeyDown
        'Ctrl＋Ｃならセル選択内容をテキスト化しクリップボードへ
        If e.KeyCode = Keys.C And e.Control = True Then
            ' Only the single current cell (Row, Col) is copied, not the whole selected range; a
            ' null value becomes an empty string.
            Clipboard.SetText(ReplaceNullValueAsString(Me.frgGrid(Me.frgGrid.Row, Me.frgGrid.Col), String.Empty))
        End If
    End Sub

    ''' <summary>
    ''' Sets the cursor that frgGrid_TrackingNoDoubleClick later tests. Only the Hand cursor lets a
    ''' click start a tracking lookup.
    ''' </summary>
    Private Sub frgGrid_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)

        ' マウスのあるセルの情報を取得
        Dim hitPos As HitTestInfo = Me.frgGrid.HitTest(e.X, e.Y)

        'セルにリンク設定可能フラグ
        Dim isLinkAble As Boolean
        Dim isNonLinkCell As Boolean

        ' Both flags start False on every move, so only the current pointer position decides.
        isLinkAble = False
        isNonLinkCell = False

        ' マウスが移動した位置（マウスがあるセル）がデータ部の場合
        If (hitPos.Type.Equals(HitTestTypeEnum.Cell)) Then

            Select Case hitPos.Column
                '追跡番号
                Case Me.frgGrid.Cols("tsuiseki_no").Index, Me.frgGrid.Cols("daihyo_tsuiseki_no").Index
                    'データ取得/セット
                    If Not ReplaceNullValueAsString(Me.frgGrid(hitPos.Row, hitPos.Column), String.Empty).Equals(System.String.Empty) Then

                        ' The range gives DataDisplay, the formatted text as shown, which is what
                        ' gets measured.
                        Dim rng As CellRange = Me.frgGrid.GetCellRange(hitPos.Row, hitPos.Column)

                        ' グラフィックオブジェクト作成
                        Using gra As Graphics = Me.frgGrid.CreateGraphics

                            'セル範囲取得
                            Dim rct As Rectangle = Me.frgGrid.GetCellRect(hitPos.Row, hitPos.Column, False)

                            '表示文字列の幅を取得
                            '新バージョン対応 2018/9/19
                            Dim textWidth As Integer = CInt(gra.MeasureString(rng.DataDisplay, Me.frgGrid.Font).Width)

                            'セル範囲（余白を防くため両サイドに -1）かつ
                            '表示文字列幅以内かを判断する
                            If e.X >= rct.Left + 1 And e.X <= rct.Right - 1 Then
                                ' The pointer must lie over the drawn text, not just inside the
                                ' cell. For a cell starting at x=100 with text 60 pixels wide,
                                ' x=150 gives 50 <= 60 and a Hand cursor. At x=170, 70 > 60 sets
                                ' neither flag, so the cursor keeps its previous shape.
                                If (e.X - rct.Left) <= textWidth Then
                                    isLinkAble = True
                                End If
                            End If
                        End Using
                    End If

                ' In every other column, a non-empty cell resets the cursor to Default once the
                ' pointer is inside its borders. Empty cells, headers and the area outside cells
                ' leave the cursor unchanged.
                Case Else

                    'データ取得/セット
                    If Not ReplaceNullValueAsString(Me.frgGrid(hitPos.Row, hitPos.Column), String.Empty).Equals(System.String.Empty) Then
                        ' グラフィックオブジェクト作成
                        Using gra As Graphics = Me.frgGrid.CreateGraphics
                            Dim rct As Rectangle = Me.frgGrid.GetCellRect(hitPos.Row, hitPos.Column, False)
                            If e.X >= rct.Left + 1 And e.X <= rct.Right - 1 Then
                                isNonLinkCell = True
                            End If
                        End Using
                    End If
            End Select

        End If

        'マウスカーソルを変更する
        If isLinkAble Then

            'マウスカーソルをHandにする
            Me.Cursor = Cursors.Hand
        End If

        ' The two flags come from different Case branches, so at most one is True per move.
        If isNonLinkCell Then

            'カーソルを元に戻す
            Me.Cursor = Cursors.Default

        End If

    End Sub


    '配達状況@1照会処理
    Private Sub frgGrid_TrackingNoDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        ' Runs the status lookup for a clicked tracking number. It opens the link URL, locks the
        ' row's kanri_no, resolves the number's type code, queries the tracking service, saves the
        ' result with UpdateTracking, and writes the status name and, for some codes, a date back
        ' into the row.
        Dim htInfo As HitTestInfo
        Dim strKanriNo As String

        Dim strTsuisekiNo As String
        Dim strKeyTo As String
        Dim strKeyFrom As String

        Dim blnLock As Boolean
        Dim strLockMsg As String

        Dim masterData As CellRange

        Dim Da As Byd.Connection.DataAccess
        Dim dt As DataTable
        Dim dtTrcNoRange As DataTable
        Dim Rparam As DataRow

        Dim tsCl As CenterInterface.TrackingInformationService

        Dim TrackNumTypCd As String

        Dim ErrorCodeStr As String
        Dim LastStatusStr As String
        Dim NewStatus As String
        Dim ErrMsg As String
        Dim ReturnParam As Hashtable

        Dim StatusRevision As DataRow
        Dim LastHandlingDateStr As String
        Dim LastHandlingDate As DateTime
        Dim LastStatusPrefix As String

        Try

            ' The Hand cursor gate means a click counts only where MouseMove found the pointer
            ' over a tracking number's text. Right and middle clicks are ignored.
            If Me.Cursor.Equals(Cursors.Hand) AndAlso e.Button = MouseButtons.Left Then
                ' マウスの位置のセル情報を取得
                htInfo = Me.frgGrid.HitTest(e.X, e.Y)

                ' 左クリック かつ データ部のセル の場合
                If (htInfo.Type.Equals(HitTestTypeEnum.Cell)) Then

                    Select Case htInfo.Column
                        Case Me.frgGrid.Cols("tsuiseki_no").Index, Me.frgGrid.Cols("daihyo_tsuiseki_no").Index
                            'データ取得/セット
                            If Not ReplaceNullValueAsString(Me.frgGrid(htInfo.Row, htInfo.Column), String.Empty).Equals(System.String.Empty) Then


                                ''-->追加 ハイパーリンク化 20170329
                                masterData = Me.frgGrid.GetCellRange(htInfo.Row, htInfo.Column)

                                ' The same cell text feeds both the browser URL and the service
                                ' query.
                                strTsuisekiNo = ReplaceNullValueAsString(Me.frgGrid(htInfo.Row, htInfo.Column), String.Empty)


                                ' The browser is opened before the lock is attempted, so the page
                                ' opens even when the lock fails and the status is not refreshed.
                                System.Diagnostics.Process.Start(Me.CreateHyperLinkUrl(New String() {strTsuisekiNo}))

                                ' The trimmed kanri_no of the clicked row is both ends of the
                                ' locked key range.
                                strKanriNo = ReplaceNullValueAsString(Me.frgGrid(htInfo.Row, "kanri_no"), String.Empty).Trim()

                                strKeyFrom = strKanriNo
                                strKeyTo = strKanriNo
                                strLockMsg = String.Empty
                                'ロック
                                blnLock = T070XclCtl.LockRec(MAIN_PG_ID, Tracking_PG_ID, Kosin_Kbn, strKeyFrom, strKeyTo, strLockMsg)

                                ' A Return inside Try still runs Finally, which unlocks only when
                                ' the lock was taken.
                                If Not blnLock Then
                                    Return
                                End If

                                ' Da is used only by UpdateTracking below.
                                Da = DataAccess.GetInstance()

                                dt = New DataTable()
                                dtTrcNoRange = New DataTable()
                                ReturnParam = New Hashtable()

                                tsCl = New CenterInterface.TrackingInformationService

                                ' When the tracking number has no row in this table, the method
                                ' ends without a message and the grid is not changed.
                                dtTrcNoRange = T040MTrcNoRangeSymCpy.FindByPrimaryKey(strTsuisekiNo)

                                '108 署名コード(追跡番号種別コード)の取得
                                If dtTrcNoRange.Rows.Count > 0 Then

                                    TrackNumTypCd = ReplaceNullValueAsString(dtTrcNoRange.Rows(0).Item("TrcNumIdentyCod"), String.Empty).Trim()

                                    '変換元情報用の変数を作成する
                                    dtTrcNoRange = New DataTable()
                                    ' The request is a one-row table of string columns. FormatType
                                    ' "01" and ConvertFlg "1" are fixed values sent with every
                                    ' query.
                                    dtTrcNoRange.Columns.Add("TrackingNoTypeCode", Type.GetType("System.String"))
                                    dtTrcNoRange.Columns.Add("FormatType", Type.GetType("System.String"))
                                    dtTrcNoRange.Columns.Add("ConvertFlg", Type.GetType("System.String"))
                                    dtTrcNoRange.Columns.Add("TrackingNo00", Type.GetType("System.String"))

                                    '変換元情報を見れる変数に入れる　row(0)
                                    Rparam = dtTrcNoRange.NewRow()
                                    Rparam.Item("TrackingNoTypeCode") = TrackNumTypCd
                                    Rparam.Item("FormatType") = "01"
                                    Rparam.Item("ConvertFlg") = "1"
                                    Rparam.Item("TrackingNo00") = strTsuisekiNo

                                    '↓↓↓変換元情報が入った変数を追加する
                                    dtTrcNoRange.Rows.Add(Rparam)

                                    '引数の戻り値が返す変数
                                    '変換元情報を戻り値が返す変数に入れる
                                    tsCl.GetTrackingInformation(dtTrcNoRange, dt, ReturnParam)


                                    '●データロガー連携処理①●
                                    '11　MAPIへの結果にて正常が返ってくれば

                                    If dt.Rows.Count > 0 Then '<--add0826

                                        '-->Add Start
                                        ErrorCodeStr = String.Empty
                                        LastStatusStr = String.Empty

                                        ' Only the first result row is read. The row is updated
                                        ' only when ResultCode is "00" and LastStatusCode is
                                        ' non-empty.
                                        ErrorCodeStr = ReplaceNullValueAsString(dt.Rows(0).Item("ResultCode"), String.Empty).Trim()
                                        LastStatusStr = ReplaceNullValueAsString(dt.Rows(0).Item("LastStatusCode"), String.Empty).Trim()

                                        '------------------------------------------------------------項目の追加---------------------------------------------------------------------------------------------------------------
                                        '④正常終了で状態コードも取得できれば、状態コードマスタの正式名称を配達状況に表示する
                                        '取得した状態コードを使用して、状態コードマスタから正式名称の情報を取得する
                                        '成功の場合
                                        If (ErrorCodeStr = "00") And (Not LastStatusStr = String.Empty) Then

                                            ' The database is updated before the grid. If a later
                                            ' step throws, such as the date parse, the stored data
                                            ' is already changed while the grid is only partly
                                            ' refreshed.
                                            T070DpcPlnTrxHer.UpdateTracking(Da, dt, strKanriNo)

                                            With Me.frgGrid

                                                ' The code-to-name table is built once, on the first
                                                ' successful lookup. Later changes to HaiSTListDT
                                                ' are not picked up. A duplicate trimmed CODE_NO
                                                ' makes Hashtable.Add throw, and the Catch reports
                                                ' it in a message box. A missing or empty code list
                                                ' gives an empty table.
                                                If HaiSTList Is Nothing Then

                                                    HaiSTList = New Hashtable()
                                                    If HaiSTListDT IsNot Nothing Then
                                                        If HaiSTListDT.Rows.Count > 0 Then

                                                            For Each StatusRevision In HaiSTListDT.Rows
                                                                HaiSTList.Add(ReplaceNullValueAsString(StatusRevision.Item("CODE_NO"), String.Empty).Trim(), ReplaceNullValueAsString(StatusRevision.Item("CONSTANT01"), String.Empty).Trim())
                                                            Next

                                                        End If
                                                    End If

                                                End If

                                                '新しく取得した状態コードと
                                                '状態コードをキーとした値が存在すればその値を表示

                                                If Not LastStatusStr = String.Empty Then

                                                    ' An unknown status code gives Nothing from the
                                                    ' Hashtable, which becomes an empty string, so
                                                    ' hai_status is cleared rather than left as it was.
                                                    NewStatus = ReplaceNullValueAsString(HaiSTList(LastStatusStr), String.Empty).Trim()

                                                    .Item(htInfo.Row, "hai_status") = NewStatus


                                                End If

                                                LastHandlingDateStr = String.Empty
                                                LastHandlingDate = New Date

                                                LastStatusPrefix = String.Empty

                                                LastHandlingDateStr = ReplaceNullValueAsString(dt.Rows(0).Item("LastHandlingDate"), String.Empty).Trim()

                                                ' A status code shorter than two characters makes
                                                ' Substring throw, and the Catch shows the message.
                                                If Not LastStatusStr = String.Empty Then
                                                    '状態コードの先頭2桁を取る
                                                    LastStatusPrefix = LastStatusStr.Substring(0, 2).Trim
                                                End If

                                                ' Only codes whose first two characters are "52" or
                                                ' "53" set the date, except exactly "5236". For
                                                ' example, "5301" writes haikan_sagyo_ymd, while
                                                ' "5236" and "5101" leave that cell unchanged.
                                                If ((LastStatusPrefix = "52" Or LastStatusPrefix = "53") And Not LastStatusStr = "5236") Then
                                                    ' LastHandlingDate must be exactly eight digits as
                                                    ' year, month, day; an empty or differently shaped
                                                    ' value throws FormatException, reported by the
                                                    ' Catch.
                                                    LastHandlingDate = Date.ParseExact(LastHandlingDateStr, "yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture)
                                                    .Item(htInfo.Row, "haikan_sagyo_ymd") = LastHandlingDate
                                                End If

                                            End With

                                        End If

                                        '-->Add start


                                    End If

                                End If

                            End If
                        ' A click in any other column returns at once; blnLock is still False, so
                        ' Finally does not unlock.
                        Case Else
                            Return
                    End Select
                End If

            End If

        Catch ex As Exception
            ' Any failure is reported to the user and not rethrown, so the grid keeps whatever was
            ' already written.
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally

            ErrMsg = String.Empty
            ' This Finally block runs on every exit from the handler, including the early Return
            ' statements, and unlocks only when this click took the lock. It uses the same program
            ' id and "9" that were passed to LockRec.
            If blnLock Then
                ' A failed unlock is shown with the message UnLockRec filled in.
                blnLock = T070XclCtl.UnLockRec(MAIN_PG_ID, Tracking_PG_ID, ErrMsg)
                If Not blnLock Then
                    MessageBox.Show(ErrMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If

        End Try

    End Sub

    '<- 20180122
    Private Sub frgGrid_MouseLeave(sender As Object, e As EventArgs)

        'ポインタの形状を通常に戻す
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Gives tracking-number cells the link look. The "NewLink" and "NewLinkH" styles must already
    ''' exist in the grid's Styles collection.
    ''' </summary>
    Private Sub frgGrid_OwnerDrawCell(sender As Object, e As OwnerDrawCellEventArgs)
        ' 追跡番号列の場合、下線書式（青色）を設定する
        Select Case e.Col
            '追跡番号
            Case Me.frgGrid.Cols("tsuiseki_no").Index, Me.frgGrid.Cols("daihyo_tsuiseki_no").Index

                ' Fixed header rows keep their normal style; only data rows get a link style.
                If e.Row >= Me.frgGrid.Rows.Fixed Then

                    ' Selected rows use the NewLinkH variant, so the link look changes with the
                    ' selection highlight.
                    If Me.frgGrid.Rows(e.Row).Selected Then
                        e.Style = Me.frgGrid.Styles("NewLinkH")
                    Else
                        e.Style = Me.frgGrid.Styles("NewLink")
                    End If
                End If
        End Select
    End Sub

    '直接入力行の値は、確定するまでリンクに関連する行が取得できないため、一覧再作成時に行う
    Private Sub frgGrid_SetHyperLink()
        ' Nothing is done while gomiSearchFlg is set.
        If gomiSearchFlg = True Then Exit Sub

        Dim i As Integer

        Dim crTsuiseki As CellRange
        Dim crDaihyoTsuiseki As CellRange

        ' The loop starts at row 1, so it treats exactly one fixed header row as row 0.
        For i = 1 To Me.frgGrid.Rows.Count - 1

            crTsuiseki = Me.frgGrid.GetCellRange(i, Me.frgGrid.Cols("tsuiseki_no").Index, i, Me.frgGrid.Cols("tsuiseki_no").Index)
            crDaihyoTsuiseki = Me.frgGrid.GetCellRange(i, Me.frgGrid.Cols("daihyo_tsuiseki_no").Index, i, Me.frgGrid.Cols("daihyo_tsuiseki_no").Index)

        Next

    End Sub


    ''' <summary>
    ''' リンクのURL作成、戻し
    ''' </summary>
    Private Function CreateHyperLinkUrl(param As String()) As String

        Dim Url As String

        ' Each parameter is appended to HyperLinkUrl with "&" as its separator, including the
        ' first one.
        Url = HyperLinkUrl

        For i = 0 To param.Length - 1
            ' Names are numbered from 1 and values are percent-escaped. With HyperLinkParam "P"
            ' and one value "AB 12", "&P1=AB%2012" is appended. A Nothing element becomes an empty
            ' value, and an empty array returns HyperLinkUrl unchanged.
            Url = Url & "&" & HyperLinkParam & (i + 1).ToString() & "=" & Uri.EscapeDataString(If(param(i), String.Empty))
        Next

        Return Url

    End Function


    ''' <summary>
    ''' ゴミ箱チェックチェックチェンジ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' </remarks>
    Private Sub chkGomi_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkGomi.CheckStateChanged

        ' Both checking and unchecking set gomiFlg to True; this handler never clears it.
        gomiFlg = True

    End Sub

    ''' <summary>
    ''' 項目チェック
    ''' </summary>
    ''' <param name="argControl">項目</param>
    ''' <returns>項目チェック結果(True:正常 False:エラー)</returns>
    ''' <remarks></remarks>
    Protected Overrides Function CheckItem(ByVal argControl As IControlEx) As Boolean

        ' Validates one control, chosen by Id. While m_IsCheckGroup is True, each of the three
        ' handled controls passes at once without any lookup or search.
        Dim groupNm As String

        Select Case argControl.Id
            'お届け先グループコード
            Case txtTODOKE_GROUP_CD.Id

                If m_IsCheckGroup = True Then
                    Return True
                End If

                ' A blank group code is allowed: the name label is cleared and the check passes.
                If txtTODOKE_GROUP_CD.Text.Trim() = String.Empty Then
                    lblTODOKE_GROUP_NM.Text = String.Empty
                Else
                    ' The lookup uses the untrimmed text, while the blank test above trims it.
                    groupNm = T070GrpDlivryPlcMst.GetTodokeGroupNm(txtTODOKE_GROUP_CD.Text)

                    If groupNm = String.Empty Then
                        lblTODOKE_GROUP_NM.Text = String.Empty
                        ' An unknown code clears the name, shows error E0742019004 naming the
                        ' field, and fails the check.
                        MessageBox.Show(MessageManger.GetMessage("E0742019004", "お届け先グループコード"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

                        Return False
                    Else
                        ' The name label is filled from a second call to the same lookup.
                        lblTODOKE_GROUP_NM.Text = T070GrpDlivryPlcMst.GetTodokeGroupNm(txtTODOKE_GROUP_CD.Text)
                    End If
                End If

            ' The product-name check runs Search(True) only when the detail box shows its plus
            ' sign.
            Case txtSHOHIN_NM.Id
                If m_IsCheckGroup = True Then
                    Return True
                End If
                If m_IsCheckGroup = False Then
                    If Me.grpDetail.collapseBox.IsPlus = True Then
                        Me.Search(True)
                    End If
                End If

            ' The member selection runs Search(True) in the opposite state, when the detail box
            ' does not show its plus sign.
            Case cmbSaki_com_member_id.Id

                If m_IsCheckGroup = True Then
                    Return True
                End If

                If m_IsCheckGroup = False Then
                    If Me.grpDetail.collapseBox.IsPlus = False Then
                        Me.Search(True)
                    End If
                End If
        End Select

        ' Controls not listed above, and every handled case that gets this far, pass.
        Return True

    End Function

End Class
