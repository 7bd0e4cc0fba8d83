Namespace Controls

    ''' <summary>
    ''' ドロップダウンリスト
    ''' </summary>
    ''' <remarks>コードマスタの区分（KBN_NAME）または DropDownItems から選択肢を作る。値は SelectedValue。</remarks>
    Public Class DropDown
        Inherits ComboBox
        Implements IControlEx

        ''' <summary>
        ''' Color.Empty means no background color has been chosen; both the setter and OnLeave then
        ''' leave BackColor alone.
        ''' </summary>
        Private m_BgColor As Color = Color.Empty

#Region "プロパティ"
        ''' <summary>
        ''' 項目ID（コントロール名）
        ''' </summary>
        Public ReadOnly Property Id As String Implements IControlEx.Id
            Get
                Return Name
            End Get
        End Property

        ''' <summary>
        ''' グループキー
        ''' </summary>
        Public Property Group As GroupKey Implements IControlEx.Group

        ''' <summary>
        ''' ガイド文字列（必須エラーの項目名）
        ''' </summary>
        Public Property GuideText As String Implements IControlEx.GuideText

        ''' <summary>
        ''' 値（選択中の値）
        ''' </summary>
        Public Property Value As Object
            Get
                ' With ValueMember set to "Value", this is the Value string of the selected
                ' DropDownItem.
                Return SelectedValue
            End Get
            Set(ByVal value As Object)
                ' Before SetItems has bound a list, the assignment is dropped without error.
                If DataSource IsNot Nothing Then SelectedValue = value
            End Set
        End Property

        ''' <summary>
        ''' カスタマイズ可否
        ''' </summary>
        Public Property CanCustomilze As Boolean

        ''' <summary>
        ''' 非フォーカス時の背景色
        ''' </summary>
        Public Property BgColor As Color
            Get
                Return m_BgColor
            End Get
            Set(ByVal value As Color)
                m_BgColor = value
                ' While the control has focus, the new color is only stored and is applied by
                ' OnLeave.
                If Not value.IsEmpty AndAlso Not Focused Then BackColor = value
            End Set
        End Property

        ''' <summary>
        ''' フォーカス時の背景色
        ''' </summary>
        Public Property FocusColor As Color = Color.Empty

        ''' <summary>
        ''' 必須項目か
        ''' </summary>
        Public Property IsRequired As Boolean

        ''' <summary>
        ''' コードマスタの区分名
        ''' </summary>
        Public Property KBN_NAME As String = String.Empty
#End Region

#Region "メソッド"
        ''' <summary>
        ''' KBN_NAME のコード一覧（先頭は空白）を選択肢にする。
        ''' </summary>
        Public Sub SetItems()
            ' Items come from the code master list for KBN_NAME, with an empty-text blank entry
            ' first.
            SetItems(CreateItems(Entity.T070CodMst.GetCodeList(KBN_NAME), String.Empty))
        End Sub

        ''' <summary>
        ''' 選択肢を設定する。
        ''' </summary>
        ''' <param name="argItems">選択肢一覧</param>
        Public Sub SetItems(ByVal argItems As DropDownItems)
            ' The old binding is released first, so DisplayMember and ValueMember change while
            ' nothing is bound, and then the new list is bound.
            DataSource = Nothing
            DisplayMember = "Text"
            ValueMember = "Value"
            ' GetCollection returns the DropDownItems' own list, not a copy, so the control is
            ' bound to that list instance.
            DataSource = argItems.GetCollection()
        End Sub

        ''' <summary>
        ''' KBN_NAME のコード一覧を並び順どおりに選択肢にする（先頭は空白）。
        ''' </summary>
        ''' <param name="argShowBlankText">True のとき先頭の空白項目に argBlankText を表示する</param>
        ''' <param name="argBlankText">先頭の空白項目の表示文字列</param>
        Public Sub SetItems_SysCodSort(ByVal argShowBlankText As Boolean, ByVal argBlankText As String)
            ' With argShowBlankText False, the blank entry shows no text, whatever argBlankText
            ' holds.
            SetItems(CreateItems(Entity.T070CodMst.GetCodeListSort(KBN_NAME), If(argShowBlankText, argBlankText, String.Empty)))
        End Sub

        ''' <summary>
        ''' フォーカスを設定する。
        ''' </summary>
        Public Sub SetFocus()
            [Select]()
        End Sub
#End Region

#Region "イベント"
        ''' <summary>
        ''' フォーカス取得時：背景色を切り替える。
        ''' </summary>
        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            ' An empty FocusColor leaves the current background unchanged while the control is
            ' focused.
            If Not FocusColor.IsEmpty Then BackColor = FocusColor
            MyBase.OnEnter(e)
        End Sub

        ''' <summary>
        ''' フォーカス離脱時：背景色を戻す。
        ''' </summary>
        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            If Not m_BgColor.IsEmpty Then BackColor = m_BgColor
            MyBase.OnLeave(e)
        End Sub
#End Region

#Region "内部処理"
        ''' <summary>
        ''' コード一覧（code_no / code_nm）から選択肢を作る。
        ''' </summary>
        Private Shared Function CreateItems(ByVal argTable As DataTable, ByVal argBlankText As String) As DropDownItems
            Dim items As New DropDownItems
            ' The blank entry's value is String.Empty, so choosing it makes Value return an empty
            ' string rather than Nothing.
            items.Add(String.Empty, argBlankText)
            For Each row As DataRow In argTable.Rows
                ' code_no is trimmed but code_nm is not. A stored code "1 " therefore becomes the
                ' value "1", and Value must be set with trimmed codes to match.
                items.Add(row("code_no").ToString().Trim(), row("code_nm").ToString())
            Next
            Return items
        End Function
#End Region

    End Class

End Namespace
