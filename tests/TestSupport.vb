Imports System.Reflection
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' 画面の試験の基底：出荷データを消し、ダイアログを見張り、開いた画面を閉じる。
''' </summary>
Public MustInherit Class UiTest
    Implements IDisposable

    ''' <summary>表示されたメッセージボックスの本文</summary>
    Protected ReadOnly Messages As New List(Of String)
    ''' <summary>次に表示されるメッセージボックスへの答え（空なら OK）</summary>
    Protected ReadOnly Answers As New Queue(Of DialogResult)
    ''' <summary>メッセージボックス以外のモーダル画面が開いたときの処理（Nothing なら閉じる）</summary>
    Protected OnDialog As Action(Of Form)
    ''' <summary>開かれたモーダル画面</summary>
    Protected ReadOnly Dialogs As New List(Of Form)

    ''' <summary>
    ''' These ticks run on the UI thread, so they also fire inside the nested loop of any modal
    ''' dialog; that is how open dialogs get noticed and answered.
    ''' </summary>
    Private ReadOnly m_Timer As New Timer With {.Interval = 50}
    Private ReadOnly m_Forms As New List(Of Form)

    ''' <summary>
    ''' Each test starts from empty shipment and work tables, with env_kbn '1' on every
    ''' T070MemberDic row. Parallel runs are disabled for the assembly, so tests never share this
    ''' database state at the same time.
    ''' </summary>
    Protected Sub New()
        SystemContext.Initialize()
        For Each table As String In {"T070DpcPlnTrxHer_1", "T070DpcPlnTrxHer_2", "T070DpcPlnTrxHer_3", "T070DpcPlnTrxBDw",
                                     "T070XclCtl", "T070WrkToggleState", "T070WrkColumnState", "T070WrkTblFwdDat",
                                     "center_renkei", "center_kari_hikiuke", "center_haitatsu"}
            Exec("DELETE FROM " & table)
        Next
        Exec("UPDATE T070MemberDic SET env_kbn = '1'")
        AddHandler m_Timer.Tick, AddressOf WatchDialogs
        m_Timer.Start()
    End Sub

    ''' <summary>
    ''' Only forms opened through OpenList are closed here. Forms that another route opened, such as
    ''' Program.Main, must be closed by the test itself.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each frm As Form In m_Forms
            frm.Close()
            frm.Dispose()
        Next
        m_Timer.Stop()
    End Sub

#Region "画面"
    ''' <summary>
    ''' 一覧画面を開く（起動モード Nothing：引数なしのコンストラクタ、それ以外：サインイン代替と同じセッション、利用者は argUser）。
    ''' </summary>
    Protected Function OpenList(Optional ByVal argMode As String = Nothing, Optional ByVal argUser As String = "144") As DeliveryLabelForm
        Dim frm As DeliveryLabelForm
        If argMode Is Nothing Then
            frm = New DeliveryLabelForm()
        Else
            ' The session values keep fixed widths: member ID 8 characters, PC ID 4, and group and
            ' user IDs padded to 30.
            SystemContext.ComMemberID = "001     "
            SystemContext.ComPcID = "001 "
            SystemContext.LoginGroupID = "001".PadRight(30)
            SystemContext.LoginUserID = argUser.PadRight(30)
            frm = New DeliveryLabelForm(argMode)
        End If
        ' Recorded so Dispose closes and disposes the form even when the test fails part way.
        m_Forms.Add(frm)
        frm.Show()
        ' Lets Load and Shown work, and anything they post, run before the test touches the form.
        Pump()
        Return frm
    End Function

    ''' <summary>画面のイベントを処理する。</summary>
    Protected Shared Sub Pump()
        ' Five passes handle messages that earlier handlers posted while running. Work that takes
        ' longer than that is not waited for.
        For i As Integer = 1 To 5
            Application.DoEvents()
        Next
    End Sub

    ''' <summary>名前でコントロールを探す。</summary>
    Protected Shared Function Ctl(Of T As Control)(ByVal argForm As Control, ByVal argName As String) As T
        ' Searches nested controls too. Single throws when no control, or more than one, has the
        ' name, and DirectCast throws when the type differs.
        Return DirectCast(argForm.Controls.Find(argName, True).Single(), T)
    End Function

    ''' <summary>ファンクションバーのボタンを見出しで探す。</summary>
    Protected Shared Function Bar(ByVal argForm As Form, ByVal argCaption As String) As FunctionButton
        ' Buttons are matched on Parameter, not on Text. A caption that matches none or several
        ' buttons throws.
        Return FindAll(Of FunctionButton)(argForm).Single(Function(b) b.Parameter = argCaption)
    End Function

    ''' <summary>ファンクションバーのボタンを押す。</summary>
    Protected Shared Sub Press(ByVal argForm As Form, ByVal argCaption As String)
        Bar(argForm, argCaption).PerformClick()
        Pump()
    End Sub

    ''' <summary>コントロールの木から型の一致するものを集める。</summary>
    Protected Shared Function FindAll(Of T As Control)(ByVal argParent As Control) As List(Of T)
        ' Depth-first, with each control listed before its descendants. argParent itself is never
        ' included, but matches nested inside other matches are.
        Dim found As New List(Of T)
        For Each child As Control In argParent.Controls
            If TypeOf child Is T Then found.Add(DirectCast(child, T))
            found.AddRange(FindAll(Of T)(child))
        Next
        Return found
    End Function

    ''' <summary>グリッドのセルをマウスでクリックする。</summary>
    Protected Shared Sub ClickCell(ByVal argGrid As FlexGridEx, ByVal argRow As Integer, ByVal argCol As Integer)
        ' The click lands at the cell's centre. For example, a rect at (10, 20) sized 100×30 gives
        ' the point (60, 35).
        Dim rect As Rectangle = argGrid.GetCellRect(argRow, argCol, True)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, rect.Left + rect.Width \ 2, rect.Top + rect.Height \ 2, 0)
        ' The protected handlers are called directly, so no real mouse input is needed. Any
        ' exception they raise comes back wrapped in TargetInvocationException.
        Invoke(argGrid, "OnMouseDown", e)
        Invoke(argGrid, "OnMouseUp", e)
        Pump()
    End Sub

    ''' <summary>キーを押したときの処理をコントロールに送る。</summary>
    Protected Shared Sub SendKey(ByVal argControl As Control, ByVal argKeys As Keys)
        Invoke(argControl, "OnKeyDown", New KeyEventArgs(argKeys))
        Pump()
    End Sub

    ''' <summary>非公開メソッドを呼ぶ。</summary>
    Protected Shared Function Invoke(ByVal argTarget As Object, ByVal argMethod As String, ParamArray argArgs() As Object) As Object
        ' The overload is chosen by the exact runtime types of the arguments, so a Nothing
        ' argument fails at GetType. A method that is not found leaves method Nothing, and the
        ' Invoke call then throws.
        Dim method As MethodInfo = argTarget.GetType().GetMethod(argMethod, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public,
                                                                 Nothing, argArgs.Select(Function(a) a.GetType()).ToArray(), Nothing)
        Return method.Invoke(argTarget, argArgs)
    End Function

    ''' <summary>
    ''' モーダル画面を見張る：メッセージボックスは本文を記録して答え、ほかの画面は OnDialog に渡す。
    ''' </summary>
    Private Sub WatchDialogs(ByVal sender As Object, ByVal e As EventArgs)
        ' A copy is iterated, because closing a form here changes OpenForms.
        For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToList()
            ' Non-message dialogs stay in Dialogs, so a form is handed to OnDialog or closed once
            ' only, even if it is still open on the next tick.
            If Not frm.Modal OrElse Not frm.Visible OrElse Dialogs.Contains(frm) Then Continue For
            ' A message box is recognised by its type name, and its text is read from the private
            ' field msgbox_text.
            If frm.GetType().Name = "MessageBoxForm" Then
                Messages.Add(CStr(frm.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frm)))
                ' Setting DialogResult on a modal form closes it. Answers are used in queue order,
                ' one per message box.
                frm.DialogResult = If(Answers.Count > 0, Answers.Dequeue(), DialogResult.OK)
            Else
                Dialogs.Add(frm)
                ' タイマーの処理の外で動かす（中で開いたメッセージボックスにもタイマーが答えられるように）
                Dim target As Form = frm
                ' With no handler, Close ends the modal form with DialogResult Cancel.
                If OnDialog Is Nothing Then frm.Close() Else frm.BeginInvoke(New Action(Sub() OnDialog(target)))
            End If
        Next
    End Sub
#End Region

#Region "データ"
    ''' <summary>パラメータ付きの SQL を実行する。</summary>
    Protected Shared Function Exec(ByVal argSql As String, ParamArray argValues() As String) As Integer
        ' Values are bound as strings to :p0, :p1, … in argument order, so the SQL must use
        ' exactly those names.
        Using da As DataAccess = DataAccess.GetInstance()
            Using query As PreparedQuery = da.CreatePreparedQuery(argSql)
                For i As Integer = 0 To argValues.Length - 1
                    query.SetString("p" & i.ToString(), argValues(i))
                Next
                Return query.ExecuteNoQuery()
            End Using
        End Using
    End Function

    ''' <summary>パラメータ付きの SELECT の結果を返す。</summary>
    Protected Shared Function Query(ByVal argSql As String, ParamArray argValues() As String) As DataTable
        ' Bound the same way as Exec; the rows are read into a new table that the caller owns.
        Dim dt As New DataTable
        Using da As DataAccess = DataAccess.GetInstance()
            Using q As PreparedQuery = da.CreatePreparedQuery(argSql)
                For i As Integer = 0 To argValues.Length - 1
                    q.SetString("p" & i.ToString(), argValues(i))
                Next
                q.Fill(dt)
            End Using
        End Using
        Return dt
    End Function

    ''' <summary>
    ''' 固定セッション（会員 001、PC 001、グループ 001、利用者 144）の送り状印刷済みの出荷を1件入れる。
    ''' </summary>
    Protected Shared Sub AddShipment(ByVal argKanriNo As String, ByVal argTsuisekiNo As String, Optional ByVal argName As String = "山田　太郎")
        ' All three rows share one key built from the same constants. The key uses OpenList's
        ' default session, user 144.
        Const KEYS As String = "com_member_id, com_pc_id, login_group_id, login_user_id, kanri_no, meisai_no, meisai_eda_no"
        Const VALS As String = "'001', '001', '001', '144', :p0, '0001', '0001'"
        ' :p0 is used twice, so the customer key code is the first 15 characters of the control
        ' number. The delivery date and print number are fixed.
        Exec("INSERT INTO T070DpcPlnTrxHer_1 (" & KEYS & ", tsuiseki_no, todoke_kokyaku1_nm, todoke_kokyaku_key_cd, haisoyoteidd_ymd, print_no) VALUES (" & VALS & ", :p1, :p2, left(:p0, 15), '20261216', 'YUPACK01')",
             argKanriNo, argTsuisekiNo, argName)
        Exec("INSERT INTO T070DpcPlnTrxHer_2 (" & KEYS & ", yubin_sbt) VALUES (" & VALS & ", '0')", argKanriNo)
        ' del_kbn '0' and a set okuriprint_ymd make the shipment a printed, undeleted one.
        Exec("INSERT INTO T070DpcPlnTrxHer_3 (" & KEYS & ", del_kbn, okuriprint_ymd, toroku_ymd) VALUES (" & VALS & ", '0', CURRENT_TIMESTAMP, CURRENT_TIMESTAMP)", argKanriNo)
    End Sub

    ''' <summary>出荷の1列を書き換える。</summary>
    Protected Shared Sub SetColumn(ByVal argTable As String, ByVal argColumn As String, ByVal argKanriNo As String, ByVal argValue As String)
        ' :p0 is the control number and :p1 the new value. Every row with that kanri_no in the
        ' table is changed.
        Exec("UPDATE " & argTable & " SET " & argColumn & " = :p1 WHERE kanri_no = :p0", argKanriNo, argValue)
    End Sub
#End Region

End Class
