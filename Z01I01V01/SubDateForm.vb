''' <summary>
''' 日付選択画面（カレンダー）
''' </summary>
Public Class SubDateForm
    Inherits Form

    ''' <summary>
    ''' SelectDate reads this calendar's SelectionStart, so the calendar's state after the dialog
    ''' closes is the result.
    ''' </summary>
    Private ReadOnly m_Calendar As New MonthCalendar

#Region "コンストラクタ"
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New()
        Text = "日付選択"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        m_Calendar.Location = New Point(8, 8)
        ' With one day allowed, SelectionStart is the only selected day, and SelectDate loses
        ' nothing by reading it alone.
        m_Calendar.MaxSelectionCount = 1
        ' Mono の MonthCalendar は 8pt 以外で日付欄が描かれないことがあるため 8pt に固定する
        m_Calendar.Font = New Font(FontFamily.GenericSansSerif, 8.0!)
        ' Each button carries a DialogResult, so clicking it closes the modal dialog with that
        ' result and needs no Click handler.
        Dim btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Size = New Size(75, 23)}
        Dim btnCancel As New Button With {.Text = "キャンセル", .DialogResult = DialogResult.Cancel, .Size = New Size(75, 23)}
        ' The size follows the calendar's measured size at 8pt: 8 px margins on both sides (16),
        ' and 8 gap + 23 button + 16 margins below (47).
        ClientSize = New Size(m_Calendar.Width + 16, m_Calendar.Height + 47)
        ' The Cancel button's right edge sits 8 px from the client edge (83 = 75 + 8); OK sits 6
        ' px to its left (81 = 75 + 6).
        btnCancel.Location = New Point(ClientSize.Width - 83, m_Calendar.Bottom + 8)
        btnOK.Location = New Point(btnCancel.Left - 81, btnCancel.Top)
        Controls.AddRange(New Control() {m_Calendar, btnOK, btnCancel})
        AcceptButton = btnOK
        CancelButton = btnCancel
    End Sub
#End Region

#Region "プロパティ"
    ''' <summary>
    ''' 選択された日付
    ''' </summary>
    Public ReadOnly Property SelectDate As Date
        Get
            ' .Date drops any time part, so callers get midnight of the chosen day.
            Return m_Calendar.SelectionStart.Date
        End Get
    End Property
#End Region

End Class
