Namespace Controls

    ''' <summary>
    ''' 文字入力テキストボックス
    ''' </summary>
    Public Class EditText
        Inherits TextBox
        Implements IControlEx, System.ComponentModel.ISupportInitialize

        ''' <summary>
        ''' Color.Empty means no background colour has been set: the BgColor setter and OnLeave both
        ''' skip it, so the control keeps whatever BackColor it already has.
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
        ''' 値（入力文字列）
        ''' </summary>
        Public Property Value As Object
            Get
                ' The getter returns the current Text as a String, so a value set as a number
                ' comes back as its text form rather than the original object.
                Return Text
            End Get
            Set(ByVal value As Object)
                ' Nothing becomes an empty string and anything else goes through ToString; for
                ' example, setting 12 shows "12" and reads back as "12".
                Text = If(value Is Nothing, String.Empty, value.ToString())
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
                ' While the control has focus the colour is only stored, so the FocusColor on
                ' screen is not overwritten; OnLeave applies the stored value when focus goes.
                If Not value.IsEmpty AndAlso Not Focused Then BackColor = value
            End Set
        End Property

        ''' <summary>
        ''' フォーカス時の背景色
        ''' </summary>
        Public Property FocusColor As Color = Color.Empty

        ''' <summary>
        ''' フォーカス取得時に全選択するか
        ''' </summary>
        Public Property HighLightText As Boolean

        ''' <summary>
        ''' 必須項目か
        ''' </summary>
        Public Property IsRequired As Boolean

        ''' <summary>
        ''' 表示書式
        ''' </summary>
        Public Property Format As String

        ''' <summary>
        ''' 項目名ラベル（GuideText が空のとき必須エラーの項目名に使う）
        ''' </summary>
        Public Property LinkLabelControl As LabelEx

        ''' <summary>
        ''' 空白だけの入力を許すか（False のとき離脱時に空にする）
        ''' </summary>
        Public Property AllowSpace As Boolean
#End Region

#Region "イベント"
        ''' <summary>
        ''' フォーカス取得時：背景色を切り替え、全選択する。
        ''' </summary>
        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            If Not FocusColor.IsEmpty Then BackColor = FocusColor
            If HighLightText Then SelectAll()
            MyBase.OnEnter(e)
        End Sub

        ''' <summary>
        ''' フォーカス離脱時：空白だけの入力を消し、背景色を戻す。
        ''' </summary>
        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            ' Only input made entirely of whitespace is cleared: "  " (length 2, trimmed length 0)
            ' becomes empty, "a " is left untouched, and an empty box is skipped by the Length
            ' check.
            If Not AllowSpace AndAlso Text.Length > 0 AndAlso Text.Trim().Length = 0 Then Text = String.Empty
            ' With BgColor empty the back colour is left as it is, including any FocusColor
            ' applied in OnEnter.
            If Not m_BgColor.IsEmpty Then BackColor = m_BgColor
            MyBase.OnLeave(e)
        End Sub

        ''' <summary>
        ''' 文字入力時：Tag に文字種（9 数字、A 英大文字、a 英小文字、S 記号）があれば、それ以外の文字は受け付けない。
        ''' </summary>
        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            ' A Tag that is Nothing or not a String gives Nothing here, and then no character
            ' filtering happens at all.
            Dim kinds As String = TryCast(Tag, String)
            Dim c As Char = e.KeyChar
            ' Control characters such as Backspace always pass. With Tag "9A", '5' and 'Q' are
            ' accepted, while 'q' and '-' are rejected. "S" admits printable ASCII from '!' to '~'
            ' that is not a letter or digit, such as '-', '/' and '@'; space and full-width
            ' characters fall outside every range and are rejected whenever Tag is set.
            If Not String.IsNullOrEmpty(kinds) AndAlso Not Char.IsControl(c) AndAlso Not (
                (kinds.Contains("9") AndAlso c >= "0"c AndAlso c <= "9"c) OrElse
                (kinds.Contains("A") AndAlso c >= "A"c AndAlso c <= "Z"c) OrElse
                (kinds.Contains("a") AndAlso c >= "a"c AndAlso c <= "z"c) OrElse
                (kinds.Contains("S") AndAlso c > " "c AndAlso c <= "~"c AndAlso Not Char.IsLetterOrDigit(c))) Then e.Handled = True
            ' The base call still raises KeyPress, and subscribers see Handled already True for a
            ' rejected character.
            MyBase.OnKeyPress(e)
        End Sub
#End Region

#Region "ISupportInitialize"
        ''' <summary>
        ''' 初期化開始（処理なし）
        ''' </summary>
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        ''' <summary>
        ''' 初期化終了（処理なし）
        ''' </summary>
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
#End Region

    End Class

End Namespace
