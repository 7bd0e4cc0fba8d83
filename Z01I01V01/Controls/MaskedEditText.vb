Namespace Controls

    ''' <summary>
    ''' マスク付き入力テキストボックス
    ''' </summary>
    Public Class MaskedEditText
        Inherits MaskedTextBox
        Implements IControlEx

        ''' <summary>
        ''' Color.Empty means no background colour is set, so OnLeave leaves BackColor as it is.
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
                ' This reads the overridden Text, so an untouched mask yields an empty string
                ' rather than its prompt and literal characters.
                Return Text
            End Get
            Set(ByVal value As Object)
                ' Nothing becomes an empty string; the assigned text then goes through the base
                ' setter, where the mask applies.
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
                ' While focused the colour is only stored, so the FocusColor stays visible;
                ' OnLeave applies the stored value later.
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
        ''' 入力値（何も入力されていないときは空文字。プロンプトとリテラルだけの文字列を返さない）
        ''' </summary>
        Public Overrides Property Text As String
            Get
                ' AssignedEditPositionCount = 0 means no edit position has been filled. Once any
                ' single position holds a character, the full base text is returned. Without a
                ' MaskedTextProvider the base text is returned unchanged.
                If MaskedTextProvider IsNot Nothing AndAlso MaskedTextProvider.AssignedEditPositionCount = 0 Then Return String.Empty
                Return MyBase.Text
            End Get
            Set(ByVal value As String)
                ' The setter passes the value straight to the base, so the mask decides which
                ' characters are kept.
                MyBase.Text = value
            End Set
        End Property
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
        ''' フォーカス離脱時：背景色を戻す。
        ''' </summary>
        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            ' Unlike EditText, leaving does not clear whitespace; only the colour is restored.
            If Not m_BgColor.IsEmpty Then BackColor = m_BgColor
            MyBase.OnLeave(e)
        End Sub
#End Region

    End Class

End Namespace
