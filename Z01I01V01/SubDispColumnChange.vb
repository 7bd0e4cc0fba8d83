''' <summary>
''' 表示項目変更画面（列選択）
''' </summary>
''' <remarks>
''' グリッドの列のうち argColumnList に挙げた列（内部項目）と「選択」列を除いたものを、表示中ならチェック付きで並べる。
''' OK でグリッドの表示を変え、T070WrkColumnState に保存する。
''' </remarks>
Public Class SubDispColumnChange
    Inherits Form

    Private ReadOnly m_FormName As String
    Private ReadOnly m_Grid As Controls.FlexGridEx
    Private ReadOnly m_List As New CheckedListBox
    ''' <summary>
    ''' Holds the grid column names in the same order as the m_List items, so index i in both means
    ''' the same column; btnOK_Click depends on this pairing.
    ''' </summary>
    Private ReadOnly m_ColumnNames As New List(Of String)

#Region "コンストラクタ"
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="argFormName">保存キー（画面キー）</param>
    ''' <param name="argGrid">対象グリッド</param>
    ''' <param name="argColumnList">選択肢に出さない列名</param>
    Public Sub New(ByVal argFormName As String, ByVal argGrid As Controls.FlexGridEx, ByVal argColumnList As List(Of String))
        m_FormName = argFormName
        m_Grid = argGrid
        Text = "表示項目変更"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(320, 440)

        ' Column 0 is never offered; listing starts at index 1.
        For i As Integer = 1 To argGrid.Cols.Count - 1
            Dim col As C1.Win.C1FlexGrid.Column = argGrid.Cols(i)
            Dim colName As String = col.Name
            ' Names from argColumnList are compared case-insensitively, but "選択" must match
            ' exactly.
            If colName = "選択" OrElse argColumnList.Exists(Function(n) String.Equals(n, colName, StringComparison.OrdinalIgnoreCase)) Then Continue For
            m_ColumnNames.Add(colName)
            ' Shows the caption, or the name when the caption is empty; each item starts checked
            ' exactly when its column is currently visible.
            m_List.Items.Add(If(String.IsNullOrEmpty(col.Caption), colName, col.Caption), col.Visible)
        Next
        ' One click toggles the check, instead of a first click that only selects the item.
        m_List.CheckOnClick = True
        m_List.SetBounds(8, 8, 304, 388)

        ' OK has no DialogResult, so the dialog stays open until btnOK_Click has applied and saved
        ' the choices and set the result itself.
        Dim btnOK As New Button With {.Text = "OK", .Size = New Size(75, 23), .Location = New Point(156, 406)}
        Dim btnCancel As New Button With {.Text = "キャンセル", .DialogResult = DialogResult.Cancel, .Size = New Size(75, 23), .Location = New Point(237, 406)}
        AddHandler btnOK.Click, AddressOf btnOK_Click
        Controls.AddRange(New Control() {m_List, btnOK, btnCancel})
        AcceptButton = btnOK
        CancelButton = btnCancel
    End Sub
#End Region

#Region "イベント"
    ''' <summary>
    ''' OK：列の表示を反映して保存し、OK で閉じる。
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Columns are found by name; for example, if item 2 is unchecked, the column named
        ' m_ColumnNames(2) is hidden.
        For i As Integer = 0 To m_ColumnNames.Count - 1
            m_Grid.Cols(m_ColumnNames(i)).Visible = m_List.GetItemChecked(i)
        Next
        ' Only the listed columns are passed for saving; excluded columns and "選択" are not passed.
        m_Grid.SaveColumnState(m_FormName, m_ColumnNames)
        DialogResult = DialogResult.OK
    End Sub
#End Region

End Class
