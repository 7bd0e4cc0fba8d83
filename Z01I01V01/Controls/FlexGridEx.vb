Namespace Controls

    ''' <summary>
    ''' 一覧グリッド
    ''' </summary>
    ''' <remarks>「選択」列のチェック、全選択チェックボックス、読取専用切替、列表示状態の保存・復元を持つ。</remarks>
    Public Class FlexGridEx
        Inherits C1.Win.C1FlexGrid.C1FlexGrid
        Implements IControlEx

        ''' <summary>選択チェック列名</summary>
        Private Const SELECT_COL As String = "選択"

        ''' <summary>
        ''' WithEvents makes assigning a new box through AllCheckBox move the CheckedChanged handler
        ''' from the old box to the new one.
        ''' </summary>
        Private WithEvents m_AllCheckBox As CheckBox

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
        ''' ガイド文字列
        ''' </summary>
        Public Property GuideText As String Implements IControlEx.GuideText

        ''' <summary>
        ''' 値
        ''' </summary>
        Public Property Value As Object

        ''' <summary>
        ''' 全選択チェックボックス（チェック変更で全データ行の「選択」を切り替える）
        ''' </summary>
        Public Property AllCheckBox As CheckBox
            Get
                Return m_AllCheckBox
            End Get
            Set(ByVal value As CheckBox)
                m_AllCheckBox = value
            End Set
        End Property
#End Region

#Region "メソッド"
        ''' <summary>
        ''' 編集不可にする。
        ''' </summary>
        Public Sub SetGridReadOnly()
            AllowEditing = False
        End Sub

        ''' <summary>
        ''' 編集可にする。
        ''' </summary>
        Public Sub UnSetGridReadOnly()
            AllowEditing = True
        End Sub

        ''' <summary>
        ''' 「選択」がチェックされたデータ行の件数を返す。
        ''' </summary>
        Public Function GetSelectCount() As Integer
            ' A grid with no 選択 column reports 0 instead of failing on the cell lookups below.
            If Cols(SELECT_COL) Is Nothing Then Return 0
            Dim count As Integer = 0
            ' The loop starts at Rows.Fixed so header rows are skipped; with Fixed = 1 and Count =
            ' 4, rows 1 to 3 are examined.
            For i As Integer = Rows.Fixed To Rows.Count - 1
                If IsChecked(Me(i, SELECT_COL)) Then count += 1
            Next
            Return count
        End Function

        ''' <summary>
        ''' 保存された列の表示状態（T070WrkColumnState の visible_flg）を適用する（列の並びは変えない）。保存がなければ何もしない。
        ''' </summary>
        ''' <param name="argFormName">画面キー</param>
        ''' <param name="argGridName">グリッド名</param>
        Public Sub SortByTable(ByVal argFormName As String, ByVal argGridName As String)
            ' Only visibility is applied. The saved col_order is not read here, so the column
            ' order stays as the grid already has it.
            Dim dt As DataTable = Entity.T070WrkColumnState.GetColumnState(argFormName, argGridName)
            For Each row As DataRow In dt.Rows
                ' The stored name is trimmed before the lookup, so padded names in the table still
                ' match grid columns.
                Dim col As C1.Win.C1FlexGrid.Column = Cols(row("col_name").ToString().Trim())
                ' Saved entries for columns the grid no longer has are skipped.
                If col Is Nothing Then Continue For
                ' Only "1" shows a column; any other value, such as "0" or an empty string, hides
                ' it.
                col.Visible = (row("visible_flg").ToString() = "1")
            Next
        End Sub

        ''' <summary>
        ''' 指定列の並び・表示状態を T070WrkColumnState に保存する（列選択画面から呼ぶ）。
        ''' </summary>
        ''' <param name="argFormName">画面キー</param>
        ''' <param name="argColumnNames">保存する列名</param>
        Public Sub SaveColumnState(ByVal argFormName As String, ByVal argColumnNames As IEnumerable(Of String))
            ' The rows have the shape SortByTable reads back: col_name, col_order (the column's
            ' current grid Index) and visible_flg as "1" or "0".
            Dim dt As New DataTable
            dt.Columns.Add("col_name", GetType(String))
            dt.Columns.Add("col_order", GetType(Integer))
            dt.Columns.Add("visible_flg", GetType(String))
            For Each colName As String In argColumnNames
                Dim col As C1.Win.C1FlexGrid.Column = Cols(colName)
                ' Names with no matching column are dropped. col_order is the grid Index, not the
                ' name's position in argColumnNames.
                If col IsNot Nothing Then dt.Rows.Add(col.Name, col.Index, If(col.Visible, "1", "0"))
            Next
            ' The grid's own Name is the grid key, so SortByTable must be given the same name to
            ' find these rows.
            Entity.T070WrkColumnState.SaveColumnState(argFormName, Name, dt)
        End Sub
#End Region

#Region "イベント"
        ''' <summary>
        ''' 全選択チェックボックスの変更：全データ行の「選択」を合わせ、AfterSelChange を発生させる。
        ''' </summary>
        Private Sub m_AllCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles m_AllCheckBox.CheckedChanged
            If Cols(SELECT_COL) Is Nothing Then Return
            ' Redraw is switched off while every row is written and turned back on after the loop,
            ' so the grid repaints once.
            Redraw = False
            For i As Integer = Rows.Fixed To Rows.Count - 1
                ' A Boolean is written, which IsChecked reads back through its "True" text.
                Me(i, SELECT_COL) = m_AllCheckBox.Checked
            Next
            Redraw = True
            ' The RangeEventArgs carries no range, so AfterSelChange listeners must recount, for
            ' example with GetSelectCount.
            OnAfterSelChange(New C1.Win.C1FlexGrid.RangeEventArgs())
        End Sub

        ''' <summary>
        ''' 編集不可（ゴミ箱表示）でもデータ行の「選択」はクリックで切り替え、AfterEdit を発生させる（対象行を選ぶため）。
        ''' </summary>
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            ' The base handler runs first, so normal selection happens before the toggle.
            MyBase.OnMouseDown(e)
            Dim ht As C1.Win.C1FlexGrid.HitTestInfo = HitTest(e.X, e.Y)
            ' The manual toggle runs only when editing is off and the click is a left click on a
            ' data row in the 選択 column. A click above the data rows, including Row -1 outside any
            ' cell, returns here.
            If AllowEditing OrElse e.Button <> MouseButtons.Left OrElse ht.Row < Rows.Fixed OrElse Cols(SELECT_COL) Is Nothing OrElse
               ht.Column <> Cols(SELECT_COL).Index Then Return
            ' The flip goes through IsChecked, so "1" becomes False, and DBNull or Nothing becomes
            ' True; the cell always ends up holding a Boolean.
            Me(ht.Row, SELECT_COL) = Not IsChecked(Me(ht.Row, SELECT_COL))
            ' AfterEdit is raised by hand because no real edit took place while editing was off.
            OnAfterEdit(New C1.Win.C1FlexGrid.RowColEventArgs(ht.Row, ht.Column))
        End Sub
#End Region

#Region "内部処理"
        ''' <summary>
        ''' セル値がチェック状態（True / "1" / "True"）か判定する。
        ''' </summary>
        Private Shared Function IsChecked(ByVal argValue As Object) As Boolean
            ' Nothing and DBNull count as unchecked.
            If argValue Is Nothing OrElse IsDBNull(argValue) Then Return False
            Dim s As String = argValue.ToString()
            ' The comparison ignores case, so Boolean True (text "True"), "true" and "1" count as
            ' checked; "0", "False" and "" do not.
            Return s = "1" OrElse s.Equals("True", StringComparison.OrdinalIgnoreCase)
        End Function
#End Region

    End Class

End Namespace
