Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls

Namespace Forms

    ''' <summary>
    ''' 画面の基底フォーム
    ''' </summary>
    ''' <remarks>
    ''' 表示時に Initialize → ファンクションバー作成 → InitializeForm → SetToggleStatus、閉じる時に SaveToggleStatus を呼ぶ。
    ''' FncCount が 1 以上のとき、上端にタイトル帯と FormID のファンクションバー（Data/FunctionBar.txt）を置く。
    ''' </remarks>
    Public Class BaseForm
        Inherits Form

#Region "定数・変数"
        ''' <summary>ファンクションバー定義リソース名</summary>
        Private Const BAR_RESOURCE As String = "FunctionBar.txt"
        ''' <summary>タイトル帯の高さ</summary>
        Private Const TITLE_HEIGHT As Integer = 33
        ''' <summary>ファンクションバー１段の高さ</summary>
        Private Const BAR_ROW_HEIGHT As Integer = 44

        ''' <summary>画面項目（Initialize で登録する）</summary>
        Protected m_Controls As New List(Of IControlEx)
        ''' <summary>CheckGroup による一括チェック中か</summary>
        Protected m_IsCheckGroup As Boolean = False

        ''' <summary>
        ''' Kept apart from Text so that the title label, created later in CreateFunctionBar, starts
        ''' with the same caption.
        ''' </summary>
        Private m_ProgramName As String = String.Empty
        ''' <summary>
        ''' Stored so that a color set with SetTitleColor before the bar exists is still used when
        ''' the title label is built.
        ''' </summary>
        Private m_TitleColor As Color = Color.LightSteelBlue
        ''' <summary>
        ''' Stays Nothing while FncCount is 0, so ProgramName and SetTitleColor check it before use.
        ''' </summary>
        Private m_TitleLabel As Label
        ''' <summary>
        ''' Created only in CreateFunctionBar. LayoutFunctionBar does nothing while it is Nothing.
        ''' </summary>
        Private m_BarPanel As Panel
        ''' <summary>
        ''' Holds the buttons in the same order as the definition file's lines, and that order fixes
        ''' their positions in LayoutFunctionBar.
        ''' </summary>
        Private ReadOnly m_BarButtons As New List(Of FunctionButton)
        ''' <summary>
        ''' A subset of m_BarButtons that LayoutFunctionBar skips. SetButtonVisible keeps each
        ''' button in it at most once.
        ''' </summary>
        Private ReadOnly m_HiddenButtons As New List(Of FunctionButton)
#End Region

#Region "コンストラクタ"
        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        Public Sub New()
            ' With KeyPreview set, the form receives key events before the focused control does.
            KeyPreview = True
        End Sub
#End Region

#Region "プロパティ"
        ''' <summary>
        ''' プログラム名（タイトルバー・タイトル帯に表示）
        ''' </summary>
        Public Property ProgramName As String
            Get
                Return m_ProgramName
            End Get
            Set(ByVal value As String)
                ' Nothing is stored as an empty string. The title label is updated only once
                ' CreateFunctionBar has created it.
                m_ProgramName = If(value, String.Empty)
                Text = m_ProgramName
                If m_TitleLabel IsNot Nothing Then m_TitleLabel.Text = m_ProgramName
            End Set
        End Property

        ''' <summary>
        ''' 画面ID（ファンクションバー定義のキー）
        ''' </summary>
        Public Property FormID As String = String.Empty

        ''' <summary>
        ''' ファンクションバー１段のボタン数
        ''' </summary>
        Public Property FncCount As Integer

        ''' <summary>
        ''' 画面の戻り値（メニューへの画面ジャンプ指示）
        ''' </summary>
        Public Property retResult As String = String.Empty
#End Region

#Region "オーバーライド可能メソッド"
        ''' <summary>
        ''' コントロールを初期化する（派生画面で m_Controls と FormID を設定）。
        ''' </summary>
        Protected Overridable Sub Initialize()
        End Sub

        ''' <summary>
        ''' 画面を初期表示する。
        ''' </summary>
        Protected Overridable Sub InitializeForm()
        End Sub

        ''' <summary>
        ''' 保存されたトグル表示状態を反映する。
        ''' </summary>
        Public Overridable Sub SetToggleStatus()
        End Sub

        ''' <summary>
        ''' トグル表示状態を保存する。
        ''' </summary>
        Public Overridable Sub SaveToggleStatus()
        End Sub

        ''' <summary>
        ''' 指定グループの項目を初期化する（テキスト空、チェック外し、ドロップダウン先頭。ラジオボタンはそのまま）。
        ''' </summary>
        ''' <param name="argGroup">グループキー</param>
        Protected Overridable Sub ClearControlsValue(ByVal argGroup As GroupKey)
            ' Only controls whose Group equals argGroup are touched. Other control types, such as
            ' grids, keep their values.
            For Each ctl As IControlEx In m_Controls
                If ctl.Group <> argGroup Then Continue For
                If TypeOf ctl Is CheckBoxEx Then
                    DirectCast(ctl, CheckBoxEx).Checked = False
                ElseIf TypeOf ctl Is DropDown Then
                    Dim cmb As DropDown = DirectCast(ctl, DropDown)
                    ' An empty drop-down is skipped, and otherwise the first item is selected.
                    If cmb.Items.Count > 0 Then cmb.SelectedIndex = 0
                ElseIf TypeOf ctl Is EditText OrElse TypeOf ctl Is MaskedEditText Then
                    DirectCast(ctl, Control).Text = String.Empty
                End If
            Next
        End Sub

        ''' <summary>
        ''' 項目チェック（項目離脱時・CheckGroup で呼ばれる）。
        ''' </summary>
        ''' <returns>True：正常</returns>
        Protected Overridable Function CheckItem(ByVal argControl As IControlEx) As Boolean
            Return True
        End Function

        ''' <summary>
        ''' グリッドのセル編集チェック（FlexGridEx の ValidateEdit で呼ばれる）。
        ''' </summary>
        ''' <returns>True：正常</returns>
        Protected Overridable Function CheckGridItem(ByVal argGrid As Object, ByVal argRow As Integer, ByVal argCol As Integer) As Boolean
            Return True
        End Function

        ''' <summary>
        ''' WaitingForm 表示中に行う処理（WaitingForm.Name で処理を選ぶ）。
        ''' </summary>
        ''' <returns>True：正常終了</returns>
        Public Overridable Function ProcessWithWaitingForm(ByVal argWtingForm As WaitingForm) As Boolean
            Return True
        End Function
#End Region

#Region "メソッド"
        ''' <summary>
        ''' m_Controls のすべてのグループの項目を初期化する。
        ''' </summary>
        Protected Sub ClearControlsValue()
            ' Groups are collected once each, in first-seen order, so that the overridable
            ' per-group overload runs once per group and a derived override applies to each group.
            Dim groups As New List(Of GroupKey)
            For Each ctl As IControlEx In m_Controls
                If Not groups.Contains(ctl.Group) Then groups.Add(ctl.Group)
            Next
            For Each grp As GroupKey In groups
                ClearControlsValue(grp)
            Next
        End Sub

        ''' <summary>
        ''' m_Controls の全項目を順に項目チェック・必須チェックする。エラーの項目にフォーカスを移す。
        ''' </summary>
        ''' <returns>True：全項目正常</returns>
        Protected Function CheckGroup() As Boolean
            ' While the flag is set, Control_Validating returns at once. This stops focus moves
            ' during the loop, or onto the failing control, from starting a second per-item check.
            m_IsCheckGroup = True
            Try
                For Each ctl As IControlEx In m_Controls
                    ' Because of OrElse, CheckRequired runs only when CheckItem passed, so each
                    ' item reports at most one error. The first failing item ends the whole check.
                    If Not CheckItem(ctl) OrElse Not CheckRequired(ctl) Then
                        DirectCast(ctl, Control).Focus()
                        Return False
                    End If
                Next
                Return True
            Finally
                ' Reset in Finally so that an exception from CheckItem cannot leave per-item
                ' checks switched off.
                m_IsCheckGroup = False
            End Try
        End Function

        ''' <summary>
        ''' ファンクションバーの指定名称のボタンの使用可否を設定する。
        ''' </summary>
        Protected Sub SetButtonEnable(ByVal argButtonName As String, ByVal argEnabled As Boolean)
            For Each btn As FunctionButton In m_BarButtons
                ' Matches on Parameter, which is the raw caption from the definition file
                ' (including any "@1"), not the displayed text. Every button with that caption
                ' changes.
                If btn.Parameter = argButtonName Then btn.Enabled = argEnabled
            Next
        End Sub

        ''' <summary>
        ''' ファンクションバーの指定名称のボタンの表示・非表示を設定し、バーを並べ直す。
        ''' </summary>
        Protected Sub SetButtonVisible(ByVal argButtonName As String, ByVal argVisible As Boolean)
            For Each btn As FunctionButton In m_BarButtons
                If btn.Parameter <> argButtonName Then Continue For
                btn.Visible = argVisible
                ' Removing first and then adding only when hiding keeps the list free of
                ' duplicates. Showing a button takes it out of the list.
                m_HiddenButtons.Remove(btn)
                If Not argVisible Then m_HiddenButtons.Add(btn)
            Next
            ' The bar is laid out again even when no button matched.
            LayoutFunctionBar()
        End Sub

        ''' <summary>
        ''' タイトル帯の色を設定する。
        ''' </summary>
        Protected Sub SetTitleColor(ByVal argColor As Color)
            m_TitleColor = argColor
            If m_TitleLabel IsNot Nothing Then m_TitleLabel.BackColor = argColor
        End Sub

        ''' <summary>
        ''' ファンクションバーを通常表示とゴミ箱表示で切り替える（ゴミ箱表示では「元に戻す」、通常表示では「更新」を出す）。
        ''' </summary>
        ''' <param name="argGomi">True：ゴミ箱表示</param>
        Protected Sub ChangeGomiButton(ByVal argGomi As Boolean)
            ' Each of the two calls lays out the bar again. Nothing changes unless the definition
            ' has buttons with these captions.
            SetButtonVisible("元に戻す", argGomi)
            SetButtonVisible("更新", Not argGomi)
        End Sub
#End Region

#Region "イベント"
        ''' <summary>
        ''' 表示時の初期化。
        ''' </summary>
        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            ' Runs first because it fills m_Controls and sets FormID, and both the handler loop
            ' and CreateFunctionBar read them. Controls added to m_Controls after this point get
            ' no Validating handler.
            Initialize()
            For Each ctl As IControlEx In m_Controls
                AddHandler DirectCast(ctl, Control).Validating, AddressOf Control_Validating
                ' Grids get cell-level checks through ValidateEdit in addition to the Validating
                ' check on leaving the control.
                If TypeOf ctl Is FlexGridEx Then AddHandler DirectCast(ctl, FlexGridEx).ValidateEdit, AddressOf Grid_ValidateEdit
            Next
            ' The bar is built before InitializeForm, so derived code can already call
            ' SetButtonEnable or SetButtonVisible there. SetToggleStatus then restores state on
            ' top of the initial display.
            CreateFunctionBar()
            InitializeForm()
            SetToggleStatus()
            ' Called last so that Load event handlers see the fully built form.
            MyBase.OnLoad(e)
        End Sub

        ''' <summary>
        ''' 閉じる時（WM_CLOSE）は項目チェックを行わない（Mono は閉じる前に全項目の Validating を起こすため）。
        ''' </summary>
        Protected Overrides Sub WndProc(ByRef m As Message)
            If m.Msg <> &H10 Then
                MyBase.WndProc(m)
                Return
            End If
            ' While the close message is handled, the flag makes Control_Validating return early
            ' for every control.
            m_IsCheckGroup = True
            Try
                MyBase.WndProc(m)
            Finally
                m_IsCheckGroup = False
            End Try
        End Sub

        ''' <summary>
        ''' 閉じる時にトグル表示状態を保存する。
        ''' </summary>
        Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
            ' Saved before the base class raises FormClosing, so the state is written even if a
            ' handler then cancels the close.
            SaveToggleStatus()
            MyBase.OnFormClosing(e)
        End Sub

        ''' <summary>
        ''' 項目離脱時のチェック（CheckGroup 中は行わない）。
        ''' </summary>
        Private Sub Control_Validating(ByVal sender As Object, ByVal e As CancelEventArgs)
            ' Skips the check during CheckGroup and while the form is closing.
            If m_IsCheckGroup Then Return
            ' Cancelling keeps focus in the control until CheckItem passes.
            If Not CheckItem(DirectCast(sender, IControlEx)) Then e.Cancel = True
        End Sub

        ''' <summary>
        ''' グリッドのセル編集確定時のチェック。
        ''' </summary>
        Private Sub Grid_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs)
            ' When CheckGridItem returns False, the edit is not committed and the cell stays in
            ' edit mode.
            e.Cancel = Not CheckGridItem(sender, e.Row, e.Col)
        End Sub

        ''' <summary>
        ''' ファンクションボタン押下：画面の同名 Public メソッドを呼ぶ。
        ''' </summary>
        Private Sub FunctionButton_Click(ByVal sender As Object, ByVal e As EventArgs)
            ' Method holds the third field of the definition line. The derived form must have a
            ' Public, parameterless method with exactly that name for the late-bound call to work.
            CallByName(Me, DirectCast(sender, FunctionButton).Method, CallType.Method)
        End Sub
#End Region

#Region "内部処理"
        ''' <summary>
        ''' 必須項目が未入力なら E0742019001 を表示する。
        ''' </summary>
        ''' <returns>True：正常</returns>
        Private Function CheckRequired(ByVal argControl As IControlEx) As Boolean
            Dim required As Boolean = False
            Dim link As LabelEx = Nothing
            ' Only EditText, DropDown and MaskedEditText can be required. Only EditText supplies a
            ' linked label for the message.
            If TypeOf argControl Is EditText Then
                required = DirectCast(argControl, EditText).IsRequired
                link = DirectCast(argControl, EditText).LinkLabelControl
            ElseIf TypeOf argControl Is DropDown Then
                required = DirectCast(argControl, DropDown).IsRequired
            ElseIf TypeOf argControl Is MaskedEditText Then
                required = DirectCast(argControl, MaskedEditText).IsRequired
            End If
            ' The text is trimmed, so input made only of spaces counts as empty. Items that are
            ' not required always pass.
            If Not required OrElse DirectCast(argControl, Control).Text.Trim().Length > 0 Then Return True

            Dim itemName As String = argControl.GuideText
            ' GuideText is used first. The linked label's text is used only when GuideText is
            ' empty and a label exists.
            If String.IsNullOrEmpty(itemName) AndAlso link IsNot Nothing Then itemName = link.Text
            MessageBox.Show(Utility.MessageManger.GetMessage("E0742019001", If(itemName, String.Empty)), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Function

        ''' <summary>
        ''' タイトル帯と FormID のファンクションバーを作る（FncCount が 0 のときは作らない）。
        ''' </summary>
        Private Sub CreateFunctionBar()
            ' With FncCount at 0 or below, neither the title strip nor the bar is created, which
            ' is the case for forms such as BaseSubForm that leave it unset.
            If FncCount <= 0 Then Return
            ' Height is 0 until LayoutFunctionBar sets it from the number of visible buttons.
            m_BarPanel = New Panel With {.Dock = DockStyle.Top, .Height = 0}
            ' The resource is read as UTF-8, one tab-separated line per button: FormID, caption,
            ' method name.
            Using reader As New StreamReader(GetType(BaseForm).Assembly.GetManifestResourceStream(BAR_RESOURCE), Encoding.UTF8)
                Do While reader.Peek() >= 0
                    Dim fields() As String = reader.ReadLine().Split(ControlChars.Tab)
                    ' Lines with fewer than three fields, or for another screen, are skipped.
                    ' Extra fields are ignored.
                    If fields.Length < 3 OrElse fields(0) <> FormID Then Continue Do
                    ' "@1" in the caption becomes a line break in the button text, while Parameter
                    ' keeps the raw caption. Names run btnFnc0, btnFnc1 and so on. TabStop False
                    ' keeps the buttons out of the tab order.
                    Dim btn As New FunctionButton With {
                        .Name = "btnFnc" & m_BarButtons.Count.ToString(),
                        .Text = fields(1).Replace("@1", vbCrLf),
                        .Parameter = fields(1),
                        .Method = fields(2),
                        .TabStop = False,
                        .UseVisualStyleBackColor = True}
                    AddHandler btn.Click, AddressOf FunctionButton_Click
                    m_BarButtons.Add(btn)
                    m_BarPanel.Controls.Add(btn)
                Loop
            End Using
            m_TitleLabel = New Label With {
                .Name = "lblTitle",
                .Dock = DockStyle.Top,
                .Height = TITLE_HEIGHT,
                .Text = m_ProgramName,
                .BackColor = m_TitleColor,
                .Font = New Font(Font.FontFamily, 12.0!, FontStyle.Bold),
                .TextAlign = ContentAlignment.MiddleLeft,
                .Padding = New Padding(8, 0, 0, 0)}
            ' Attached after all buttons exist, so any width change lays them out again.
            AddHandler m_BarPanel.Resize, AddressOf BarPanel_Resize
            ' 後に追加したものが先にドッキングされるため、タイトル帯が最上段になる
            Controls.Add(m_BarPanel)
            Controls.Add(m_TitleLabel)
            ' Shows "更新" and hides "元に戻す". Through SetButtonVisible, this also performs the first
            ' layout.
            ChangeGomiButton(False)
        End Sub

        ''' <summary>
        ''' バーの幅が変わったら並べ直す。
        ''' </summary>
        Private Sub BarPanel_Resize(ByVal sender As Object, ByVal e As EventArgs)
            LayoutFunctionBar()
        End Sub

        ''' <summary>
        ''' 表示するボタンを FncCount 個ずつの段に並べ、バーの高さを合わせる。
        ''' </summary>
        Private Sub LayoutFunctionBar()
            If m_BarPanel Is Nothing Then Return
            ' Each slot is an equal share of the width. For example, a width of 800 with FncCount
            ' 12 gives 66.
            Dim width As Integer = m_BarPanel.ClientSize.Width \ FncCount
            Dim index As Integer = 0
            For Each btn As FunctionButton In m_BarButtons
                ' Hidden buttons take no slot, so the buttons after them move forward.
                If m_HiddenButtons.Contains(btn) Then Continue For
                ' Index 13 with FncCount 12 goes to column 1 and row 1, so it is placed at x 68, y
                ' 46 with size 62 by 40, leaving a 2-pixel margin on each side.
                btn.SetBounds((index Mod FncCount) * width + 2, (index \ FncCount) * BAR_ROW_HEIGHT + 2, width - 4, BAR_ROW_HEIGHT - 4)
                index += 1
            Next
            ' The height is the number of rows rounded up. With 13 visible buttons and FncCount
            ' 12, the row count is (13 + 11) \ 12 = 2, giving a height of 88. With no visible
            ' buttons, the height is 0.
            m_BarPanel.Height = ((index + FncCount - 1) \ FncCount) * BAR_ROW_HEIGHT
        End Sub
#End Region

    End Class

End Namespace
