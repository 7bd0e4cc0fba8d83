Namespace Controls

    ''' <summary>
    ''' 拡張ラジオボタン
    ''' </summary>
    Public Class RadioButtonEx
        Inherits RadioButton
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
        ''' 値（チェック状態）
        ''' </summary>
        Public Property Value As Object
            Get
                ' The getter returns the Checked state as a boxed Boolean.
                Return Checked
            End Get
            Set(ByVal value As Object)
                ' CBool turns Nothing into False and accepts "True"/"False" or numbers (non-zero
                ' means True); other strings throw InvalidCastException. Setting True on an
                ' auto-check button unchecks its siblings in the same container.
                Checked = CBool(value)
            End Set
        End Property
#End Region

    End Class

End Namespace
