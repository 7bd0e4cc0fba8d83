Imports System.Globalization

Namespace Controls

    ''' <summary>
    ''' 日付入力テキストボックス
    ''' </summary>
    ''' <remarks>入力中は yyyyMMdd（MaxLength 8）、それ以外は yyyy/MM/dd で表示する。</remarks>
    Public Class EditDate
        Inherits EditText

        ''' <summary>入力中（フォーカスあり）か</summary>
        Private m_Editing As Boolean = False

#Region "プロパティ"
        ''' <summary>
        ''' 日付書式
        ''' </summary>
        Public Property DateFormat As NH_DateTimeFormat = NH_DateTimeFormat.YYYYMMDD
#End Region

#Region "イベント"
        ''' <summary>
        ''' フォーカス取得時：区切り文字を外して入力形式にする。
        ''' </summary>
        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            ' m_Editing is raised before Text changes so that OnTextChanged does not put the
            ' slashes back.
            m_Editing = True
            Text = Text.Replace("/", String.Empty)
            MyBase.OnEnter(e)
        End Sub

        ''' <summary>
        ''' フォーカス離脱時：正しい日付なら表示形式にする。
        ''' </summary>
        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            ' FormatDate's own Text assignment reenters OnTextChanged and calls FormatDate again.
            ' The new 10-character text then fails the length test, which ends the recursion.
            MyBase.OnLeave(e)
            m_Editing = False
            FormatDate()
        End Sub

        ''' <summary>
        ''' 入力中以外に値が設定されたときは表示形式にする。
        ''' </summary>
        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            ' A value set in code while the box is not being edited, such as an 8-digit string, is
            ' shown with slashes at once.
            If Not m_Editing Then FormatDate()
            MyBase.OnTextChanged(e)
        End Sub
#End Region

#Region "内部処理"
        ''' <summary>
        ''' yyyyMMdd の正しい日付を yyyy/MM/dd に変換する。
        ''' </summary>
        Private Sub FormatDate()
            Dim dt As Date
            ' Only exactly eight characters forming a real date, read with the invariant culture,
            ' are converted; text with a month of 13, for example, stays as typed.
            If Text.Length = 8 AndAlso Date.TryParseExact(Text, "yyyyMMdd", CultureInfo.InvariantCulture, DateTimeStyles.None, dt) Then
                Text = dt.ToString("yyyy/MM/dd", CultureInfo.InvariantCulture)
            End If
        End Sub
#End Region

    End Class

End Namespace
