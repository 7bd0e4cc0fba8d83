Namespace Controls

    ''' <summary>
    ''' 数値入力テキストボックス
    ''' </summary>
    Public Class EditNumber
        Inherits EditText

#Region "イベント"
        ''' <summary>
        ''' 数字・符号・小数点以外のキー入力を受け付けない。
        ''' </summary>
        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            ' Control keys such as Backspace pass. '-' and '.' are accepted anywhere and any
            ' number of times, Char.IsDigit also admits non-ASCII digits such as full-width ones,
            ' and pasted text is not filtered here.
            If Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) AndAlso "-.".IndexOf(e.KeyChar) < 0 Then
                e.Handled = True
            End If
            MyBase.OnKeyPress(e)
        End Sub
#End Region

    End Class

End Namespace
