Namespace Controls

    ''' <summary>
    ''' 拡張チェックボックス
    ''' </summary>
    Public Class CheckBoxEx
        Inherits CheckBox
        Implements IControlEx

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
        ''' カスタマイズ可否
        ''' </summary>
        Public Property CanCustomilze As Boolean

        ''' <summary>
        ''' チェック状態（.NET と同じく CheckState 経由で設定し、CheckStateChanged も起こす。Mono の CheckBox は Checked の設定では起こさない）
        ''' </summary>
        Public Shadows Property Checked As Boolean
            Get
                Return MyBase.Checked
            End Get
            Set(ByVal value As Boolean)
                CheckState = If(value, Windows.Forms.CheckState.Checked, Windows.Forms.CheckState.Unchecked)
            End Set
        End Property

        ''' <summary>
        ''' 値（チェック状態）
        ''' </summary>
        Public Property Value As Object
            Get
                Return Checked
            End Get
            Set(ByVal value As Object)
                Checked = CBool(value)
            End Set
        End Property
#End Region

    End Class

End Namespace
